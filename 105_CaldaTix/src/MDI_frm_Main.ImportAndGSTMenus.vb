' Routes main-window menu clicks for imports, GST returns, e-invoicing, masters, production,
' barcode stock, reports and utilities to their own forms. Each form is built from the database
' name given by service_fetch.GetConnectedDatabaseName and is shown with session globals such as
' gblCompanyID, gblACYear and gblUserID. Most handlers first scan Application.OpenForms for a form
' whose Name matches a fixed upper-case literal, and bring that form forward instead of opening a
' second copy. Otherwise they set a wait cursor, construct the form, call its show method with
' this window as owner, and restore the default cursor once that call returns. A few entries are
' gated first by a passcode dialog, a client-customization check with a date cutoff, or an
' enabled-menu test.
Option Compare Text

Imports System.Data.SqlClient
Imports GARRETRA.Core
Imports DevExpress.XtraEditors
Imports System.Security.Permissions
Imports DevExpress.XtraBars
Imports System.Globalization
Imports GARRETRA.Miscellaneous

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the item-wise HSN update form for the connected database and current accounting year,
    ''' reusing an already open instance if there is one.
    ''' </summary>
    Private Sub UpdateHSNCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateHSNCodeToolStripMenuItem.Click
        Dim objItemwiseHSN As GARRETRA.Data.xtraHSNUpdate
        ' The scan stops at the first match, activates it and leaves the handler, so only one
        ' instance of each scanned form is opened from these menus.
        For Each frm As Form In Application.OpenForms
            ' Under Option Compare Text this = already ignores case, so the test matches the
            ' form's Name property in any casing. The literal has to equal the Name the opened
            ' form carries, not merely its class name.
            If frm.Name.ToUpper = "XTRAHSNUPDATE" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        ' The wait cursor covers construction and the show call. The default cursor is restored
        ' only after the show method returns control.
        Me.Cursor = Cursors.WaitCursor
        objItemwiseHSN = New GARRETRA.Data.xtraHSNUpdate(service_fetch.GetConnectedDatabaseName)
        objItemwiseHSN.ShowUI(Me, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opening the purchaser-settings form is gated behind the e-invoice passcode dialog. The
    ''' open-form scan runs first, so an already open purchaser form is brought forward without
    ''' asking for the passcode again.
    ''' </summary>
    Private Sub TSMI_SET_PURCHR_Click(sender As Object, e As EventArgs) Handles TSMI_SET_PURCHR.Click
        Dim objIEpass As GARRETRA.Common.xtraEInvPasscode
        Dim objPurcH As GARRETRA.Masters.XtraSetPurchaser
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRASETPURCHASER" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        objIEpass = New GARRETRA.Common.xtraEInvPasscode
        ' Only a True result from the passcode dialog opens the purchaser form. Any other result
        ' simply falls through to releasing the dialog object.
        If objIEpass.xShow(Me) = True Then
            Me.Cursor = Cursors.WaitCursor
            objPurcH = New GARRETRA.Masters.XtraSetPurchaser(service_fetch.GetConnectedDatabaseName)
            objPurcH.ShowUI(Me, gblCompanyID)
            Me.Cursor = Cursors.Default
        End If
        ' The passcode object reference is cleared on both paths, whether or not the passcode was
        ' accepted.
        objIEpass = Nothing
    End Sub
    ''' <summary>
    ''' Opens the messaging form for the current company, with the same single-instance check
    ''' against the name FDMESSAGING.
    ''' </summary>
    Private Sub SendSMSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendSMSToolStripMenuItem.Click
        Dim objfrmGSTret As GARRETRA.Messaging.FDMessaging

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "FDMESSAGING" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objfrmGSTret = New GARRETRA.Messaging.FDMessaging(service_fetch.GetConnectedDatabaseName)
        objfrmGSTret.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the sales-invoice Excel import. It passes the user ID as well as the company ID, so
    ''' the import runs in the context of the signed-in user.
    ''' </summary>
    Private Sub TSMI_XL_SALESINV_Click(sender As Object, e As EventArgs) Handles TSMI_XL_SALESINV.Click
        Dim objImpSaleXL As GARRETRA.Data.XtraImpSalesXL

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAIMPSALESXL" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objImpSaleXL = New GARRETRA.Data.XtraImpSalesXL(service_fetch.GetConnectedDatabaseName)
        objImpSaleXL.XShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' There is no open-form scan here, so each click constructs and shows a new statement form
    ''' with the company, year and user.
    ''' </summary>
    Private Sub TSMI_GST_1A_Click(sender As Object, e As EventArgs) Handles TSMI_STATMENT_1A.Click
        Dim objstmt As GARRETRA.GST.XtraStatement1A
        Me.Cursor = Cursors.WaitCursor
        objstmt = New GARRETRA.GST.XtraStatement1A(service_fetch.GetConnectedDatabaseName)
        objstmt.XShow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSMI_WXTRA_STKREP_AC_Click(sender As Object, e As EventArgs) Handles TSMI_WXTRA_STKREP_AC.Click
        Dim objstk As GARRETRA.Printing.XtraStock_Report

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRASTOCK_REPORT" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objstk = New GARRETRA.Printing.XtraStock_Report(service_fetch.GetConnectedDatabaseName)
        ' The company ID is passed through CLng because this report's XShow takes it in converted
        ' form. A value that CLng cannot convert would raise an exception here.
        objstk.XShow(Me, CLng(gblCompanyID))
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSMI_DESG_INWARD_Click(sender As Object, e As EventArgs) Handles TSMI_DESG_INWARD.Click
        Dim objdsg As Design.XtraDesignInward
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRADESIGNINWARD" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        objdsg = New Design.XtraDesignInward(service_fetch.GetConnectedDatabaseName)
        objdsg.XShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the GSTR-1 form for the company and accounting year, reusing an open instance named
    ''' XTRAGSTR1.
    ''' </summary>
    Private Sub TSMI_GSTR1_v17_Click(sender As Object, e As EventArgs) Handles TSMI_GSTR1_v17.Click
        Dim objgstr1_v17 As GARRETRA.GST.xtraGSTR1
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAGSTR1" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        objgstr1_v17 = New GARRETRA.GST.xtraGSTR1(service_fetch.GetConnectedDatabaseName)
        objgstr1_v17.xShow(Me, gblCompanyID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the order-from-Excel manager only for databases with client customization enabled, and
    ''' only up to a fixed cutoff date.
    ''' </summary>
    Private Sub ManageOrderFromXLSheetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageOrderFromXLSheetsToolStripMenuItem.Click
        Dim objChkCust As New GARRETRA.Miscellaneous.customdbmng
        Dim objImpOrderXL As GARRETRA.Miscellaneous.ManageOrderXL
        ' The customization check reads through mysql_conn rather than the connected-database name
        ' that the other handlers pass along.
        If objChkCust.ClientCustomizationEnabled(mysql_conn) = True Then
            ' The cutoff is parsed with an exact dd/MM/yyyy pattern and the invariant culture, so
            ' the result does not depend on regional settings. Because Now.Date drops the time of
            ' day, the cutoff day itself is still allowed and the day after is blocked.
            If Now.Date > Date.ParseExact("31/12/2020", "dd/MM/yyyy", CultureInfo.InvariantCulture) Then
                XtraMessageBox.Show("This option has been blocked.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The single-instance scan runs only after both gates pass. This form is
                ' constructed without a database name.
                For Each frm As Form In Application.OpenForms
                    If frm.Name.ToUpper = "MANAGEORDERXL" Then
                        frm.Activate()
                        Exit Sub
                    End If
                Next
                Me.Cursor = Cursors.WaitCursor
                objImpOrderXL = New GARRETRA.Miscellaneous.ManageOrderXL
                objImpOrderXL.XShow(Me)
                Me.Cursor = Cursors.Default
            End If
        Else
            XtraMessageBox.Show("This option is not available for you.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' The customization checker is released on every path, including the blocked and
        ' not-available messages.
        objChkCust = Nothing
    End Sub
    Private Sub GSTR2BToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GSTR2BToolStripMenuItem.Click
        Dim objfrmGSTret As GARRETRA.GST.xtraGSTR2B

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAGSTR2B" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objfrmGSTret = New GARRETRA.GST.xtraGSTR2B(service_fetch.GetConnectedDatabaseName)
        objfrmGSTret.Xshow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The offline and online e-invoice handlers follow the same pattern and pass identical
    ''' company, year and user arguments. They differ only in the form class and in the name they
    ''' scan for.
    ''' </summary>
    Private Sub OfflineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OfflineToolStripMenuItem.Click
        Dim ofrmEINVOFFLINE As GARRETRA.GST.XtraE_Invoice_Offline

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAE_INVOICE_OFFLINE" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        ofrmEINVOFFLINE = New GARRETRA.GST.XtraE_Invoice_Offline(service_fetch.GetConnectedDatabaseName)
        ofrmEINVOFFLINE.xShow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub OnlineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineToolStripMenuItem.Click
        Dim ofrmEINVONLINE As GARRETRA.GST.XtraE_Invoice_Online

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAE_INVOICE_ONLINE" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        ofrmEINVONLINE = New GARRETRA.GST.XtraE_Invoice_Online(service_fetch.GetConnectedDatabaseName)
        ofrmEINVONLINE.xShow(Me, gblCompanyID, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' The list-import dialog is shown modally and disposed after it closes. There is no open-form
    ''' scan, because the modal dialog blocks this window while it is open.
    ''' </summary>
    Private Sub ImportFromExcelSheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromExcelSheetToolStripMenuItem.Click
        Dim d_objExcH As frmImportExcel_lists
        Try
            d_objExcH = New frmImportExcel_lists(service_fetch.GetConnectedDatabaseName, gblCompanyID)
            d_objExcH.ShowDialog()
            d_objExcH.Dispose()
        Catch ex As Exception
            ' Any exception from constructing or showing the dialog is reported by its message
            ' text, and the menu stays usable.
            MessageBox.Show(ex.Message, "GARRETRA Messsage")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the receipt Excel import for the current company and user, reusing an instance named
    ''' XTRAIMPRECEIPTXL.
    ''' </summary>
    Private Sub ImportReceiptFromMicrosoftExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ImportReceiptFromMicrosoftExcelToolStripMenuItem.Click

        Dim objImpRetExcelXL As GARRETRA.Data.XtraImpReceiptXL

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAIMPRECEIPTXL" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objImpRetExcelXL = New GARRETRA.Data.XtraImpReceiptXL(service_fetch.GetConnectedDatabaseName)
        objImpRetExcelXL.XShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the DOS-data transfer form. It is given only the owner window and no company, year or
    ''' user.
    ''' </summary>
    Private Sub TransferDOSDataToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TransferDOSDataToolStripMenuItem1.Click
        Dim objImpDOS As GARRETRA.Data.xtraImpDOSEntries

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAIMPDOSENTRIES" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objImpDOS = New GARRETRA.Data.xtraImpDOSEntries(service_fetch.GetConnectedDatabaseName)
        objImpDOS.xShow(Me)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the bill-status form. This routine is not bound to a menu event and is called from
    ''' elsewhere in the class.
    ''' </summary>
    Sub ChangeBillStatus()
        Dim objcbfrm As GARRETRA.Miscellaneous.cbsfrm
        ' Without a selected company, where the name is empty after trimming, the routine returns
        ' silently with no message.
        If gblCompanyName.Trim.Length = 0 Then Exit Sub
        ' The enabled state of mnuchgbst acts as the access flag. When the menu is disabled, the
        ' user gets a warning instead of the form.
        If mnuchgbst.Enabled = True Then
            For Each frm As Form In Application.OpenForms
                If frm.Name.ToUpper = "XTRACHGBILSTATUS" Then
                    frm.Activate()
                    Exit Sub
                End If
            Next
            Me.Cursor = Cursors.WaitCursor
            objcbfrm = New GARRETRA.Miscellaneous.cbsfrm(service_fetch.GetConnectedDatabaseName)
            ' The bill-status form takes company, user and year in that order, which differs from
            ' the order most other forms in this file use.
            objcbfrm.ShowMeNow(Me, gblCompanyID, gblUserID, gblACYear)
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' Opens the machine master for the current company, reusing an instance named
    ''' XTRAMACHINEMASTER.
    ''' </summary>
    Private Sub BeamMasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeamMasterToolStripMenuItem.Click
        Dim objmachnMaster As GARRETRA.Masters.xtraMachineMaster
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAMACHINEMASTER" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        objmachnMaster = New GARRETRA.Masters.xtraMachineMaster(service_fetch.GetConnectedDatabaseName)
        objmachnMaster.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ProductionEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionEntryToolStripMenuItem.Click
        Dim objloomsprdn As GARRETRA.Inventories.LoomsProduction
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "LOOMSPRODUDUCTION" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        ' This form takes its owner and all session values in the constructor, plus two zero
        ' arguments. It is then shown through ShowMeNow with four zeros.
        objloomsprdn = New GARRETRA.Inventories.LoomsProduction(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, 0, 0)
        objloomsprdn.ShowMeNow(0, 0, 0, 0)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TSMIBARCD_AUTO_Click(sender As Object, e As EventArgs) Handles TSMIBARCD_AUTO.Click
        Dim objBrcdStk As GARRETRA.Win.XtraBarcdStk
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRABARCDSTK" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        ' The automatic and manual barcode-stock entries use different form classes. Only this
        ' automatic one checks for an already open instance.
        Me.Cursor = Cursors.WaitCursor
        objBrcdStk = New GARRETRA.Win.XtraBarcdStk(service_fetch.GetConnectedDatabaseName)
        objBrcdStk.XShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the sales-return Excel import for the company and user, reusing an instance named
    ''' XTRAIMPSALESRETURNXL.
    ''' </summary>
    Private Sub ImportSalesReturnFromMicrosoftExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ImportSalesReturnFromMicrosoftExcelToolStripMenuItem.Click

        Dim objImpRetExcelXL As GARRETRA.Data.XtraImpSalesReturnXL
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAIMPSALESRETURNXL" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        objImpRetExcelXL = New GARRETRA.Data.XtraImpSalesReturnXL(service_fetch.GetConnectedDatabaseName)
        objImpRetExcelXL.XShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Both report entries here skip the open-form scan and call LoadMe with a zero in the third
    ''' position. Each click loads a fresh report form.
    ''' </summary>
    Private Sub CompanyFixedDaysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompanyFixedDaysToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim objRptPurch As New ReportDesignerIxvezo.frmAgeningRptAllComp90Days(service_fetch.GetConnectedDatabaseName)
        objRptPurch.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub StockCusumptionReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockCusumptionReportToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim objRptPurch As New ReportDesignerIxvezo.frmStockConsumptionReport(service_fetch.GetConnectedDatabaseName)
        objRptPurch.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the TDS challan form for the company and user, reusing an instance named
    ''' XTRATDSCHALLAN.
    ''' </summary>
    Private Sub TSMI_TDS_CHALLAN_Click(sender As Object, e As EventArgs) Handles TSMI_TDS_CHALLAN.Click
        Dim objtdschalln As GARRETRA.Miscellaneous.xtraTDSChallan
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRATDSCHALLAN" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        objtdschalln = New GARRETRA.Miscellaneous.xtraTDSChallan(service_fetch.GetConnectedDatabaseName)
        objtdschalln.xShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' The short and detail purchase entries both go through AG_Purchases. They differ only in the
    ''' Boolean they pass: False here, True for detail entry.
    ''' </summary>
    Private Sub ShortEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShortEntryToolStripMenuItem.Click
        AG_Purchases(False)
    End Sub
    Private Sub DetailEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetailEntryToolStripMenuItem.Click
        AG_Purchases(True)
    End Sub
    ''' <summary>
    ''' Opens the interest calculation form with company, user and year, reusing an instance named
    ''' XTRAINTERESTCALULATION.
    ''' </summary>
    Private Sub TSMI_INT_CAL_Click(sender As Object, e As EventArgs) Handles TSMI_INT_CAL.Click
        Dim objintrcls As GARRETRA.Printing.xtraInterestCalulation
        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAINTERESTCALULATION" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        objintrcls = New GARRETRA.Printing.xtraInterestCalulation(service_fetch.GetConnectedDatabaseName)
        objintrcls.xShow(Me, gblCompanyID, gblUserID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The manual barcode-stock import has no open-form scan, and each click shows a new instance
    ''' through ShowMe.
    ''' </summary>
    Private Sub TSMIBARCD_MANUL_Click(sender As Object, e As EventArgs) Handles TSMIBARCD_MANUL.Click
        Dim objImpBrcdXL As GARRETRA.Data.XtraImpBarcdStkManual
        Me.Cursor = Cursors.WaitCursor
        objImpBrcdXL = New GARRETRA.Data.XtraImpBarcdStkManual(service_fetch.GetConnectedDatabaseName)
        objImpBrcdXL.ShowMe(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens document management with company, user and year, reusing an instance named
    ''' XTRAMANAGEDOCS.
    ''' </summary>
    Private Sub TSMI_ManageDocs_Click(sender As Object, e As EventArgs) Handles TSMI_ManageDocs.Click
        Dim objMngDoc As GARRETRA.Data.XtraManageDocs

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAMANAGEDOCS" Then
                frm.Activate()
                Exit Sub
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        objMngDoc = New GARRETRA.Data.XtraManageDocs(service_fetch.GetConnectedDatabaseName)
        objMngDoc.XShowMe(Me, gblCompanyID, gblUserID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the opening-balance Excel import for the company and user, reusing an instance named
    ''' XTRAIMPOPBALANCEXL.
    ''' </summary>
    Private Sub ImportOpBalanceXL_Click(sender As Object, e As EventArgs) Handles ImportOpBalanceXL.Click
        Dim objImpOBXL As GARRETRA.Data.XtraImpOpBalanceXL

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRAIMPOPBALANCEXL" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objImpOBXL = New GARRETRA.Data.XtraImpOpBalanceXL(service_fetch.GetConnectedDatabaseName)
        objImpOBXL.XShow(Me, gblCompanyID, gblUserID)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The transaction-delete form is constructed on every click without checking for an open
    ''' instance, and it receives only the company ID.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim objtransdel As GARRETRA.Data.xtraDelTrans
        Me.Cursor = Cursors.WaitCursor
        objtransdel = New GARRETRA.Data.xtraDelTrans(service_fetch.GetConnectedDatabaseName)
        objtransdel.xShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The user-log report likewise opens a new instance on each click, passing company, user and
    ''' year.
    ''' </summary>
    Private Sub TSMI_USERLOG_Click(sender As Object, e As EventArgs) Handles TSMI_USERLOG.Click
        Dim objlogrpt As GARRETRA.Printing.XtraLogReport

        Me.Cursor = Cursors.WaitCursor
        objlogrpt = New GARRETRA.Printing.XtraLogReport(service_fetch.GetConnectedDatabaseName)
        objlogrpt.XShowMe(Me, gblCompanyID, gblUserID, gblACYear)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the XtraBarcdStkObnora barcode stock form for the current company after the open-form
    ''' scan.
    ''' </summary>
    Private Sub BarcodeStockObnoraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BarcodeStockObnoraToolStripMenuItem.Click
        Dim objBrcdStkK As GARRETRA.Win.XtraBarcdStkObnora

        For Each frm As Form In Application.OpenForms
            If frm.Name.ToUpper = "XTRABARCDSTKKAMAL" Then
                frm.Activate()
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        objBrcdStkK = New GARRETRA.Win.XtraBarcdStkObnora(service_fetch.GetConnectedDatabaseName)
        objBrcdStkK.XShow(Me, gblCompanyID)
        Me.Cursor = Cursors.Default
    End Sub


End Class
