' Menu and toolbar handlers for the main MDI window that open master, transaction, report and tool
' forms against the connected database. Most follow one pattern: set the wait cursor, build a form
' with the name from service_fetch.GetConnectedDatabaseName, pass this window and the shared
' globals (gblCompanyID, gblACYear, gblUserID and others) to the form's show method, then restore
' the default cursor. Many public Show methods first return quietly when gblCompanyName is blank,
' and several show a limited-access warning when their menu item is disabled. Toolbar buttons
' forward to menu items through PerformClick, so a button and its menu item share one code path.
' Opening a new company and closing the current one both need every MDI child except Home to be
' closed first, which CheckChildFormOpen decides; Option Compare Text makes the = and <> string
' tests in this file case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports GARRETRA.Core.Annals
Imports GARRETRA.Core
Imports GARRETRA.Core.Server
Imports System.ComponentModel
Imports System.ServiceProcess
Imports CaldaTix.InitializeApp
Imports GARRETRA.Accounts

Partial Public Class MDI_frm_Main

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the report form for a report chosen from a drop-down. The clicked item's Tag must hold
    ''' the report id as integer text; if Tag is Nothing or not numeric, ToString or Integer.Parse
    ''' throws before the form loads.
    ''' </summary>
    Public Sub Rep_Registers_DropDown(sender As System.Object, e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim RepItem As ToolStripItem = CType(sender, ToolStripItem)
        Dim RepDesign As New ReportDesignerIxvezo.frmReportDesign(service_fetch.GetConnectedDatabaseName)
        RepDesign.LoadMe(Me, gblCompanyID, Integer.Parse(RepItem.Tag.ToString), gblACYear, CStr(gblUserID))
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Does the same as Rep_Registers_DropDown, with the report id read from the clicked item's
    ''' Tag, but leaves the cursor unchanged.
    ''' </summary>
    Public Sub Rep_PendingLst_DropDown(sender As System.Object, e As System.EventArgs)
        Dim RepItem As ToolStripItem = CType(sender, ToolStripItem)
        Dim RepDesign As New ReportDesignerIxvezo.frmReportDesign(service_fetch.GetConnectedDatabaseName)
        RepDesign.LoadMe(Me, gblCompanyID, Integer.Parse(RepItem.Tag.ToString), gblACYear, CStr(gblUserID))
    End Sub

    ''' <summary>
    ''' Runs both drop-down builders on every click of the Transactions menu, transactions first.
    ''' The Inventory menu click runs only the inventory builder.
    ''' </summary>
    Private Sub mnu_Trans_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Trans.Click
        AddMenuMaster_Transaction_MenuDropDown()
        AddMenuMaster_Inventories_MenuDropDown()

    End Sub

#Region "Master Menu : Accounts"

    Private Sub Ac_AddAc_Click(sender As System.Object, e As System.EventArgs) Handles Ac_AddAc.Click
        ShowAccountMaster()
    End Sub

    ''' <summary>
    ''' Returns without doing anything while no company is open, because a blank gblCompanyName
    ''' means nothing is loaded. It passes the company nature along with the id, year and user, and
    ''' False as the last argument.
    ''' </summary>
    Public Sub ShowAccountMaster()
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim LoadMaster As New GARRETRA.Masters.xtraMaster(service_fetch.GetConnectedDatabaseName)
        LoadMaster.ShowGUI(Me, gblCompanyID, gblUserID, gblCompanyNature, gblACYear, False)
        Me.Cursor = Cursors.Default
    End Sub

