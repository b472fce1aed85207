' Menu click handlers on the main MDI window, each opening one inventory, agency, messaging,
' report or data-maintenance screen. Most screens are built with the database name from
' service_fetch.GetConnectedDatabaseName and shown with this form as owner, usually along with the
' global company, user and accounting-year values. Several handlers first search
' Application.OpenForms by form Name and bring an existing window forward instead of opening a
' second one. A timer polls companymaster to show or hide the agency menus. Option Compare Text
' makes the = string comparisons below case-insensitive.
Option Compare Text

Imports System.Windows.Forms

Imports GARRETRA.Core
Imports GARRETRA.Inventories

Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Transactions


Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form


#Region " INVENTORY MENUS "


    ''' <summary>
    ''' Opens the dyeing master screen, one copy at a time. An open form is found by its Name
    ''' property, not its type, so the match holds only while that form's Name equals
    ''' "XTRADYEINGMSTERS". If a matching form is found it is activated and the handler returns
    ''' before any new form is built.
    ''' </summary>
    Private Sub DyeingMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DyeingMasterToolStripMenuItem.Click
        Dim opfrm As System.Windows.Forms.Form

        ' Walks every open form in the application, owned or not. The first form whose upper-cased
        ' Name matches ends the search.
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRADYEINGMSTERS" Then
                opfrm.Activate()
                Return
            End If
        Next
        ' The wait cursor is set only after the search, so the early-return path never changes the
        ' cursor.
        Cursor = Cursors.WaitCursor
        ' Only the connected database name is passed to the constructor. XShow then receives just
        ' the owner, with no company or user values.
        Dim objfrm As New GARRETRA.Masters.xtraDyeingMsters(service_fetch.GetConnectedDatabaseName)
        objfrm.XShow(CType(Me, Form))
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Opens the RG dispatch screen, one copy at a time, matched by the Name "XTRARGDISPATCH". The
    ''' company, user and accounting year come from the globals at click time, so changing company
    ''' later does not update an already open window.
    ''' </summary>
    Private Sub RGDispatchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RGDispatchToolStripMenuItem.Click
        Dim opfrm As System.Windows.Forms.Form

        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRARGDISPATCH" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor
        Dim objfrm As New GARRETRA.Agency.xtraRGDispatch(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me, gblCompanyID, gblUserID, gblACYear)
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Has no open-form search, so each click builds another purchase-return window. The voucher
    ''' type is fixed to GSTPURRETURN and the last argument is 0.
    ''' </summary>
    Private Sub PurchaseReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseReturnToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-PurchaseReturnToolStripMenuItem_Click
        Dim objfrm = New GARRETRA.Agency.xtraPReturn(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me, gblCompanyID, gblUserID, VOUCHER_TYPE.GSTPURRETURN, gblACYear, 0)
        Cursor = Cursors.Default '-PurchaseReturnToolStripMenuItem_Click

    End Sub
    ''' <summary>
    ''' Opens the production screen from the Inventories namespace, one copy at a time, matched by
    ''' the Name "XTRAPRODUCTION". It passes company and user but no accounting year.
    ''' </summary>
    Private Sub ProductionYarnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionYarnToolStripMenuItem.Click

        Dim opfrm As System.Windows.Forms.Form
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRAPRODUCTION" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor 'ProductionYarnToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Inventories.xtraProduction(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me, gblCompanyID, gblUserID)
        Cursor = Cursors.Default 'ProductionYarnToolStripMenuItem_Click
    End Sub

#End Region

#Region " MISCELLANEOUS "
    ''' <summary>
    ''' Opens the label printing screen, one copy at a time, matched by the Name "XTRALBLPRINT".
    ''' Only the owner form is passed to xShow.
    ''' </summary>
    Private Sub PrintLabelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintLabelsToolStripMenuItem.Click
        Dim opfrm As System.Windows.Forms.Form
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRALBLPRINT" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor
        Dim objfrm As New GARRETRA.Printing.xtraLblPrint(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the change-broker screen with the current company. There is no single-instance check,
    ''' so repeated clicks open more copies.
    ''' </summary>
    Private Sub ChangeBillBrokerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeBillBrokerToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-ChangeBillBrokerToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Miscellaneous.xtraChangeBroker(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default '-ChangeBillBrokerToolStripMenuItem_Click
    End Sub
    ''' <summary>
    ''' Opens the item-group assignment screen with only the owner form and no company ID.
    ''' </summary>
    Private Sub SetItemGroupsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetItemGroupsToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-SetItemGroupsToolStripMenuItem_Click
        Dim objFrm As New GARRETRA.Masters.xtraSetIGroup(service_fetch.GetConnectedDatabaseName)
        objFrm.xShow(CType(Me, Form))
        Cursor = Cursors.Default '-SetItemGroupsToolStripMenuItem_Click
    End Sub
    ''' <summary>
    ''' Opens the account-master import screen. Only the database name and owner are supplied, and
    ''' no company or user.
    ''' </summary>
    Private Sub ImportAccountMasterFromExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportAccountMasterFromExcelToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-ImportAccountMasterFromExcelToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Data.xtraImportXLMst(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form))
        Cursor = Cursors.Default '-ImportAccountMasterFromExcelToolStripMenuItem_Click

    End Sub

    ''' <summary>
    ''' Opens the cheque issue screen from the Agency namespace with company and user, building a
    ''' new instance on every click.
    ''' </summary>
    Private Sub DDOrRGIssueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDOrRGIssueToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-DDOrRGIssueToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Agency.xtraCHEQUEISSUE(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me, gblCompanyID, gblUserID)
        Cursor = Cursors.Default '-DDOrRGIssueToolStripMenuItem_Click
    End Sub
    Private Sub IssueReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IssueReportToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-IssueReportToolStripMenuItem_Click
        ' Builds the report path from the application's install folder with no file extension. For
        ' example, a DirectoryPath of C:\App gives C:\App\Reports\AGDDLRISSUE. Moving the Reports
        ' folder breaks this path.
        Dim RepName As String = My.Application.Info.DirectoryPath & "\Reports\" & "AGDDLRISSUE"

        Dim objfrm As New GARRETRA.Printing.xtraAGDDLRIssue(service_fetch.GetConnectedDatabaseName)
        ' The fixed -88888 and the empty last string are passed to xShow as they stand, together
        ' with the report path built above.
        objfrm.xShow(Me, gblCompanyID, gblUserID, -88888, RepName, "")
        Cursor = Cursors.Default '-IssueReportToolStripMenuItem_Click
    End Sub
    ''' <summary>
    ''' Opens the check-list form in reconcile mode.
    ''' </summary>
    Private Sub MissingVouchersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MissingVouchersToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-MissingVouchersToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Miscellaneous.checklstform(service_fetch.GetConnectedDatabaseName)
        ' SHOWINGTYPE is assigned before ShowMeNow, so the form already has the mode when it is
        ' displayed. The transaction and inventory menu items are handed to the form as well.
        objfrm.SHOWINGTYPE = GARRETRA.Miscellaneous.checklstform.SHOWING_TYPE.RECONCILE
        objfrm.ShowMeNow(Me, gblCompanyID, gblUserID, mnu_Trans, mnu_Inventory)
        Cursor = Cursors.Default '-MissingVouchersToolStripMenuItem_Click
    End Sub
    Private Sub NotepadReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotepadReportToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-NotepadReportToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Printing.xtraNotepadReport(service_fetch.GetConnectedDatabaseName)
        ' This report screen receives only the user ID and no company.
        objfrm.xShow(Me, gblUserID)
        Cursor = Cursors.Default '-NotepadReportToolStripMenuItem_Click

    End Sub
    Private Sub ChequeReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChequeReturnToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-ChequeReturnToolStripMenuItem_Click
        ' The trailing 0, 0 and empty string are fixed arguments used on every menu launch,
        ' alongside company, user and year.
        Dim objfrm As New GARRETRA.Transactions.xrtaChequeReturn(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID, gblUserID, gblACYear, 0, 0, "")
        Cursor = Cursors.Default '-ChequeReturnToolStripMenuItem_Click
    End Sub
    Private Sub AutoClosingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoClosingToolStripMenuItem.Click
        ' No screen is opened for this menu item. It only shows an information box naming the
        ' Multiple Journal option, titled with the application title.
        MessageBox.Show("Go Multiple Journal (Alt+F6).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    Private Sub CheckDataErrorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDataErrorsToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-CheckDataErrorsToolStripMenuItem_Click
        ' Opens the data-error check screen with the fixed value -9058 and two empty strings, and
        ' with company but no user.
        Dim objfrm As New GARRETRA.Printing.xtraDataError(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID, -9058, "", "")
        Cursor = Cursors.Default '-CheckDataErrorsToolStripMenuItem_Click
    End Sub
    Private Sub OldFormsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OldFormsToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-OldFormsToolStripMenuItem_Click
        ' Opens the older forms screen with company and user, building a new instance each time.
        Dim objfrm As New GARRETRA.Printing.xtraVatForms(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me, gblCompanyID, gblUserID)
        Cursor = Cursors.Default '-OldFormsToolStripMenuItem_Click
    End Sub
    Private Sub AllTransactionEntriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllTransactionEntriesToolStripMenuItem.Click
        ' This handler never changes the cursor, unlike its neighbours.
        Dim objFrm As New GARRETRA.AllDataEntry.xtraAllTrans(service_fetch.GetConnectedDatabaseName)
        objFrm.xShow(CType(Me, Form), gblCompanyID)

    End Sub
    Private Sub SMSBillDetailsAgencyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMSBillDetailsAgencyToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        ' The company ID goes to the constructor here rather than to xShow, so the window is tied
        ' to the company that was current when it was built.
        Dim objfrm As New GARRETRA.Messaging.xtraSMSAG(service_fetch.GetConnectedDatabaseName, gblCompanyID)
        objfrm.xShow(CType(Me, Form))
        Cursor = Cursors.Default
    End Sub
    Private Sub SMSBillDueDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMSBillDueDetailsToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        ' Opens the bill-due SMS screen with only the database name and owner.
        Dim objfrm As New GARRETRA.Messaging.xtraBillDueSMS(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form))
        Cursor = Cursors.Default
    End Sub
    Private Sub GroupSMSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupSMSToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        ' Opens the group SMS screen, passing the company to xShow.
        Dim objfrm As New GARRETRA.Messaging.xtraGroupSMS(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the optional account-master fields screen, one copy at a time, matched by the Name
    ''' "XTRAPARTYOPTNS".
    ''' </summary>
    Private Sub AccountMasterOptionalItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccountMasterOptionalItemsToolStripMenuItem.Click
        Dim opfrm As System.Windows.Forms.Form
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRAPARTYOPTNS" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor
        Dim objfrm As New GARRETRA.Masters.xtraPartyOptns(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default
    End Sub
    Private Sub ImportPurchaseTransactionFromExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPurchaseTransactionFromExcelToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        ' Opens the purchase-transaction import screen. Only database name and owner are supplied.
        Dim objfrm As New GARRETRA.Data.xtraStrucITransXLImport(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form))
        Cursor = Cursors.Default
    End Sub
    Private Sub TallyAccountDataWithToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TallyAccountDataWithToolStripMenuItem.Click
        ' Delegates to AutoReconciliation, so the menu and any other caller share the same
        ' single-instance check.
        AutoReconciliation()
    End Sub
    ''' <summary>
    ''' Public so it can be called from outside this menu handler. It reuses an open window whose
    ''' Name is "XTRAXLDATACOMPFRM"; otherwise it builds the comparison screen with company, user
    ''' and accounting year.
    ''' </summary>
    Public Sub AutoReconciliation()
        Dim opfrm As System.Windows.Forms.Form
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRAXLDATACOMPFRM" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor
        Dim objfrm As New GARRETRA.Data.xtraXLDataCompfrm(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID, gblUserID, gblACYear)
        Cursor = Cursors.Default
    End Sub
    Private Sub DesignToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DesignToolStripMenuItem.Click
        ' Delegates to ShowDesignMaster, which is called without arguments.
        ShowDesignMaster()
    End Sub
    Private Sub DefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        ' Both ageing reports use LoadMe rather than xShow. The argument order is owner, company,
        ' 0, year, user, which differs from the xShow calls elsewhere in this file.
        Dim objfrm As New ReportDesignerIxvezo.frmAgeningRpt90Days(service_fetch.GetConnectedDatabaseName)
        objfrm.LoadMe(CType(Me, Form), gblCompanyID, 0, gblACYear, gblUserID)
        Cursor = Cursors.Default
    End Sub
    Private Sub DaysToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DaysToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        ' This call mirrors the one above with the same arguments, differing only in the report
        ' form class.
        Dim objfrm As New ReportDesignerIxvezo.frmAgeningRpt(service_fetch.GetConnectedDatabaseName)
        objfrm.LoadMe(CType(Me, Form), gblCompanyID, 0, gblACYear, gblUserID)
        Cursor = Cursors.Default
    End Sub
    Private Sub MillReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MillReportToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor
        ' Opens the mill pending report with only the company, and builds a new instance each
        ' time.
        Dim objfrm As New GARRETRA.Printing.xtraMillPendHorizo(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default
    End Sub
#End Region

#Region " AGENCY MENUS "

    ''' <summary>
    ''' Runs on every tick of AGTMR and does nothing while gblCompanyID is 0 or negative, so the
    ''' menus keep their last state until a company is selected. Each tick after that runs one
    ''' database query through IsAgMenuShow.
    ''' </summary>
    Private Sub AGTMR_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AGTMR.Tick
        If gblCompanyID > 0 Then
            ' The agency menu, the report item and the sales item are always shown or hidden
            ' together, so the three never disagree.
            If IsAgMenuShow() Then
                mnu_Agency.Visible = True
                ttsm_winrepo.Visible = True
                tsm_inv_Sales.Visible = True
            Else
                mnu_Agency.Visible = False
                ttsm_winrepo.Visible = False
                tsm_inv_Sales.Visible = False
            End If
            ' Processes pending window messages so the visibility change is drawn before the tick
            ' handler returns.
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the query succeeds and companymaster has no row whose hindex is '1'.
    ''' For example, zero rows gives True and the menus show, while one or more rows gives False and
    ''' they hide. Any exception is swallowed and leaves bShow False, so a failed query hides the
    ''' menus.
    ''' </summary>
    Private Function IsAgMenuShow() As Boolean
        Dim bShow As Boolean = False
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            strSQL = "select hindex from companymaster where (hindex='1');"
            ' The query runs on the shared mysql_conn. Only the first table of the returned set is
            ' read.
            dt = service_fetch.ExecuteQuery(strSQL, mysql_conn).Tables(0)
            bShow = (dt.Rows.Count = 0)
        Catch ex As Exception
        Finally
            ' The table is disposed in Finally, so it is released whether or not the query threw.
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return bShow
    End Function

    Private Sub TTMI_REC_COMM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTMI_REC_COMM.Click
        '-Agency Master Account-TTMI_REC_COMM_Click
        Cursor = Cursors.WaitCursor
        ' Opens the receive-commission screen from the Agency namespace with company and user.
        Dim objfrm As New GARRETRA.Agency.xtraRecvComm(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID, gblUserID)
        Cursor = Cursors.Default
        '-Agency Master Account-TTMI_REC_COMM_Click
    End Sub

    Private Sub MultipleAccountJournalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultipleAccountJournalToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-MultipleAccountJournalToolStripMenuItem_Click
        ' The class name is unqualified and is resolved through the imported namespaces. The
        ' voucher type is fixed to JOURNAL, with False and an empty string as the last two
        ' arguments.
        Dim objfrm As New xtraMultiTallyJournal(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID, gblUserID, gblACYear, VOUCHER_TYPE.JOURNAL, False, "")
        Cursor = Cursors.Default '-MultipleAccountJournalToolStripMenuItem_Click
    End Sub

#End Region

#Region " REPAIRING "
    Private Sub DetailMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailMasterToolStripMenuItem.Click
        ' Returns silently when no company name is set. Trim makes a name of only spaces count as
        ' empty, so no screen opens without a company.
        If gblCompanyName.Trim.Length = 0 Then
            Return
        End If
        Cursor = Cursors.WaitCursor '-DetailMasterToolStripMenuItem_Click
        Dim objFrm As New GARRETRA.Masters.xtraItemShort(service_fetch.GetConnectedDatabaseName)
        ' The item screen receives company and accounting year but no user.
        objFrm.xShow(CType(Me, Form), gblCompanyID, gblACYear)
        Cursor = Cursors.Default '-DetailMasterToolStripMenuItem_Click
    End Sub

    ''' <summary>
    ''' Uses the same company-name guard as the handler above before opening the add/less master.
    ''' </summary>
    Private Sub DetailMasterToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailMasterToolStripMenuItem1.Click
        If gblCompanyName.Trim.Length = 0 Then
            Return
        End If
        Cursor = Cursors.WaitCursor '-DetailMasterToolStripMenuItem1_Click
        Dim objFrm As New GARRETRA.Masters.xtraAddLessShort(service_fetch.GetConnectedDatabaseName)
        objFrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default '-DetailMasterToolStripMenuItem1_Click
    End Sub

    ''' <summary>
    ''' Uses the company-name guard, then opens the opening-balance screen with company, user and
    ''' year.
    ''' </summary>
    Private Sub OpeningBalanceDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpeningBalanceDetailToolStripMenuItem.Click
        If gblCompanyName.Trim.Length = 0 Then
            Return
        End If
        Cursor = Cursors.WaitCursor '-OpeningBalanceDetailToolStripMenuItem_Click
        Dim objFrm As New GARRETRA.Masters.xtraOpeningBal(service_fetch.GetConnectedDatabaseName)
        objFrm.xShow(CType(Me, Form), gblCompanyID, gblUserID, gblACYear)
        Cursor = Cursors.Default '-OpeningBalanceDetailToolStripMenuItem_Click
    End Sub
    ''' <summary>
    ''' Uses the company-name guard, then opens the stock-with-jobber report with company and user.
    ''' </summary>
    Private Sub ProductStockWithJobberDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductStockWithJobberDetailToolStripMenuItem.Click
        If gblCompanyName.Trim.Length = 0 Then
            Return
        End If
        Cursor = Cursors.WaitCursor '-ProductStockWithJobberDetailToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Printing.xtraStkRepKLKTA(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID, gblUserID)
        Cursor = Cursors.Default '-ProductStockWithJobberDetailToolStripMenuItem_Click

    End Sub

    Private Sub TSMI_WXTRA_PRO_LEDGR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_WXTRA_PRO_LEDGR.Click
    End Sub


    ''' <summary>
    ''' Uses the company-name guard and then asks for confirmation before opening the account-master
    ''' repair screen.
    ''' </summary>
    Private Sub ExportPendingListTransferDataOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPendingListTransferDataOnlyToolStripMenuItem.Click
        If gblCompanyName.Trim.Length = 0 Then
            Return
        End If

        ' The default button is Button2, which is No, so pressing Enter cancels. Any answer other
        ' than Yes returns before the cursor changes.
        If MessageBox.Show("Imported Account Master from MDB only." & vbCrLf & "DO NOT USE THIS OPTION, IF YOU ARE A REGULAR GARRETRA USER.", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If
        Cursor = Cursors.WaitCursor '-ExportPendingListTransferDataOnlyToolStripMenuItem_Click
        Dim objfrm As New GARRETRA.Data.xtraRepairAcMstEMP(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default '-ExportPendingListTransferDataOnlyToolStripMenuItem_Click
    End Sub

#End Region

#Region " REPAIRING_2008 "


    ''' <summary>
    ''' Opens the scheduler, one copy at a time, matched by the Name "XTRASCHEDULER".
    ''' </summary>
    Private Sub SchedulerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchedulerToolStripMenuItem.Click
        Dim opfrm As System.Windows.Forms.Form
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRASCHEDULER" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor
        ' Unlike the other screens, this one is built without a database name, and False is passed
        ' to xShow.
        Dim objfrm As New GARRETRA.Masters.xtraScheduler
        objfrm.xShow(CType(Me, Form), False)
        Cursor = Cursors.Default
    End Sub


    Private Sub TTSM_COMM_DERRORS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTSM_COMM_DERRORS.Click
        'TTSM_COMM_DERRORS_Click
        Cursor = Cursors.WaitCursor
        ' Opens the agency commission zero-entry screen with the current company, building a new
        ' instance on every click.
        Dim objfrm As New GARRETRA.Agency.xtraAGCommZeroDel(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default
        'TTSM_COMM_DERRORS_Click
    End Sub

    Private Sub CheckChallanWithAgencyPaymentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckChallanWithAgencyPaymentToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-CheckChallanWithAgencyPaymentToolStripMenuItem_Click
        ' Opens the agency payment scanner with the company only.
        Dim objfrm As New GARRETRA.Agency.xtraPaymentScanner(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID)
        Cursor = Cursors.Default '-CheckChallanWithAgencyPaymentToolStripMenuItem_Click
    End Sub


    Private Sub ProductStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductStockToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-ProductStockToolStripMenuItem_Click
        ' Opens the product stock screen from the Win namespace with company and user.
        Dim objfrm As New GARRETRA.Win.xtraProdStock(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(CType(Me, Form), gblCompanyID, gblUserID)
        Cursor = Cursors.Default '-ProductStockToolStripMenuItem_Click
    End Sub

    Private Sub ResetCityMasterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetCityMasterToolStripMenuItem.Click
        Cursor = Cursors.WaitCursor '-ResetCityMasterToolStripMenuItem_Click
        ' Opens the city-master rebuild screen with False and no company. A new instance is built
        ' on every click.
        Dim objfrm = New GARRETRA.Masters.xtraRebuildCityMst(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me, False)
        Cursor = Cursors.Default '-ResetCityMasterToolStripMenuItem_Click
    End Sub

    ''' <summary>
    ''' Opens the pending-detail import, one copy at a time, matched by the Name
    ''' "XTRAIMPORT_PENDING". The form is then shown with company and user.
    ''' </summary>
    Private Sub ImportPendingDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPendingDetailToolStripMenuItem.Click
        Dim opfrm As System.Windows.Forms.Form
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRAIMPORT_PENDING" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor '-ImportPendingDetailToolStripMenuItem_Click

        Dim objfrm As New GARRETRA.Win.xtraimport_pending(service_fetch.GetConnectedDatabaseName)
        objfrm.xShow(Me, gblCompanyID, gblUserID)

        Cursor = Cursors.Default '-ImportPendingDetailToolStripMenuItem_Click
    End Sub

    Private Sub TTSM_SCHOOL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTSM_SCHOOL.Click
        ' Calls AddWinXtraSchoolSubMenus on every click of this item, with no guard in this
        ' handler against repeat calls.
        AddWinXtraSchoolSubMenus()
    End Sub

    ''' <summary>
    ''' Opens the unused-master removal screen, one copy at a time, matched by the Name
    ''' "XTRADELUNUSEDMST". Only the owner form is passed.
    ''' </summary>
    Private Sub RemoveUnusedMastersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveUnusedMastersToolStripMenuItem.Click
        Dim opfrm As System.Windows.Forms.Form
        For Each opfrm In System.Windows.Forms.Application.OpenForms
            If opfrm.Name.ToUpper = "XTRADELUNUSEDMST" Then
                opfrm.Activate()
                Return
            End If
        Next
        Cursor = Cursors.WaitCursor '-RemoveUnusedMastersToolStripMenuItem_Click

        Dim objFrm As New GARRETRA.Data.xtraDelUnusedMst(service_fetch.GetConnectedDatabaseName)
        objFrm.xShow(CType(Me, Form))
        Cursor = Cursors.Default '-RemoveUnusedMastersToolStripMenuItem_Click
    End Sub

#End Region

#Region "ORDER"
    ''' <summary>
    ''' Opens the purchase order screen with the rate type fixed to AGPURCHORDER and a trailing 0.
    ''' There is no open-form search, so each click adds a window.
    ''' </summary>
    Private Sub TSMI_PURCORDER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_PURCORDER.Click

        Cursor = Cursors.WaitCursor
        Dim objFrm As New GARRETRA.Agency.xtraPurchOrder(service_fetch.GetConnectedDatabaseName)
        objFrm.xShow(Me, gblCompanyID, gblUserID, GSTRATES2_ENUM.AGPURCHORDER, gblACYear, 0)
        Cursor = Cursors.Default

    End Sub
#End Region


End Class
