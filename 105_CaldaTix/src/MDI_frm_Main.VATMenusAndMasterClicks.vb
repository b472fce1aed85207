' Wires the main MDI form's menus to report viewers and to master and utility forms. Two
' tag-driven handlers split a menu item's Tag on ";" and use the first field as a numeric ID to
' choose a report viewer, passing on the remaining fields. AddWinXtraVATMenus builds the VAT 201
' submenu from the .repx files in a Reports folder and gives each item a Tag in that same
' "id;path;name" layout, with WXTRA_VAT_REPORTS_CLICK as its click handler. Most other handlers
' set the wait cursor, build a form with the connected database name and show it with the company
' and user globals. Several first search Application.OpenForms and activate an existing instance
' instead of opening a second one. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text

Imports System.IO
Imports GARRETRA.Common
Imports GARRETRA.Printing
Imports GARRETRA.Win
Imports GARRETRA.Core
Imports GARRETRA.Masters
Imports GARRETRA.Transactions
Imports GARRETRA.Retail
Imports GARRETRA.Data
Imports GARRETRA.Miscellaneous
Imports GARRETRA.Agency
Imports HasteBasic

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches agency RG report items whose Tag has the form "id;path;name". Tag "-1;X;Y" opens
    ''' the RG report viewer with (-1, "X", "Y"). Tag "-2;X;Y" opens the paid variant with the same
    ''' arguments. Any other ID matches no branch, so nothing opens. A Tag with fewer than three
    ''' fields makes the tgShrt(1) or tgShrt(2) index throw, and the Catch below reports it.
    ''' </summary>
    Private Sub WXTRA_AG_RG_REPORTS_CLICK(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' sender is typed Object, so reading Tag is a late-bound call. The fields after the ID
            ' are passed on by position.
            Dim tgShrt() As String = sender.Tag.ToString.Split(CChar(";"))
            ' Val reads leading digits only and returns 0 for empty or non-numeric text, so such a
            ' Tag matches none of the negative IDs.
            Dim lngReportID As Double = Val(tgShrt(0))
            If lngReportID = -1 Then
                Dim frm As New xtraAGRGReport(service_fetch.GetConnectedDatabaseName)
                Call frm.xShow(Me, gblCompanyID, gblUserID, CInt(tgShrt(0)), tgShrt(1), tgShrt(2))

            ElseIf lngReportID = -2 Then
                Dim frm As New xtraAGRGPaidReport(service_fetch.GetConnectedDatabaseName)
                Call frm.xShow(Me, gblCompanyID, gblUserID, CInt(tgShrt(0)), tgShrt(1), tgShrt(2))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "WXTRA_AG_RG_REPORTS_CLICK")
        Finally
            ' Runs after both success and exception, so the cursor is always restored here.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same Tag layout as the RG dispatcher. -100000 opens the design master print and
    ''' -100001 opens the item master print. Any other ID does nothing.
    ''' </summary>
    Private Sub WXTRA_MASTER_REPORT_CLICK(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim tgShrt() As String = sender.Tag.ToString.Split(CChar(";"))
            Dim lngReportID As Double = Val(tgShrt(0))
            If lngReportID = -100000 Then
                Dim xtra As New xtraDesignMstPrint(service_fetch.GetConnectedDatabaseName)
                Call xtra.xShow(Me, gblCompanyID, gblUserID, CInt(tgShrt(0)), tgShrt(1), tgShrt(2))
            ElseIf lngReportID = -100001 Then
                Dim xtra = New xtraItemMstPrint(service_fetch.GetConnectedDatabaseName)
                Call xtra.xShow(Me, gblCompanyID, gblUserID, CInt(tgShrt(0)), tgShrt(1), tgShrt(2))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "WXTRA_AG_RG_REPORTS_CLICK")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the dynamic VAT submenus under VATFORMS. It skips separators and any item whose Tag
    ''' is not negative. Only Tag -6601 gets content, and its items go into TSMI_WXTRA_FM201. The
    ''' order of additions is fixed: one item per report file, a separator if any files exist, "New
    ''' Report", then a hidden item.
    ''' </summary>
    Public Sub AddWinXtraVATMenus()
        Dim tsmOwnerReport As ToolStripItem = Nothing
        Dim dirInfoVAT As DirectoryInfo
        Dim sReportPath As String = ""
        Dim sTopMenu As String = ""
        Dim sShortPath As String = ""
        ' Converts directory paths to short path names, using the 256-length option, before they
        ' are stored in Tags.
        Dim apiImp As New sysmanage.APIImplements

        Try
            For Each itmTp As ToolStripItem In VATFORMS.DropDownItems
                ' Separator entries have Text "-" and carry no Tag worth parsing.
                If itmTp.Text <> "-" Then
                    ' Only items with a negative numeric Tag are treated as containers to rebuild.
                    ' Non-numeric Tags give 0 and are skipped.
                    If Val(itmTp.Tag) < 0 Then
                        dirInfoVAT = Nothing
                        ' Clearing before re-adding keeps repeated calls from stacking duplicate
                        ' children under this item.
                        DirectCast(itmTp, ToolStripMenuItem).DropDownItems.Clear()

                        ' Negative Tags other than -6601 are cleared and left empty.
                        Select Case Val(itmTp.Tag)
                            Case -6601
                                ' The report folder sits beside the executable as Reports\VAT201.
                                sReportPath = (My.Application.Info.DirectoryPath & "\Reports" & "\VAT201")

                                If Directory.Exists(sReportPath) Then
                                    dirInfoVAT = New DirectoryInfo(sReportPath)
                                    For Each RepxFiles1 As FileInfo In dirInfoVAT.GetFiles("*.repx")
                                        ' Builds the caption from the file name.
                                        ' "vat-201_summary.repx" loses ".repx", then "-" and "_"
                                        ' become spaces, and ProperCase gives "Vat 201 Summary".
                                        sTopMenu = StrConv(RepxFiles1.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        sShortPath = apiImp.GetShortPathName(RepxFiles1.DirectoryName, sysmanage.APIImplements.DirectoryPathLength._256)
                                        ' The Add(text, image, handler) overload wires the click
                                        ' handler as the item is created.
                                        tsmOwnerReport = TSMI_WXTRA_FM201.DropDownItems.Add(sTopMenu, Nothing, AddressOf WXTRA_VAT_REPORTS_CLICK)
                                        ' Produces Tags like "-6601;<short dir>;vat-201_summary".
                                        ' That is the id;path;name layout that the tag-split
                                        ' handlers parse, with the report name lacking its
                                        ' extension.
                                        tsmOwnerReport.Tag = itmTp.Tag.ToString & ";" & sShortPath & ";" & RepxFiles1.Name.Replace(".repx", "")
                                        ' The tooltip shows the file's creation date as
                                        ' day/month/year.
                                        tsmOwnerReport.ToolTipText = "Created on " & RepxFiles1.CreationTime.ToString("dd/MM/yyyy")
                                        tsmOwnerReport.Visible = True
                                    Next

                                    ' GetFiles scans the folder a second time here. The separator
                                    ' is added only when at least one report item was listed above
                                    ' it.
                                    If dirInfoVAT.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_FM201.DropDownItems.Add("-")
                                    End If

                                    ' This time the short path is of the folder itself, not of a
                                    ' file's directory, for the New Report entry.
                                    sShortPath = apiImp.GetShortPathName(sReportPath, sysmanage.APIImplements.DirectoryPathLength._256)
                                    ' The "&" makes N the keyboard mnemonic. This Add(String)
                                    ' overload attaches no handler, so one is attached below.
                                    tsmOwnerReport = TSMI_WXTRA_FM201.DropDownItems.Add("&New Report")
                                    ' The third field is empty, so the click handler receives a
                                    ' path but no report name.
                                    tsmOwnerReport.Tag = itmTp.Tag.ToString & ";" & sShortPath & ";" & ""
                                    tsmOwnerReport.ToolTipText = "Built-in VAT Forms"
                                    ' The item just added is the last in the collection, so Count
                                    ' - 1 picks it out to attach the click handler.
                                    AddHandler DirectCast(TSMI_WXTRA_FM201.DropDownItems(TSMI_WXTRA_FM201.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_VAT_REPORTS_CLICK

                                    ' A hidden trailing item whose Tag "-6601;;" has empty path
                                    ' and name fields. Users cannot see or click it.
                                    tsmOwnerReport = TSMI_WXTRA_FM201.DropDownItems.Add("")
                                    tsmOwnerReport.Tag = itmTp.Tag.ToString & ";" & ";" & ""
                                    tsmOwnerReport.Visible = False
                                Else
                                    ' On the first run with no folder, the folder is created and
                                    ' no items are added. On the next call the folder exists but
                                    ' holds no files, so only "New Report" and the hidden item
                                    ' appear, with no separator.
                                    Directory.CreateDirectory(sReportPath)
                                End If
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' An exception ends the whole loop. Items already added stay in the menu.
            Exceptions(ex.Message, "AddWinXtraVATMenus")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the retail profit report for the current company and user.
    ''' </summary>
    Private Sub TSMI_WXTRA_RTL_PRFIREP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_WXTRA_RTL_PRFIREP.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New retl_profit(service_fetch.GetConnectedDatabaseName)
        frm.XShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the grey report viewer with the same company and user arguments.
    ''' </summary>
    Private Sub ttmsGreyReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttmsGreyReports.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New xtraGray(service_fetch.GetConnectedDatabaseName)
        frm.xShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the general and school report submenus on every click, so report files added since
    ''' the last click are listed.
    ''' </summary>
    Private Sub ttsm_winrepo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_winrepo.Click
        AddWinXtraSubMenus()
        AddWinXtraSchoolSubMenus()
    End Sub

    ''' <summary>
    ''' Calls four agency submenu builders in this order each time the Agency menu is clicked.
    ''' </summary>
    Private Sub mnu_Agency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Agency.Click
        AddWinXtraAgencySubMenus()
        AddWinXtraAgencyRGMenus()
        AddWinXtraMasterReports()
        AddAgencyPurchaseOrderReportSubMenus()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the envelope dialog closes, so the main form keeps the wait cursor
    ''' while the dialog is open.
    ''' </summary>
    Private Sub ttsm_Envelope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_Envelope.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New ReportDesignerIxvezo.frmEnvelopPrinting(service_fetch.GetConnectedDatabaseName)
        frm.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ActivateProductToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateProductToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' The key form is built with Nothing rather than a database name. It is shown with zero
        ' IDs, an empty string and the flags True and False.
        Dim frm As New GARRETRA.License.XtraKeyfrm(Nothing)
        With frm
            .XShow(0, 0, "", True, False)
        End With
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Opens the confirmation ledger viewer for the current company and user.
    ''' </summary>
    Private Sub ConfirmationLedgerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmationLedgerToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim sReportPath As String = (My.Application.Info.DirectoryPath & "\Reports" & "\ConfrmAc")
        Dim frm As New GARRETRA.Reports.Xtra.frmCofirmac(service_fetch.GetConnectedDatabaseName)
        frm.XtraShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the final ledger viewer with the same arguments as the confirmation ledger.
    ''' </summary>
    Private Sub FinalLedgerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinalLedgerToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New GARRETRA.Reports.Xtra.frmFinalLedger(service_fetch.GetConnectedDatabaseName)
        frm.XtraShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Delegates to OpenEnvelopModule so the enabled check below applies to menu clicks too.
    ''' </summary>
    Private Sub TSMI_WXTRA_ENVLP_PRNT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_WXTRA_ENVLP_PRNT.Click
        OpenEnvelopModule()
    End Sub

    ''' <summary>
    ''' Public so that other code can open the envelope module through the same gate. When the menu
    ''' item is disabled, the user gets a warning and no form opens.
    ''' </summary>
    Public Sub OpenEnvelopModule()
        If TSMI_WXTRA_ENVLP_PRNT.Enabled = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim frm As New xtraEnvlopPrint(service_fetch.GetConnectedDatabaseName)
            ' Passes the company nature rather than the user ID, unlike most viewers here.
            frm.xShow(Me, gblCompanyID, gblCompanyNature)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Also passes the accounting year along with the company ID and company nature.
    ''' </summary>
    Private Sub TSMI_WXTRA_V2V_PRNT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_WXTRA_V2V_PRNT.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New xtrav2vPrint(service_fetch.GetConnectedDatabaseName)
        frm.xShow(Me, gblCompanyID, gblCompanyNature, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Opens the 30-day ageing report. The third argument is a literal 0, followed by the
    ''' accounting year and the user.
    ''' </summary>
    Private Sub tsmFromAccountsFile30Days_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFromAccountsFile30Days.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New ReportDesignerIxvezo.frmAgeningRpt(service_fetch.GetConnectedDatabaseName)
        frm.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same call as the 30-day handler, using the 15-day ageing form.
    ''' </summary>
    Private Sub tsmFromAccountsFile15Days_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFromAccountsFile15Days.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New ReportDesignerIxvezo.frmAgening15Rpt(service_fetch.GetConnectedDatabaseName)
        frm.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The master password form takes no database name. It needs only the owner form.
    ''' </summary>
    Private Sub SetMasterPasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetMasterPasswordToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtramstpassadd
        xfrm.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the purchase/sale comparison from the Printing library.
    ''' </summary>
    Private Sub TSMI_WXTRA_COPPCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_WXTRA_COPPCS.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New GARRETRA.Printing.frmPurSaleCompare(service_fetch.GetConnectedDatabaseName)
        frm.XtraShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Export and import share frmMenuImport. lImpExp False selects export here, and True selects
    ''' import below.
    ''' </summary>
    Private Sub ExportMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportMenuToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New imexsettngs.frmMenuImport(service_fetch.GetConnectedDatabaseName)
        frm.lImpExp = False
        frm.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ImportMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportMenuToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New imexsettngs.frmMenuImport(service_fetch.GetConnectedDatabaseName)
        frm.lImpExp = True
        frm.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TTSM_RATE_SYMBOL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTSM_RATE_SYMBOL.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New frmRateSymbl
        frm.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the company data rearrangement form, passing only the company ID.
    ''' </summary>
    Private Sub RearrangeCompanyDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RearrangeCompanyDataToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New delRetailData(service_fetch.GetConnectedDatabaseName)
        frm.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub InwardOutwardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InwardOutwardToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New frminoutTransfer(service_fetch.GetConnectedDatabaseName)
        frm.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Acts as a single-instance guard. It compares each open form's Name, uppercased, to a
    ''' literal. A match brings that form forward and returns without creating another. The check
    ''' uses the Name property, not the type.
    ''' </summary>
    Private Sub WriteOffChallanStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteOffChallanStockToolStripMenuItem.Click
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRAFRMWOFF" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtrafrmWOff(service_fetch.GetConnectedDatabaseName)
        xfrm.xShow(Me, gblCompanyID, gblCompanyNature)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DDReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDReturnToolStripMenuItem.Click
        ' Same single-instance guard, using the name XTRADDR.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRADDR" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraDDR(service_fetch.GetConnectedDatabaseName)
        xfrm.xShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ConfigurationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationsToolStripMenuItem.Click
        ' Same guard. The retail config form takes no database name.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRARETAILCONFIG" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraRetailConfig
        xfrm.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the note pad for the current company and user. No single-instance check is made.
    ''' </summary>
    Private Sub NotepadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotepadToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraNotePad(service_fetch.GetConnectedDatabaseName)
        xfrm.xShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MultipleTermsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultipleTermsToolStripMenuItem.Click
        ' Same guard, applied to the multiple terms form.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRAMULTITERMS" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraMultiTerms(service_fetch.GetConnectedDatabaseName)
        xfrm.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub StockTransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockTransferToolStripMenuItem.Click
        ' Same guard, applied to the stock transfer form.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRASTOCKTRNFER" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim Xfrm As New xtraStockTrnfer(service_fetch.GetConnectedDatabaseName)
        Xfrm.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LRRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LRRegisterToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New xtraPostRegister(service_fetch.GetConnectedDatabaseName)
        frm.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same guard. The agency config form receives only the user ID.
    ''' </summary>
    Private Sub ttsm_ag_config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_ag_config.Click
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRAAGCONFIG" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraAgConfig(service_fetch.GetConnectedDatabaseName)
        xfrm.xShow(Me, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the commission rate change form with the company and user.
    ''' </summary>
    Private Sub TTSM_CHNGE_COMRATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTSM_CHNGE_COMRATE.Click
        Me.Cursor = Cursors.WaitCursor
        Dim xtraChg As New xtraChgeCommRate(service_fetch.GetConnectedDatabaseName)
        xtraChg.xShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PAY_TRANSFER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAY_TRANSFER.Click
        ' Same guard for the cheque print form. ShowMe gets the company ID both as a number and as
        ' a string, plus two empty strings.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRACHQPRINT" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New xtraChqPrint(service_fetch.GetConnectedDatabaseName)
        frm.ShowMe(Me, gblCompanyID, gblUserID, CStr(gblCompanyID), "", "")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TransporterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Master_Transporter.Click
        ' Same guard, applied to the transporter master form.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRATRANSPORT" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraTransport(service_fetch.GetConnectedDatabaseName)
        xfrm.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The Haste form gets the database name as a ShowMeNow argument rather than through its
    ''' constructor. It also receives a literal 1, False and an empty string.
    ''' </summary>
    Private Sub HasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HasteToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New Hastefrm
        frm.ShowMeNow(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, 1, False, "")
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The salesman, colour, godown and size masters each open a new instance on every click, with
    ''' no open-form check.
    ''' </summary>
    Private Sub SalesManToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesManToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New frmsSalesMan(service_fetch.GetConnectedDatabaseName)
        frm.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ColoursToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColoursToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New frmcolormst(service_fetch.GetConnectedDatabaseName)
        frm.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GodownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GodownToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New frmGodown(service_fetch.GetConnectedDatabaseName)
        frm.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub SizesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_sizeMaster.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New frmsize(service_fetch.GetConnectedDatabaseName)
        frm.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AreaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AreaToolStripMenuItem1.Click
        ' Same guard, applied to the area master form.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "XTRAAREAMST" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraAreaMst(service_fetch.GetConnectedDatabaseName)
        xfrm.XShow(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BankToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankToolStripMenuItem1.Click
        ' Same guard, using the literal FRMBANK, before an xtraBank form is created.
        For Each frmOpened As Form In Application.OpenForms
            If frmOpened.Name.ToUpper = "FRMBANK" Then
                frmOpened.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Dim xfrm As New xtraBank(service_fetch.GetConnectedDatabaseName)
        xfrm.XShow(Me)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the party rate slabs form through ShowMe with the company ID.
    ''' </summary>
    Private Sub PartyRateSlabsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyRateSlabsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim frm As New xrtaRateSlabs(service_fetch.GetConnectedDatabaseName)
        frm.ShowMe(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

End Class