#End Region

    ''' <summary>
    ''' Resets the entry template id, the page up and page down blocks, the purchase-click flag and
    ''' the lock counter before the designer builds the controls. _CONFIG is created afterwards, and
    ''' AG_Purchases later reads it for the detail-entry setting.
    ''' </summary>
    Public Sub New()
        EP_TEMPLATE_ID = 0
        BlockPageDownMovements = False
        BlockPageUpMovements = False
        INVENTORY_PURCHASE_CLICK = False
        AG_LOCK_COUNT = 0
        InitializeComponent()
        _CONFIG = New GARRETRA.Core.ConfigReader()
    End Sub

    ''' <summary>
    ''' Opens the maintenance form for the connected database and the current company.
    ''' </summary>
    Private Sub Tools_RelaseServices_Click(sender As System.Object, e As System.EventArgs) Handles Tools_RelaseServices.Click
        Me.Cursor = Cursors.WaitCursor
        Dim xServiceMgr As New GARRETRA.Data.maintenceform(service_fetch.GetConnectedDatabaseName)
        xServiceMgr.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reuses the main exit handler with Nothing for both arguments, so that handler must not
    ''' depend on sender or e.
    ''' </summary>
    Private Sub mstr_Exit2_Click(sender As System.Object, e As System.EventArgs) Handles mstr_Exit2.Click
        Master_Exit_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' AboutForm is the My.Forms default instance shown modally, so the wait cursor stays on the
    ''' main window until the dialog closes.
    ''' </summary>
    Private Sub AboutSoftware_Click(sender As System.Object, e As System.EventArgs) Handles AboutSoftware.Click
        Cursor = Cursors.WaitCursor
        My.Forms.AboutForm.ShowDialog()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Unlike most Show methods, this one does not check for an open company. It also passes the
    ''' shared message-box title to the groups form.
    ''' </summary>
    Public Sub ShowAccountGrp()
        Me.Cursor = Cursors.WaitCursor
        Dim AcGrps As New acgroups.acgroupsfrm
        AcGrps.ShowMeNow(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblMsgBoxTitle)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Ac_OpeningBal_Click(sender As System.Object, e As System.EventArgs) Handles Ac_OpeningBal.Click
        ShowOpBalEntries()
    End Sub

    ''' <summary>
    ''' Keeps a single opening-balance window. If a form named XtraOpbal_Single is already open, in
    ''' any letter case, it is brought to the front and no new one is made. The cursor is reset
    ''' before that early exit so it does not stay on wait.
    ''' </summary>
    Public Sub ShowOpBalEntries()
        Me.Cursor = Cursors.WaitCursor

        For Each f As Form In Application.OpenForms
            If f.Name.ToUpper = "XTRAOPBAL_SINGLE" Then
                f.Activate()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim OpBalfrm As New GARRETRA.Masters.XtraOpbal_Single(service_fetch.GetConnectedDatabaseName)
        OpBalfrm.Show_GUI(Me, gblCompanyID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub m_CoNew_Click(sender As System.Object, e As System.EventArgs) Handles m_CoNew.Click
        ShowNewCo()
    End Sub

    ''' <summary>
    ''' Returns True only when the company dialog hands back company details. DELETED receives the
    ''' dialog's deletion status whether or not a company was opened. When m_CoNew is disabled or
    ''' child windows are open, it shows a message and returns False.
    ''' </summary>
    Public Function ShowNewCo(Optional ByRef DELETED As Boolean = False, Optional ByVal CreateNew As Boolean = False) As Boolean
        Dim CoOp As Boolean = False
        If m_CoNew.Enabled = True Then
            If CheckChildFormOpen() = True Then
                XtraMessageBox.Show("Close all opened windows by using Ctrl+F12.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                Me.Cursor = Cursors.WaitCursor
                Dim NewCoB As New GARRETRA.Masters.compmstform
                Dim NatType As String = ""
                ' NatType starts empty. Only a non-empty value read afterwards counts as a company
                ' having been chosen in the dialog.
                NewCoB.ShowMeNow(Me, 0, gblACYear, gblCompanyID, NatType)
                DELETED = NewCoB.COMPANY_DEL_STATUS
                If NatType.Length > 0 Then
                    ' The text is split on semicolons into nature, company name, year and menu
                    ' setting, in that order. For example, "N;C;Y;M" gives nature N, name C, year
                    ' Y and menu value M. Fewer than four fields makes ReturnData(3) throw
                    ' IndexOutOfRangeException.
                    Dim ReturnData() As String = NatType.Split(";"c)
                    gblCompanyNature = ReturnData(0)
                    ' The nature code is looked up from the nature just set. The name and year are
                    ' stored before OpenCompany, which receives both.
                    gblCompanyNatureCode = service_fetch.GetCompanyNatureCode(gblCompanyNature, Nothing)
                    gblACYear = ReturnData(2)
                    gblCompanyName = ReturnData(1)
                    ' The company is opened: its id and year database, as registered by the dialog.
                    OpenCompany(gblCompanyName, gblACYear)
                    ' SetMenuStrip(True, ...) turns the menus on for the opened company, using the
                    ' fourth field. Closing the company calls it with False and an empty string.
                    Dim bMdiForm As New Utilities.MDIForm
                    bMdiForm.SetMenuStrip(True, ReturnData(3))
                    bMdiForm = Nothing
                    ReturnData = Nothing
                    CoOp = True
                Else
                    CoOp = False
                End If
                Me.Cursor = Cursors.Default
            End If
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return CoOp
    End Function

    ''' <summary>
    ''' Returns True as soon as any MDI child has a trimmed caption other than "Home", in any letter
    ''' case. With no children, or with only a Home window open, it returns False.
    ''' </summary>
    Public Function CheckChildFormOpen() As Boolean
        Dim ChilFmOp As Boolean = False
        For Each ChildForms As Form In Me.MdiChildren
            If ChildForms.Text.Trim.ToUpper <> "Home".ToUpper Then
                ChilFmOp = True
                Exit For
            End If
        Next
        Return ChilFmOp
    End Function

    ''' <summary>
    ''' A company group can be created only when no MDI child other than Home is open.
    ''' </summary>
    Private Sub m_CoGp_Click(sender As System.Object, e As System.EventArgs) Handles m_CoGp.Click
        If CheckChildFormOpen() = True Then
            MessageBox.Show("Close all forms (Press Ctrl+F12) before creating Company Group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Me.Cursor = Cursors.WaitCursor
            Dim NewCoGpfm As New CompanyGpBasic.CompnyGpBasic
            NewCoGpfm.ShowMeNow(Me, service_fetch.GetConnectedDatabaseName, gblMsgBoxTitle, gblACYear)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub AlDesc_TtpItm_Click(sender As System.Object, e As System.EventArgs) Handles AlDesc_TtpItm.Click
        ShowAddLessDesc()
    End Sub

    ''' <summary>
    ''' Keeps a single add/less window, matched by the form name XtraALMaster. The check runs before
    ''' the wait cursor is set, so the early exit has no cursor to restore. It returns at once when
    ''' no company is open.
    ''' </summary>
    Public Sub ShowAddLessDesc()
        If gblCompanyName.Trim.Length = 0 Then Exit Sub
        For Each f As Form In Application.OpenForms
            If f.Name.ToUpper = "XTRAALMASTER" Then
                f.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim ALmstfrm As New GARRETRA.Masters.XtraALMaster(service_fetch.GetConnectedDatabaseName)
        ALmstfrm.ShowMeNow(Me)
        Me.Cursor = Cursors.Default
    End Sub

#Region "Master Menu : Misc"

    Private Sub PrioritySettingToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrioritySettingToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim PrioritySet As New GARRETRA.Masters.PrioritySet
        PrioritySet.ShowMeNow(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PartyGroupToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PartyGroupToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim PartyGrp As New PartyGroup.PartyGroup
        PartyGrp.ShowMeNow(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Master Menu : Design"

    Private Sub DesignerToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles DesignerToolStripMenuItem.Click
        ShowRepDesign()
    End Sub

    ''' <summary>
    ''' Opens the report designer with 0 and two empty strings. Once ShowMeNow returns, the report
    ''' submenus are rebuilt from mysql_conn only when the designer sets RefreshRepMenu, so new or
    ''' changed reports appear in the menus.
    ''' </summary>
    Public Sub ShowRepDesign()
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim ReportDesginer As New ReportDesignerIxvezo.Designer(InitializeApp.service_fetch.GetConnectedDatabaseName)
        ReportDesginer.ShowMeNow(Me, 0, New String() {"", ""})
        If ReportDesginer.RefreshRepMenu = True Then
            Me.AddRepSubMenus(InitializeApp.mysql_conn)
        End If
        Me.Cursor = Cursors.Default
    End Sub

#End Region


#Region "Master Menu : Others"


    ''' <summary>
    ''' Product activation runs only when the Server object for "defaultsas" reports this machine as
    ''' the server; otherwise a message says it cannot run on a client. Both objects are disposed by
    ''' Using. Any exception is caught and dropped, so a failure shows nothing.
    ''' </summary>
    Private Sub HlpSup_Register_Click(sender As System.Object, e As System.EventArgs) Handles HlpSup_Register.Click
        Try
            Using Svr As New Server("defaultsas")
                If Svr.IsthisServer = False Then
                    MessageBox.Show("Product Activation can not work in Client Side.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Using activat As New GARRETRA.Core.ActivatePro
                        activat.LoadMeNow(Me, True)
                    End Using
                End If
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs when either of the two trial balance items is enabled; both are tested because Or does
    ''' not short-circuit. OpeningOnly is passed to the trial balance form, and the fixed trial
    ''' balance item passes False.
    ''' </summary>
    Public Sub ShowTrailBalance(ByVal OpeningOnly As Boolean)
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        If ttm_trailfixed.Enabled = True Or TrialBalanceToolStripMenuItem1.Enabled = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim trbalance As New trbalfrm(gblCompanyID, gblACYear, service_fetch.GetConnectedDatabaseName, gblUserID, gblCompanyNature)
            trbalance.LoadTrialBalance(Me, OpeningOnly)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Closing the company needs all non-Home windows closed. It then turns the menus off, sets
    ''' gblCompanyID to 0 and gblCompanyName to empty, so later Show methods that test the name
    ''' return at once, and refreshes the info panel menus. gblACYear is left as it was.
    ''' </summary>
    Private Sub CloseCompanyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseCompanyToolStripMenuItem.Click
        If CheckChildFormOpen() = True Then
            MessageBox.Show("Close all forms (Press Ctrl+F12) before closing the Company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim CloseCoob As New Utilities.MDIForm
            CloseCoob.SetMenuStrip(False, "")
            gblCompanyID = 0
            gblCompanyName = ""
            InfoPanel.RefreshMenus()
            CloseCoob = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Both purchase forms use transaction type 10001. detailentry False opens the plain purchase
    ''' form. True opens the detail form only when the configuration allows it. When PurchaseAGToolt
    ''' is disabled, the cursor is reset before the warning is shown.
    ''' </summary>
    Public Sub AG_Purchases(ByVal detailentry As Boolean)
        Dim TrType As Integer

        Me.Cursor = Cursors.WaitCursor
        If PurchaseAGToolt.Enabled = True Then
            If detailentry = False Then
                TrType = 10001
                Dim AgPurc As New GARRETRA.Agency.xtraPurchase(service_fetch.GetConnectedDatabaseName)
                AgPurc.XShow(Me, gblCompanyID, gblUserID, TrType, gblACYear)
            Else
                ' Detail entry opens only when the AG_PURCH_DETAIL tag reads exactly "1". Any
                ' other value, including an empty one, shows the settings message.
                If _CONFIG.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.AG_PURCH_DETAIL, InitializeApp.mysql_conn) = "1" Then
                    TrType = 10001
                    Dim AgPurc As New GARRETRA.Agency.xtraPurchdetails(service_fetch.GetConnectedDatabaseName)
                    AgPurc.xShow(Me, gblCompanyID, gblUserID, TrType, gblACYear)
                Else
                    MessageBox.Show("Check detail entry settings in configuration.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Me.Cursor = Cursors.Default
        Else
            Me.Cursor = Cursors.Default
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Runs only the inventory drop-down builder. The Transactions menu runs this builder as well.
    ''' </summary>
    Private Sub mnu_Inventory_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Inventory.Click
        AddMenuMaster_Inventories_MenuDropDown()
    End Sub

    ''' <summary>
    ''' Opens the verification form for the current company and year.
    ''' </summary>
    Private Sub mitm_Verifier_Click(sender As System.Object, e As System.EventArgs) Handles mitm_Verifier.Click
        Me.Cursor = Cursors.WaitCursor
        Dim xVerfyFrm As New frmVerfication(service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear)
        xVerfyFrm.ShowMeNow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mitm_PadDesigner_Click(sender As System.Object, e As System.EventArgs) Handles mitm_PadDesigner.Click
        ShowEPTs()
    End Sub

    ''' <summary>
    ''' Opens the entry pad designer for the current company with an empty string argument. It
    ''' returns at once when no company is open.
    ''' </summary>
    Public Sub ShowEPTs()
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim EPTfrm As New InputPadDesigner.XtraEPTDesigner(service_fetch.GetConnectedDatabaseName)
        EPTfrm.XShow(Me, gblCompanyID, "")
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the same price list form, with the same arguments, as the Print Price List item below.
    ''' </summary>
    Private Sub PriceListerToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PriceListerToolStripMenuItem1.Click
        Me.Cursor = Cursors.WaitCursor
        Dim prlisterfrm As New PriceLister.PriceListPrintfrm(service_fetch.GetConnectedDatabaseName)
        prlisterfrm.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PrintPriceListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintPriceListToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim PrPrlisterfrm As New PriceLister.PriceListPrintfrm(service_fetch.GetConnectedDatabaseName)
        PrPrlisterfrm.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows a fixed message box and nothing else.
    ''' </summary>
    Private Sub tsp_Property_Click(sender As System.Object, e As System.EventArgs) Handles tsp_Property.Click
        MessageBox.Show("Contest menu click")
    End Sub

    ''' <summary>
    ''' Opens the design master for the current company without first checking that a company is
    ''' open.
    ''' </summary>
    Public Sub ShowDesignMaster()
        Me.Cursor = Cursors.WaitCursor
        Dim LmsgMstr As New Design.DesignMasterForm(service_fetch.GetConnectedDatabaseName)
        LmsgMstr.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ToolStripMenuItem21_Click_1(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem21.Click
        ShowBillDesigns()
    End Sub

    ''' <summary>
    ''' Final Reports > Pending List is also the group of the pending-list reports made in the
    ''' report designer (tag 4004), which fill its drop-down. Without any, the item opens the
    ''' built-in party pending list.
    ''' </summary>
    Private Sub PendingListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PendingListToolStripMenuItem.Click
        ' When the drop-down holds designer reports, clicking this item itself does nothing here;
        ' the reports are opened through their own items.
        If PendingListToolStripMenuItem.DropDownItems.Count = 0 Then ShowPendingList()
    End Sub

    ''' <summary>
    ''' Needs an open company and an enabled TSMI_WXTRA_OUTSTNDG item. It passes -6, the
    ''' Reports\Pending folder under the application directory, the user, the company nature, True
    ''' and the year to the pending list form.
    ''' </summary>
    Public Sub ShowPendingList()
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        If TSMI_WXTRA_OUTSTNDG.Enabled = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim Aging As New GARRETRA.Printing.xtraPartyPendlst(InitializeApp.service_fetch.GetConnectedDatabaseName)
            Aging.xShow(Me, gblCompanyID, -6, My.Application.Info.DirectoryPath & "\Reports\Pending", "", gblUserID, gblCompanyNature, True, gblACYear)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' The bill designs form is shown as a non-modal MDI child, so this method returns right away
    ''' and does not wait for it to close.
    ''' </summary>
    Public Sub ShowBillDesigns()
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim PrintSample As New PrintSample.PrintSamples(service_fetch.GetConnectedDatabaseName)
        PrintSample.MdiParent = Me
        PrintSample.Show()
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' PerformClick raises Click only while the target item is enabled and available. Because of
    ''' that, each toolbar button follows the access state of the menu item it forwards to.
    ''' </summary>
    Private Sub tsb_exit_Click(sender As System.Object, e As System.EventArgs) Handles tsb_exit.Click
        Master_Exit.PerformClick()
    End Sub

    Private Sub tsb_items_Click(sender As System.Object, e As System.EventArgs) Handles tsb_items.Click
        TSMI_MST_ITEM.PerformClick()
    End Sub

    Private Sub tsb_designs_Click(sender As System.Object, e As System.EventArgs) Handles tsb_designs.Click
        TSMI_MST_DESIGN.PerformClick()
    End Sub

    Private Sub tsb_addless_Click(sender As System.Object, e As System.EventArgs) Handles tsb_addless.Click
        AlDesc_TtpItm.PerformClick()
    End Sub

    Private Sub tsb_transporter_Click(sender As System.Object, e As System.EventArgs) Handles tsb_transporter.Click
        Master_Transporter.PerformClick()
    End Sub

    Private Sub tsb_menus_Click(sender As System.Object, e As System.EventArgs) Handles tsb_menus.Click
        Master_Menu.PerformClick()
    End Sub

    Private Sub tsb_ept_Click(sender As System.Object, e As System.EventArgs) Handles tsb_ept.Click
        mitm_PadDesigner.PerformClick()
    End Sub

    Private Sub tsb_billdsgnr_Click(sender As System.Object, e As System.EventArgs) Handles tsb_billdsgnr.Click
        ToolStripMenuItem21.PerformClick()
    End Sub

    Private Sub tsb_repdesg_Click(sender As System.Object, e As System.EventArgs) Handles tsb_repdesg.Click
        DesignerToolStripMenuItem.PerformClick()
    End Sub

    Private Sub tsb_psetng_Click(sender As System.Object, e As System.EventArgs) Handles tsb_psetng.Click
        PrefrenceToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Calls CloseAllForms directly, as the Close All menu item does, without going through that
    ''' item.
    ''' </summary>
    Private Sub tsb_closeall_Click(sender As System.Object, e As System.EventArgs) Handles tsb_closeall.Click
        CloseAllForms()
    End Sub

    ''' <summary>
    ''' Opens LOT number entry for the current company, and only when a company is open.
    ''' </summary>
    Private Sub LOTNumberEntryTSM_Click(sender As System.Object, e As System.EventArgs) Handles LOTNumberEntryTSM.Click
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim flfrm As New LotEntry.lotentryfrm(service_fetch.GetConnectedDatabaseName)
        flfrm.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The scanner form is modal. A form shown with ShowDialog is not disposed when it closes, so
    ''' it is disposed here after it returns.
    ''' </summary>
    Private Sub MillInwardScanerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MillInwardScanerToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim flfrm As New frmScanner(service_fetch.GetConnectedDatabaseName)
        flfrm.ShowDialog()
        flfrm.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles the agency payment item even though its name does not say so. It only forwards to
    ''' AG_Payment.
    ''' </summary>
    Private Sub ToolStripMenuItem37_Click(sender As System.Object, e As System.EventArgs) Handles TSMI_AG_PYMENT.Click
        AG_Payment()
    End Sub

    ''' <summary>
    ''' Opens agency payment with the AG_Payment transaction type and False, but only while its menu
    ''' item is enabled. Otherwise it shows the limited-access warning.
    ''' </summary>
    Public Sub AG_Payment()
        If TSMI_AG_PYMENT.Enabled = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim AgPay As New GARRETRA.Agency.xtraagpay(service_fetch.GetConnectedDatabaseName)
            AgPay.xShow(Me, GARRETRA.Common.Enumerations.TransactionType.AG_Payment, gblACYear, gblUserID, False, gblCompanyID)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub mnuchgbst_Click(sender As System.Object, e As System.EventArgs) Handles mnuchgbst.Click
        ChangeBillStatus()
    End Sub

    ''' <summary>
    ''' The balance sheet is made an MDI child before LoadMe is called, so it opens inside this
    ''' window.
    ''' </summary>
    Private Sub BalanceSheetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BalanceSheetToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim BalnSheet As New ReportDesignerIxvezo.frmBalanceSheet(service_fetch.GetConnectedDatabaseName, gblCompanyID, gblUserID)
        BalnSheet.MdiParent = Me
        BalnSheet.LoadMe()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Merge accounts is allowed only while AccountToolStripMenuItem is enabled. Otherwise the
    ''' limited-access warning is shown.
    ''' </summary>
    Public Sub MergeAccounts()
        If AccountToolStripMenuItem.Enabled = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim mergfrom As New GARRETRA.Miscellaneous.mrgacfrm(service_fetch.GetConnectedDatabaseName)
            mergfrom.LoadMe(Me, gblCompanyID)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BillHistoryVToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BillHistoryVToolStripMenuItem.Click
        BillHostoryView()
    End Sub

    ''' <summary>
    ''' Guarded by its own menu item's Enabled state, so calling it directly still respects limited
    ''' access.
    ''' </summary>
    Public Sub BillHostoryView()
        If BillHistoryVToolStripMenuItem.Enabled = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim historyfrm As New GARRETRA.Miscellaneous.bhistofrm(service_fetch.GetConnectedDatabaseName)
            historyfrm.LoadMe(Me, gblCompanyID)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Opens the user manager for the logged-in user, without changing the cursor.
    ''' </summary>
    Private Sub stmi_userm_Click(sender As System.Object, e As System.EventArgs) Handles stmi_userm.Click
        Dim usrmanager As New GARRETRA.Users.umanager(service_fetch.GetConnectedDatabaseName)
        usrmanager.ShowMeNow(Me, gblUserID)
    End Sub

    Private Sub mitm_cls_all_Click(sender As System.Object, e As System.EventArgs) Handles mitm_cls_all.Click
        CloseAllForms()
    End Sub

    ''' <summary>
    ''' Has no body, so activating a tab does nothing here.
    ''' </summary>
    Private Sub mdimngr_TabActivated(sender As System.Object, e As Infragistics.Win.UltraWinTabbedMdi.MdiTabEventArgs) Handles mdimngr.TabActivated
    End Sub

    ''' <summary>
    ''' Made an MDI child before LoadMe. It does not change the cursor.
    ''' </summary>
    Private Sub ttm_mthlyalysis_Click(sender As System.Object, e As System.EventArgs) Handles ttm_mthlyalysis.Click
        Dim mthlyfrm As New ReportDesignerIxvezo.frmMonthlyReport(service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID)
        mthlyfrm.MdiParent = Me
        mthlyfrm.LoadMe()
    End Sub

    Private Sub GroupsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GroupsToolStripMenuItem.Click
        ShowAccountGrp()
    End Sub

    Private Sub GroupSchedulerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GroupSchedulerToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim AcGrpsch As New acgroups.acgschfrm(service_fetch.GetConnectedDatabaseName)
        AcGrpsch.ShowMeNow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The calculator opens only when a company is open.
    ''' </summary>
    Private Sub CalculatorToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ttm_calc.Click
        If InitializeApp.gblCompanyName.Trim.Length = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim calculator As New GARRETRA.Miscellaneous.calfrm
        calculator.ShowMeNow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Like the stock and interest report items below, it passes 0 as the report argument together
    ''' with the company, year and user.
    ''' </summary>
    Private Sub StockFromAccountsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles StockFromAccountsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim stockfromacfrm As New ReportDesignerIxvezo.frmStockReport(service_fetch.GetConnectedDatabaseName)
        stockfromacfrm.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ttm_stok_rep_Click(sender As System.Object, e As System.EventArgs) Handles ttm_stok_rep.Click
        Me.Cursor = Cursors.WaitCursor
        Dim stockrepfrm As New ReportDesignerIxvezo.frmStockReports(service_fetch.GetConnectedDatabaseName)
        stockrepfrm.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ttm_intrep_Click_1(sender As System.Object, e As System.EventArgs) Handles ttm_intrep.Click
        Me.Cursor = Cursors.WaitCursor
        Dim intrep As New ReportDesignerIxvezo.frmInterestRpts(service_fetch.GetConnectedDatabaseName)
        intrep.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ttm_trailfixed_Click(sender As System.Object, e As System.EventArgs) Handles ttm_trailfixed.Click
        ShowTrailBalance(False)
    End Sub

    Private Sub NewToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NewToolStripMenuItem.Click
        ShowItemMaster()
    End Sub

    ''' <summary>
    ''' Opens the item opening entry for the current company, year and user.
    ''' </summary>
    Private Sub OpeningEntryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpeningEntryToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim OpEnfrm As New OpbalBasic.OpItem(service_fetch.GetConnectedDatabaseName)
        OpEnfrm.ShowMeNow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the form that removes old mill outward entries for the current company.
    ''' </summary>
    Private Sub RemoveOldMillOutwardToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveOldMillOutwardToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim delfrm As New deloldoutward(service_fetch.GetConnectedDatabaseName)
        delfrm.ShowMeNow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MastersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MastersToolStripMenuItem.Click

        ' The confirmation defaults to No (Button2), so pressing Enter does not start an import
        ' that overwrites master data. After Yes, a login form set to the SASDOS user type and the
        ' current user must return True before the import form opens with the current year.
        If MessageBox.Show("Import GARRETRA DOS Version Master will overwrite the existed Master data in GARRETRA Windows Database Server." & vbNewLine & "Are you sure you want to import masters?", My.Application.Info.Title & " - Confirm Import Master", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim lfrm As New GARRETRA.Core.uLoginfrm
            lfrm.SET_USER_TYPE = USER_TYPE_ENUM.SASDOS
            lfrm.SET_CURRENT_USER_ID = InitializeApp.gblUserID
            If lfrm.LoadMeNow(Me) Then
                Me.Cursor = Cursors.WaitCursor
                Dim impmst As New GARRETRA.DOS.Import.ImportMasterForm(service_fetch.GetConnectedDatabaseName)
                impmst.LoadMeNow(Me, InitializeApp.gblACYear)
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub

End Class
