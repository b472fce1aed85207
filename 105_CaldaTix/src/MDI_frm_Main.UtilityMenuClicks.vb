' Handles the utility, tools and report menu clicks of the main MDI window, each by opening a form
' from a library assembly. Most handlers follow one sequence: show the wait cursor, build the form
' with the connected database name from service_fetch, hand it this window plus shared globals
' such as gblCompanyID, gblACYear and gblUserID, then restore the default cursor. Handlers that
' change data put gates in front of that sequence. These are a Yes/No warning whose default is No,
' a check through uLoginfrm whose LoadMeNow must return True, a server-only check for backup and
' restore, or a company option read through GetOption. Option Compare Text makes every string
' comparison with = in this file case-insensitive, so upper-casing before a comparison does not
' change its result.
Option Compare Text

Imports GARRETRA.Core
Imports GARRETRA.Core.InitializeApp
Imports GARRETRA.Common.Message
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Miscellaneous
Imports GARRETRA.Options.uxForm
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports GARRETRA.Users
Imports GARRETRA.Users.Manager
Imports GARRETRA.Core.Annals
Imports GARRETRA.Core.uAppConfig
Imports GARRETRA.Masters
Imports GARRETRA.Masters.Misc
Imports GARRETRA.Data
Imports GARRETRA.Inventories.Handworkinward
Imports GARRETRA.Purchases
Imports System.Primitives
Imports System.Data.SqlClient
Imports accountLister
Imports GARRETRA.Accounts.Ledger
Imports GARRETRA.Listers
Imports GARRETRA.Inventories

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the application options form with the database name, company ID, company nature,
    ''' accounting year and user. It returns at once when gblCompanyName is empty or only
    ''' whitespace, so nothing opens until a company name is set.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        If gblCompanyName.Trim.Length = 0 Then Return
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Options.appoptfrm(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblCompanyNature, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' frmPrefSettings is opened with ShowDialog, which blocks until the user closes it, so the
    ''' cursor returns to the default only after that.
    ''' </summary>
    Private Sub NewToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem2.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New frmPrefSettings(service_fetch.GetConnectedDatabaseName, gblCompanyID)
        ofrm.ShowDialog(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Export and import share frmImport, and the lImpExp flag chooses the direction: False here
    ''' for export, True in the import handler below. The flag has to be set before ShowDialog,
    ''' because that call blocks until the dialog closes.
    ''' </summary>
    Private Sub ExportSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportSettingsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New imexsettngs.frmImport(service_fetch.GetConnectedDatabaseName)
        frm.lImpExp = False
        frm.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ImportSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportSettingsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frmi As New imexsettngs.frmImport(service_fetch.GetConnectedDatabaseName)
        frmi.lImpExp = True
        frmi.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Unlike the two handlers above, this opens expimpfrm. LoadMeNow receives the company ID and
    ''' accounting year in addition to the database name given to the constructor.
    ''' </summary>
    Private Sub ExportAndImportSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportAndImportSettingsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Options.expimpfrm(service_fetch.GetConnectedDatabaseName)
        ofrm.LoadMeNow(Me, gblCompanyID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' expbilform receives the company name as well as the company ID and user.
    ''' </summary>
    Private Sub ExportBillsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportBillsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Miscellaneous.expbilform(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblCompanyName, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' tdslmtform is given the company, accounting year and user.
    ''' </summary>
    Private Sub TDSLimitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDSLimitToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Masters.tdslmtform(service_fetch.GetConnectedDatabaseName)
        ofrm.showmeNow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens KEYS.txt from the DOCS folder under the application's install directory, maximized,
    ''' with an empty argument string. For an install in C:\App the path becomes
    ''' C:\App\DOCS\KEYS.txt. Like the options handler, it does nothing while gblCompanyName is
    ''' blank.
    ''' </summary>
    Private Sub HlpSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HlpSupport.Click
        If gblCompanyName.Trim.Length = 0 Then Return
        Dim oz As New GARRETRA.Common.comfunc
        Dim filepath As String = My.Application.Info.DirectoryPath & "\DOCS\KEYS.txt"
        oz.StartProcess(filepath, "", ProcessWindowStyle.Maximized)
        oz = Nothing
    End Sub

    Private Sub ttmi_item_ingredient_Click(sender As Object, e As EventArgs) Handles ttmi_item_ingredient.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Masters.ingredientform(InitializeApp.service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, InitializeApp.gblCompanyID, InitializeApp.gblUserID, 0)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Pending-bill transfer runs three steps in order. First comes the overwrite warning, where
    ''' Button2 makes No the default so pressing Enter alone cancels. Next, uLoginfrm is asked for
    ''' user type 0 on the current user. Only then does the transfer form open. Declining at either
    ''' gate opens nothing and leaves the cursor unchanged.
    ''' </summary>
    Private Sub PendingBillsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PendingBillsToolStripMenuItem.Click
        If MessageBox.Show("This process will overwrite the entries, if already transferred." & vbNewLine & _
            "Are you sure you want to transfer?", My.Application.Info.Title & " - Confirm transfer", _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim lfrm As New GARRETRA.Core.uLoginfrm
            lfrm.SET_USER_TYPE = 0 : lfrm.SET_CURRENT_USER_ID = gblUserID
            If lfrm.LoadMeNow(Me) = True Then
                Me.Cursor = Cursors.WaitCursor
                ' The transfer form is built with gblCompanyNature as well as the database name.
                Dim ofrm As New GARRETRA.DOS.Import.pendingtransform(service_fetch.GetConnectedDatabaseName, gblCompanyNature)
                ofrm.ShowMeNow(Me, gblCompanyID, gblUserID)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows a single opening-balance window by scanning Application.OpenForms. When a form named
    ''' XtraOpeningBal, in any letter case, is already open, it is activated and the handler leaves.
    ''' The match is on the form's Name property, not its type, so a form with a different Name is
    ''' not detected. A new window is created only when no match is found.
    ''' </summary>
    Private Sub ttmi_win_acbal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttmi_win_acbal.Click
        Me.Cursor = Cursors.Default
        Dim frm As Form
        For Each frm In Application.OpenForms
            If frm.Name.ToUpper = "XTRAOPENINGBAL" Then
                frm.Activate()
                Exit Sub
            End If
        Next frm
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Win.XtraOpeningBal(service_fetch.GetConnectedDatabaseName)
        ofrm.XShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Uses the same confirm-then-check sequence as the pending-bill transfer, but leads to
    ''' winimpform. That form takes the year, user and company name rather than the company ID.
    ''' </summary>
    Private Sub ttmi_win_pending_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttmi_win_pending.Click
        If MessageBox.Show("This process will overwrite the entries, if already transferred." & vbNewLine & _
            "Are you sure you want to transfer?", My.Application.Info.Title & " - Confirm transfer", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim lfrm As New GARRETRA.Core.uLoginfrm
            lfrm.SET_USER_TYPE = 0 : lfrm.SET_CURRENT_USER_ID = gblUserID
            If lfrm.LoadMeNow(Me) = True Then
                Me.Cursor = Cursors.WaitCursor
                Dim ofrm As New GARRETRA.Win.winimpform(service_fetch.GetConnectedDatabaseName)
                ofrm.ShowMeNow(Me, gblACYear, gblUserID, gblCompanyName)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' syncform is built without the database name, unlike every other form created in this file.
    ''' </summary>
    Private Sub ttm_sync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttm_sync.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Data.syncform()
        ofrm.ShowMeNow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The schema update asks uLoginfrm for user type 1, whereas every other check in this file
    ''' asks for type 0. No confirmation prompt comes before the check.
    ''' </summary>
    Private Sub ttm_upd_schema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttm_upd_schema.Click
        Dim lfrm As New GARRETRA.Core.uLoginfrm
        lfrm.SET_USER_TYPE = 1 : lfrm.SET_CURRENT_USER_ID = gblUserID
        If lfrm.LoadMeNow(Me) = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim ofrm As New GARRETRA.Data.updschemaform(service_fetch.GetConnectedDatabaseName)
            ofrm.ShowMeNow(Me)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Gated only by the uLoginfrm check, with no confirmation prompt. Because of Using, the form
    ''' is disposed as soon as ShowMeNow returns and before the cursor is reset.
    ''' </summary>
    Private Sub ttm_updmst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttm_updmst.Click
        Dim lfrm As New GARRETRA.Core.uLoginfrm
        lfrm.SET_USER_TYPE = 0 : lfrm.SET_CURRENT_USER_ID = gblUserID
        If lfrm.LoadMeNow(Me) = True Then
            Me.Cursor = Cursors.WaitCursor
            ' Disposing the dialog closes its database connection.
            Using ofrm As New GARRETRA.DOS.Import.updatemstform(service_fetch.GetConnectedDatabaseName)
                ofrm.ShowMeNow(Me)
            End Using
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Warns that existing opening-balance entries will be overwritten, then runs the same
    ''' uLoginfrm check. The accounting year goes to the opbalform constructor and the company ID to
    ''' ShowMeNow.
    ''' </summary>
    Private Sub OpeningBalanceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpeningBalanceToolStripMenuItem.Click
        If MessageBox.Show("This process will overwrite the existed Opening Balance entries." & vbNewLine & _
            "Are you sure you want to transfer?", My.Application.Info.Title & " - Confirm transfer", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim lfrm As New GARRETRA.Core.uLoginfrm
            lfrm.SET_USER_TYPE = 0 : lfrm.SET_CURRENT_USER_ID = gblUserID
            If lfrm.LoadMeNow(Me) = True Then
                Me.Cursor = Cursors.WaitCursor
                Dim ofrm As New GARRETRA.DOS.Import.opbalform(service_fetch.GetConnectedDatabaseName, gblACYear)
                ofrm.ShowMeNow(Me, gblCompanyID)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gated by the uLoginfrm check alone, with no overwrite warning.
    ''' </summary>
    Private Sub ttm_upd_bbro_cd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttm_upd_bbro_cd.Click
        Dim lfrm As New GARRETRA.Core.uLoginfrm
        lfrm.SET_USER_TYPE = 0 : lfrm.SET_CURRENT_USER_ID = gblUserID
        If lfrm.LoadMeNow(Me) = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim ofrm As New GARRETRA.Data.updbillbroker(service_fetch.GetConnectedDatabaseName)
            ofrm.ShowMeNow(Me)
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub PrintCallToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ttsm_vv_print.Click
        Me.Cursor = Cursors.WaitCursor
        ' The company ID is copied into a local, passed to the constructor, then written back to
        ' gblCompanyID. The write-back changes the global only if the constructor takes that
        ' parameter ByRef and alters it; otherwise it stores the same value again.
        Dim str_Company_ID As String = gblCompanyID
        Dim frm_printing As New ReportDesignerIxvezo.frmPrintCall(str_Company_ID, service_fetch.GetConnectedDatabaseName)
        gblCompanyID = str_Company_ID
        ' The report form is shown as a non-modal MDI child of this window. Show returns at once,
        ' so the cursor resets before the report is used. When menumaster holds no module the
        ' constructor has already told the user and closed (disposed) the form: nothing to show.
        If Not frm_printing.IsDisposed Then
            frm_printing.MdiParent = Me
            frm_printing.Show()
        End If
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' The RG23D report form is loaded through LoadMe with this window, the company ID, the
    ''' accounting year and the user.
    ''' </summary>
    Private Sub ttsm_RG23D_Click(sender As Object, e As EventArgs) Handles ttsm_RG23D.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New ReportDesignerIxvezo.frmRG23DRpt(service_fetch.GetConnectedDatabaseName)
        ofrm.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub tsm_cheqpnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_cheqpnt.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Transactions.ChequePrintForm(InitializeApp.service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, InitializeApp.gblCompanyID, InitializeApp.gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Account merging is handed to MergeAccounts. City and state merging below each open their own
    ''' form with the company ID.
    ''' </summary>
    Private Sub AccountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccountToolStripMenuItem.Click
        MergeAccounts()
    End Sub
    Private Sub CityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CityToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim cmfrm As New GARRETRA.Miscellaneous.frmCityMerging(service_fetch.GetConnectedDatabaseName)
        cmfrm.ShowMe(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub StateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StateToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim cmfrm As New GARRETRA.Miscellaneous.frmStateMerging(service_fetch.GetConnectedDatabaseName)
        cmfrm.ShowMe(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The click only forwards to the public BackUpData, so other code in the class can start the
    ''' same backup.
    ''' </summary>
    Private Sub ttmi_backup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttmi_backup.Click
        BackUpData()
    End Sub

    ''' <summary>
    ''' Backs up only when a Server built with "defaultsas" reports IsthisServer; on a client it
    ''' shows an information message instead. The Server object is disposed when Using ends,
    ''' whichever branch ran. xtraBackUp receives only the accounting year, not the database name.
    ''' </summary>
    Public Sub BackUpData()
        Using ocn As New GARRETRA.Core.Server("defaultsas")
            If ocn.IsthisServer Then
                Me.Cursor = Cursors.WaitCursor

                Dim ofrm As New GARRETRA.Data.xtraBackUp(gblACYear)
                ofrm.xShow(Me)

                Me.Cursor = Cursors.Default
            Else
                MessageBox.Show("Back-up can't perform in client side.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Restore is guarded the same way as backup: it runs only where IsthisServer is true and
    ''' otherwise explains that it cannot run on the client side.
    ''' </summary>
    Private Sub ttmi_restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttmi_restore.Click
        Using ocn As New GARRETRA.Core.Server("defaultsas")
            If ocn.IsthisServer Then
                Me.Cursor = Cursors.WaitCursor
                Dim ofrm As New GARRETRA.Data.restorefrm()
                ofrm.LoadMeNow(Me, gblACYear)
                Me.Cursor = Cursors.Default
            Else
                MessageBox.Show("Restore can't perform in client side.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Reads the company options for gblCompanyID and gblACYear through GetOption. ratelvlfrom
    ''' opens only when CO_ITEM_RATE_LEVEL is ITEMWISE, so a stored ItemWise matches after ToUpper.
    ''' Any other value shows how to enable the setting. The options object is disposed when Using
    ''' ends.
    ''' </summary>
    Private Sub ttsm_ratelvls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttsm_ratelvls.Click
        Using gldtl As New GARRETRA.Options.GetOption(gblCompanyID, gblACYear, mysql_conn, "defaultsas")
            If gldtl.CO_ITEM_RATE_LEVEL.ToUpper = "ITEMWISE" Then
                Me.Cursor = Cursors.WaitCursor
                Dim ofrm As New GARRETRA.Masters.ratelvlfrom(service_fetch.GetConnectedDatabaseName)
                ofrm.ShowMeNow(Me, gblUserID)
                Me.Cursor = Cursors.Default
            Else
                MessageBox.Show("Item-wise Rate Level setting not enabled in this company." & vbNewLine & _
                                "To enable this option, select Application Options [Press F7] from Tools Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' detachform receives the accounting year along with this window.
    ''' </summary>
    Private Sub ttsm_Detach_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ttsm_Detach.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Data.detachform(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Public entry for the e-mail export. The Enabled state of TSMI_EMAIL_EXPORT acts as the
    ''' access check, so a caller that bypasses the menu is still refused while the item is
    ''' disabled. An open form named XTRASENDEMAIL, in any letter case, is activated instead of
    ''' opening a second copy.
    ''' </summary>
    Public Sub ExportMailInvoice()
        If TSMI_EMAIL_EXPORT.Enabled Then
            Dim frm As Form
            For Each frm In Application.OpenForms
                If frm.Name.ToUpper = "XTRASENDEMAIL" Then
                    frm.Activate()
                    Exit Sub
                End If
            Next frm
            Me.Cursor = Cursors.WaitCursor
            Dim ofrm As New GARRETRA.Messaging.xtraSendEmailExportDoc(service_fetch.GetConnectedDatabaseName)
            ofrm.xShow(Me, gblCompanyID, gblCompanyNature)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' plistacbalform takes the company nature in its constructor, and the company, year and user
    ''' in ShowMeNow.
    ''' </summary>
    Private Sub ComparePendingListAndPartyBalanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComparePendingListAndPartyBalanceToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Miscellaneous.plistacbalform(service_fetch.GetConnectedDatabaseName, gblCompanyNature)
        ofrm.ShowMeNow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' SendSmsForm is given only the company ID besides this window.
    ''' </summary>
    Private Sub ttsm_smsdta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttsm_smsdta.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Messaging.SendSmsForm(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the reminder form only when the company option CO_ENBL_REMINDER equals "1". Any other
    ''' value, including an empty one, shows how to enable reminders. As with rate levels, the
    ''' options object lives only for the Using block.
    ''' </summary>
    Private Sub ttsm_reminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_reminder.Click
        Using gldtl As New GARRETRA.Options.GetOption(gblCompanyID, gblACYear, mysql_conn, "defaultsas")
            If gldtl.CO_ENBL_REMINDER = "1" Then
                Me.Cursor = Cursors.WaitCursor
                Dim ofrm As New GARRETRA.Miscellaneous.remdrform(service_fetch.GetConnectedDatabaseName)
                ofrm.ShowMeNow(Me, False, gblCompanyID)
                Me.Cursor = Cursors.Default
            Else
                MessageBox.Show("Reminder not enabled in this company." & vbNewLine & _
                                "To enable this option, select Application Options [Press F7] from Tools Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The two-sided interest report receives company, year, user and company nature.
    ''' </summary>
    Private Sub tsmi_intrep2Side_Click(sender As Object, e As EventArgs) Handles tsmi_intrep2Side.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ntfrm As New GARRETRA.Reports.Interest.intrep2Sform(service_fetch.GetConnectedDatabaseName)
        ntfrm.ShowMeNow(Me, gblCompanyID, gblACYear, gblUserID, gblCompanyNature)
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub tsmi_itmledger_Click(sender As Object, e As EventArgs) Handles tsmi_itmledger.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Reports.Products.itemledgrform(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' The SQL execution form opens only after the uLoginfrm check with user type 0 succeeds.
    ''' </summary>
    Private Sub ttsm_sqlsrc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttsm_sqlsrc.Click
        Dim lfrm As New GARRETRA.Core.uLoginfrm
        lfrm.SET_USER_TYPE = 0 : lfrm.SET_CURRENT_USER_ID = gblUserID
        If lfrm.LoadMeNow(Me) = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim ofrm As New GARRETRA.Data.SQLExeform(service_fetch.GetConnectedDatabaseName)
            ofrm.ShowMeNow(Me)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' itmtrbalform, like agtrbalfrm below, takes company, year, database and user in its
    ''' constructor, so its show call receives only this window.
    ''' </summary>
    Private Sub ttsm_itmtrialbal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttsm_itmtrialbal.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Reports.Products.itmtrbalform(InitializeApp.gblCompanyID, InitializeApp.gblACYear, service_fetch.GetConnectedDatabaseName, gblUserID)
        ofrm.ShowMeNow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Guarded by the blank-company check. The constructor also receives this window, and MdiParent
    ''' is set before LoadMe, so the balance sheet opens as a child inside this window.
    ''' </summary>
    Private Sub ttsm_finalac_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttsm_finalac.Click
        If gblCompanyName.Trim.Length = 0 Then Return
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New ReportDesignerIxvezo.frmBalanceSheetdouble(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblUserID)
        ofrm.MdiParent = Me
        ofrm.LoadMe()
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub ttsm_trailbal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_trailbal.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Agency.agtrbalfrm(InitializeApp.gblCompanyID, InitializeApp.gblACYear, service_fetch.GetConnectedDatabaseName, gblUserID)
        ofrm.LoadTrialBalance(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The check list and payment register reports both receive only the company and user.
    ''' </summary>
    Private Sub ttsm_checklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_checklist.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Reports.chcklistform(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ttsm_payregiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_payregiser.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Reports.payregform(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ttsm_itmreg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttsm_itmreg.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Reports.Products.itemregierfrm(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Holding Shift while clicking sets SecondCompany to True; a normal click sets it to False.
    ''' The key state is read once, before ShowMeNow, so releasing Shift afterwards does not change
    ''' the choice.
    ''' </summary>
    Private Sub ttsm_ojournal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_ojournal.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Transactions.formOJournal(InitializeApp.service_fetch.GetConnectedDatabaseName)
        If My.Computer.Keyboard.ShiftKeyDown Then
            ofrm.SecondCompany = True
        Else
            ofrm.SecondCompany = False
        End If
        ofrm.ShowMeNow(Me, InitializeApp.gblCompanyID, InitializeApp.gblUserID, InitializeApp.gblACYear, 501, "", 0)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' xtraAutoEntries receives company, user and accounting year.
    ''' </summary>
    Private Sub ttsm_multijornl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttsm_multijornl.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Transactions.xtraAutoEntries(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblUserID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' CartonForm is given the company ID.
    ''' </summary>
    Private Sub ttsm_carton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_carton.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Inventories.CartonForm(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' XShowMe takes the accounting year before the company ID, the reverse of the order most calls
    ''' here use.
    ''' </summary>
    Private Sub ttsm_pendingbills_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_pendingbills.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Agency.xtra_transfer(service_fetch.GetConnectedDatabaseName)
        ofrm.XShowMe(Me, gblACYear, gblCompanyID)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' xfrmacctchange, like xfrmitemchange below, gets the database name in its constructor and
    ''' only this window in XShow.
    ''' </summary>
    Private Sub ttsmBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsmBrowse.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New xfrmacctchange(service_fetch.GetConnectedDatabaseName)
        ofrm.XShow(Me)
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ttsmBroseItemData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsmBroseItemData.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New xfrmitemchange(service_fetch.GetConnectedDatabaseName)
        ofrm.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' chkerrfrm receives company, year and user.
    ''' </summary>
    Private Sub ttsm_acdifference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_acdifference.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Miscellaneous.chkerrfrm(service_fetch.GetConnectedDatabaseName)
        ofrm.ShowMeNow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' xtramissingpost is shown through XShow with this window and the company ID.
    ''' </summary>
    Private Sub ttms_missingpost_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ttms_missingpost.Click
        Me.Cursor = Cursors.WaitCursor
        Dim ofrm As New GARRETRA.Miscellaneous.xtramissingpost(service_fetch.GetConnectedDatabaseName)
        ofrm.XShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

End Class
