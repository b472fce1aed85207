' Menu handlers for the main MDI window, mostly opening a child form from another library and
' passing it the connected database name plus whichever of the global company, year, user and
' company-nature values that form takes. Many handlers first look through Application.OpenForms
' for a form with a fixed Name and activate it instead of opening a second copy.
' AddAgencyPurchaseOrderReportSubMenus fills a submenu from .repx files on disk and packs a kind
' code, directory and report name into each item's Tag; AG_PURCHASE_ORDER_REP_CLICK later splits
' that Tag to open the matching report. Some entries are gated by limited access, a menu item's
' Enabled state, a selected company or a passcode dialog. Option Compare Text makes every = and <>
' string test here ignore case.
Option Compare Text

Imports GarretraBll
Imports System.IO
Imports System.Runtime.InteropServices
Imports GARRETRA.Core
Imports GARRETRA.Modules.App

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must run after TSMI_PURORDER's items and their Tags exist, because only children whose Tag
    ''' is a negative number trigger any work. Only the code -70010 is handled, and its entries are
    ''' added to TSMI_PORDER_REPO.
    ''' </summary>
    Public Sub AddAgencyPurchaseOrderReportSubMenus()
        Dim tsmi As ToolStripItem = Nothing
        Dim diMain As DirectoryInfo
        Dim strDirPath As String = "", strExesName As String = ""
        Dim strFileShortFormatPathName As String = ""
        Dim objAPI As New sysmanage.APIImplements

        Try
            ' Items with text "-" are skipped, and so is any Tag that Val reads as zero or more,
            ' including non-numeric text.
            For Each tsitem As ToolStripItem In TSMI_PURORDER.DropDownItems
                If tsitem.Text <> "-" Then
                    If Val(tsitem.Tag) < 0 Then
                        diMain = Nothing
                        ' Only the scanned item's own drop-down is cleared here.
                        CType(tsitem, ToolStripMenuItem).DropDownItems.Clear()
                        Select Case Val(tsitem.Tag)
                            Case -70010
                                'Agency Purchase Order pending
                                strDirPath = My.Application.Info.DirectoryPath & "\" & "Reports" & "\" & "AG_PO_PENDING"
                                ' A missing folder is created in the Else branch, so a later call
                                ' finds it empty and still adds the separator-free "New Report"
                                ' entry.
                                If Directory.Exists(strDirPath) Then
                                    diMain = New DirectoryInfo(strDirPath)
                                    For Each diSub As FileInfo In diMain.GetFiles("*.repx")
                                        ' Builds the caption from the file name. For example
                                        ' "ag_po-summary.repx" loses ".repx", has "-" and "_"
                                        ' turned into spaces, and proper case gives "Ag Po
                                        ' Summary".
                                        strExesName = StrConv(diSub.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        ' The report's folder, not the file, is converted with
                                        ' GetShortPathName. It becomes the second field of the
                                        ' Tag.
                                        strFileShortFormatPathName = objAPI.GetShortPathName(diSub.DirectoryName, sysmanage.APIImplements.DirectoryPathLength._256)
                                        tsmi = TSMI_PORDER_REPO.DropDownItems.Add(strExesName, Nothing, New EventHandler(AddressOf AG_PURCHASE_ORDER_REP_CLICK))
                                        ' Tag format is "code;directory;report name", for example
                                        ' "-70010;<short dir>;ag_po-summary".
                                        ' AG_PURCHASE_ORDER_REP_CLICK depends on this exact order
                                        ' and on the ";" separator.
                                        tsmi.Tag = tsitem.Tag.ToString & ";" & strFileShortFormatPathName & ";" & diSub.Name.Replace(".repx", "")
                                        ' The tooltip shows the file's creation date as
                                        ' day/month/year.
                                        tsmi.ToolTipText = "Created on " & diSub.CreationTime.ToString("dd/MM/yyyy")
                                        tsmi.Visible = True
                                    Next
                                    ' The separator is added only when at least one .repx file
                                    ' exists, so an empty folder shows just "New Report".
                                    If diMain.GetFiles("*.repx").Length > 0 Then TSMI_PORDER_REPO.DropDownItems.Add("-")
                                    strFileShortFormatPathName = objAPI.GetShortPathName(strDirPath, sysmanage.APIImplements.DirectoryPathLength._256)
                                    ' "&" makes N the mnemonic key. The Tag's third field is
                                    ' empty, so the report form receives no report name for this
                                    ' entry.
                                    tsmi = TSMI_PORDER_REPO.DropDownItems.Add("&New Report")
                                    tsmi.Tag = tsitem.Tag.ToString & ";" & strFileShortFormatPathName & ";" & ""
                                    tsmi.ToolTipText = "Default Report Format"
                                    ' The handler is wired through the last item in the
                                    ' collection, which is the "New Report" entry just added,
                                    ' because Add(String) takes no click handler.
                                    AddHandler CType(TSMI_PORDER_REPO.DropDownItems(TSMI_PORDER_REPO.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf AG_PURCHASE_ORDER_REP_CLICK

                                    ' Hidden entry whose Tag carries only the code, with an empty
                                    ' directory and name.
                                    tsmi = TSMI_PORDER_REPO.DropDownItems.Add("")
                                    tsmi.Tag = tsitem.Tag.ToString & ";" & ";" & ""
                                    tsmi.Visible = False
                                Else
                                    Directory.CreateDirectory(strDirPath)
                                End If
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception ends the whole scan and is passed to Exceptions with this method's
            ' name. Items processed so far keep their submenus.
            Exceptions(ex.Message, System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Shared click handler for the generated report entries. sender is late-bound, so it works for
    ''' any item that has a Tag in "code;directory;name" form.
    ''' </summary>
    Private Sub AG_PURCHASE_ORDER_REP_CLICK(sender As Object, e As EventArgs)
        Dim tags() As String
        Try
            Me.Cursor = Cursors.WaitCursor
            ' tags(0) is the kind code, tags(1) the directory and tags(2) the report name, which
            ' is empty for "New Report". A Tag with fewer than three parts throws, and the Catch
            ' below handles it.
            tags = sender.Tag.ToString.Split(";")
            Select Case Val(tags(0))
                Case -70010
                    'Agency Purchase Order Pending 
                    Dim frmQ As GARRETRA.Printing.xtraAGPOPending = New GARRETRA.Printing.xtraAGPOPending(service_fetch.GetConnectedDatabaseName)
                    ' The raw string fields are passed on unchanged, including the code as text.
                    frmQ.xShow(Me, gblCompanyID, gblUserID, tags(0), tags(1), tags(2))
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "WXTRA_VAT_REPORTS_CLICK")
        Finally
            ' Finally restores the cursor even if building or showing the report fails.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub RemoveSaleChallanToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveSaleChallanToolStripMenuItem.Click
        ' Single-instance check: the match is on the form's Name property, not its type. Exit Sub
        ' leaves the cursor untouched because it has not been changed yet.
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRADELCHALLAN" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        ' The wait cursor covers both construction and xShow. It is reset only when xShow returns
        ' normally.
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As GARRETRA.Data.xtraMangeSChallan = New GARRETRA.Data.xtraMangeSChallan(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TSMI_GST_STCODE_Click(sender As Object, e As EventArgs) Handles TSMI_GST_STCODE.Click
        ShowGSTStateCodes()
    End Sub

    Private Sub TSMI_BROK_REPORT_Click(sender As Object, e As EventArgs) Handles TSMI_BROK_REPORT.Click
        LoadBrokerageReport()
    End Sub

    ''' <summary>
    ''' Public, so other code can open the state-code form through the same single-instance check as
    ''' the menu.
    ''' </summary>
    Public Sub ShowGSTStateCodes()
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRASTCODE" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.GST.xtraSTCode(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub LoadBrokerageReport()
        ' Limited-access users get a warning and no form is created.
        If gblUserLimitedAccess Then
            MessageBox.Show("This option is not available for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Printing.xtraBrokerage(service_fetch.GetConnectedDatabaseName)
        frmQ.XShow(Me, gblCompanyID, gblUserID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSMI_CKUPD_Click(sender As Object, e As EventArgs) Handles TSMI_CKUPD.Click
        UpdateOnline()
    End Sub
    ''' <summary>
    ''' Starts SyncShema.exe from the application folder only when comfunc reports the OS supports
    ''' live update; otherwise it does nothing and shows no message.
    ''' </summary>
    Public Sub UpdateOnline()
        Dim objFunc As New GARRETRA.Common.comfunc
        If objFunc.IsthisOSSupportedLiveUpdate Then

            Dim s As String = service_fetch.GetConnectedDatabaseName
            ' The argument string is " /a /o " followed by the database name. For a database named
            ' TIX01 that gives " /a /o TIX01".
            objFunc.StartProcess(My.Application.Info.DirectoryPath & "\" & "SyncShema.exe", " /a " & "/o " & s, ProcessWindowStyle.Normal) 'run sync and check for updates
        End If
        objFunc = Nothing
    End Sub
    Private Sub TSMI_HSNMST_Click(sender As Object, e As EventArgs) Handles TSMI_HSNMST.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAHSNMST" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Masters.xtraHSNMst(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSMI_EMAIL_EXPORT_Click(sender As Object, e As EventArgs) Handles TSMI_EMAIL_EXPORT.Click
        ExportMailInvoice()
    End Sub
    Private Sub TMI_GSTR2_Click(sender As Object, e As EventArgs) Handles TMI_GSTR2.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAGSTR2" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.GST.xtraGSTR2(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub STDMST_TSMI_Click(sender As Object, e As EventArgs) Handles STDMST_TSMI.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRASTUDENT" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Masters.xtraStudent(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TMI_ITC04_Click(sender As Object, e As EventArgs) Handles TMI_ITC04.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAITC04" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.GST.xtraITC04(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Starts a bundled remote-desktop executable from the RDesktop subfolder if the file exists,
    ''' and shows an error otherwise.
    ''' </summary>
    Private Sub TSMI_AMMYY_Click(sender As Object, e As EventArgs) Handles TSMI_AMMYY.Click
        Dim strfile As String = My.Application.Info.DirectoryPath & "\" & "RDesktop\AA_v3.5.exe"
        If File.Exists(strfile) Then
            Dim objF As GARRETRA.Common.comfunc = New GARRETRA.Common.comfunc
            objF.StartProcess(strfile, "", ProcessWindowStyle.Normal)
            objF = Nothing
        Else
            MessageBox.Show("File not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the handler above, with a different executable in the RDesktop subfolder.
    ''' </summary>
    Private Sub TSMI_ANYDESK_Click(sender As Object, e As EventArgs) Handles TSMI_ANYDESK.Click
        Dim strfile As String = My.Application.Info.DirectoryPath & "\" & "RDesktop\AnyDesk.exe"
        If File.Exists(strfile) Then
            Dim objF As GARRETRA.Common.comfunc = New GARRETRA.Common.comfunc
            objF.StartProcess(strfile, "", ProcessWindowStyle.Normal)
            objF = Nothing
        Else
            MessageBox.Show("File not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub TSMI_STUNT_PROMO_Click(sender As Object, e As EventArgs) Handles TSMI_STUNT_PROMO.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "SCHL_STDPROMO" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Data.SCHL_StdPromo(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TSMI_IMP_FEES_Click(sender As Object, e As EventArgs) Handles TSMI_IMP_FEES.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "SCHL_FESSTRANSFER" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Data.SCHL_FessTransfer(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSMI_EWAY_Click(sender As Object, e As EventArgs) Handles TSMI_EW_OFFLINE.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAE_WAY_OFFLINE" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.GST.xtraE_Way_Offline(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Permission comes from TSMI_EW_ONLINE.Enabled, so calls from outside the menu follow the same
    ''' gating as the menu item itself.
    ''' </summary>
    Public Sub GenerateOnlineEWay()
        If TSMI_EW_ONLINE.Enabled Then
            For Each frm As Form In Application.OpenForms
                If frm.Name.ToUpper = "XTRAE_WAY_ONLINE" Then
                    frm.Activate()
                    Exit Sub
                End If
            Next
            Me.Cursor = Cursors.WaitCursor
            Dim frmQ As New GARRETRA.GST.xtraE_Way_Online(service_fetch.GetConnectedDatabaseName)
            frmQ.xShow(Me, gblCompanyID, gblACYear, gblUserID)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    Private Sub ToolStripMenuItem58_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem58.Click
        ShowBalanceSheet()
    End Sub
    Public Sub ShowBalanceSheet()
        ' Either of the two menu items being enabled is enough to open the form. This form takes
        ' gblCompanyNature in its constructor and is opened with ShowMeNow rather than xShow.
        If ToolStripMenuItem58.Enabled Or ttsm_finalac.Enabled Then
            Me.Cursor = Cursors.WaitCursor
            Dim frmQ As New GARRETRA.Accounts.xtraFinalize(service_fetch.GetConnectedDatabaseName, gblCompanyNature)
            frmQ.ShowMeNow(Me, gblCompanyID, gblUserID, gblACYear)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    Private Sub ToolStripMenuItem76_Click(sender As Object, e As EventArgs) Handles TSMI_WXTRA_ACN_YRWISE.Click
        Me.Cursor = Cursors.WaitCursor
        ' Full report folder path with a trailing backslash. Unlike the agency report entries it
        ' is not shortened, and it is passed with the menu item's Tag and an empty report name.
        Dim Path As String = My.Application.Info.DirectoryPath & "\" & "Reports" & "\" & "ANLYSIS_YEAR" & "\"
        Dim frmQ As New GARRETRA.Printing.xtraACAnlysisYear(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblUserID, TSMI_WXTRA_ACN_YRWISE.Tag, Path, "")
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ToolStripMenuItem76_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem76.Click
        Me.Cursor = Cursors.WaitCursor
        ' Opens without any single-instance check, so repeated clicks create new instances.
        Dim frmQ As New GARRETRA.Printing.xtraItmAnlysis(service_fetch.GetConnectedDatabaseName)
        frmQ.XShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub UpdateLedgerWithBillToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateLedgerWithBillToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Data.UpdateLedger(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSMI_PAY_BROK_Click(sender As Object, e As EventArgs) Handles TSMI_PAY_BROK.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRABROKPAYMENT" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Miscellaneous.xtraBrokPayment(service_fetch.GetConnectedDatabaseName)
        ' The third argument is a fixed 0.
        frmQ.xShow(Me, gblCompanyID, 0)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens without looking for an existing open instance.
    ''' </summary>
    Private Sub TSMI_GSTDASHBRD_Click(sender As Object, e As EventArgs) Handles TSMI_GSTDASHBRD.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.GST.xtraGST3B(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MatchGSTR2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchGSTR2ToolStripMenuItem.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAGST2JSONCOMPARE" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.GST.xtrarRconcileGSTR2(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ChangesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangesToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' The only form here built without a database name.
        Dim frmQ As New XtraReleaseNote()
        frmQ.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LREntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LREntryToolStripMenuItem.Click
        ' Returns silently when no company is selected, that is when gblCompanyID is zero or
        ' negative.
        If gblCompanyID <= 0 Then Return
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRALRENTRY" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        ' The type is inferred from the constructor, and the form also receives gblCompanyNature.
        Dim frmQ = New sales.xtraLREntry(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me, gblCompanyID, gblACYear, gblUserID, gblCompanyNature)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TSMI_PURDTLS_Click(sender As Object, e As EventArgs) Handles TSMI_PURDTLS.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAPURCDETILS" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        ' The passcode dialog must return True before the details form is created. A False result
        ' opens nothing, and the reference is dropped.
        Dim fPass As New GARRETRA.Common.xtraEInvPasscode
        If fPass.xShow(Me) Then
            Me.Cursor = Cursors.WaitCursor
            Dim frmQ As New GARRETRA.Masters.xtraPurcDetils(service_fetch.GetConnectedDatabaseName)
            frmQ.xShow(Me, gblCompanyID)
            Me.Cursor = Cursors.Default
        End If
        fPass = Nothing
    End Sub
    Private Sub TSMI_PURCMST_Click(sender As Object, e As EventArgs) Handles TSMI_PURCMST.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAPURCHSERMST" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        ' Same passcode gate as the purchase-details entry.
        Dim fPass As New GARRETRA.Common.xtraEInvPasscode
        If fPass.xShow(Me) Then
            Me.Cursor = Cursors.WaitCursor
            Dim frmQ As New GARRETRA.Masters.xtraPurchserMst(service_fetch.GetConnectedDatabaseName)
            frmQ.xShow(Me)
            Me.Cursor = Cursors.Default
        End If
        fPass = Nothing
    End Sub

    Private Sub FixedDaysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FixedDaysToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' LoadMe is called with a fixed 0 as its third argument, between the company id and the
        ' year.
        Dim frmQ As New ReportDesignerIxvezo.frmAgeningRptFixedDays(service_fetch.GetConnectedDatabaseName)
        frmQ.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub UpdateAddLessToBillToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateAddLessToBillToolStripMenuItem.Click
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRA_UPD_BILL_ADDLESS" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.Data.xtra_upd_bill_addless(service_fetch.GetConnectedDatabaseName)
        frmQ.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TSMI_EWAY_ONLINE_Click(sender As Object, e As EventArgs) Handles TSMI_EW_ONLINE.Click
        ' Delegates to GenerateOnlineEWay so the menu and other callers share one permission check
        ' and one single-instance check.
        GenerateOnlineEWay()
    End Sub
    Private Sub TSMI_GSTR9_Click(sender As Object, e As EventArgs) Handles TSMI_GSTR9.Click
        ' Opens without a single-instance check and passes only company and year.
        Me.Cursor = Cursors.WaitCursor
        Dim frmQ As New GARRETRA.GST.xtraGSTR9(service_fetch.GetConnectedDatabaseName)
        frmQ.XShow(Me, gblCompanyID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub
End Class
