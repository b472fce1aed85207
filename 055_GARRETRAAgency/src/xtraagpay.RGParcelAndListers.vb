' Supports an agency payment voucher form by matching transporter names on grid rows to IDs,
' refreshing the settled flag and remark on linked bill records, stepping through saved vouchers
' by number, generating slip numbers and filling customer and supplier details from a picker
' dialog. The entry grid flx_entry is the shared working state: SelectTransport writes transporter
' IDs into it, and UpdateRGParcelVoucher reads its RGP rows back through IsRGParcelExisted,
' GetRGParcelRemark and UpdateRGParcelUPD to decide which bill records to rewrite. MoveVouchers
' relies on the spin editor bounds set by SetVoucherSpinValues to tell when to start a new
' voucher. Most methods catch their own exceptions and show them in a message tagged with the
' method name instead of rethrowing.
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fallback company for LoadCustomerLister when multi-company mode is off or the picked
    ''' customer carries no company ID.
    ''' </summary>
    Private _CURRENT_COMPANY As Integer

#Region "Grid Structure"

#End Region

#Region " VARIOUS Methods"

    ''' <summary>
    ''' Looks up the name typed in the row's bank column by exact match. A found ID goes into the
    ''' transpid column and the result is True. If no match is found, the user is asked whether to
    ''' add it. On Yes a new record is inserted with the next number from GetMaxNo, and that ID is
    ''' written on success or 0 on failure. On No the row is left untouched and the result is False.
    ''' </summary>
    Private Function SelectTransport(ByVal iRow As Integer) As Boolean
        Dim bRes As Boolean = False
        Dim strTransportName As String = flx_entry.GetDataDisplay(iRow, fcolent.bank).Trim, newTransporID As Long = 0, newtransid As Long = 0
        Dim strQuery As String = ""

        Try
            ' Backslashes are doubled before quotes are doubled so the name survives as a string
            ' literal, e.g. O'NEIL is sent as O''NEIL.
            newtransid = _SERVICES.EntryExist("transportermaster", "TrnsName='" & strTransportName.Replace("\", "\\").Replace("'", "''") & "'", _CONN, False)
            If newtransid = 0 Then
                If XtraMessageBox.Show("Transport doesn't exist. Do you want to add as new?", My.Application.Info.Title & " - New Transport Master Item", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    newTransporID = _SERVICES.GetMaxNo("transportermaster", "TrnasID", "", Nothing)
                    ' The name is stored upper-cased, and the insert and commit are sent as one
                    ' batch.
                    strQuery = "insert into transportermaster (TrnasID,TrnsName) values (" & newTransporID & ",'" & strTransportName.Replace("\", "\\").Replace("'", "''").ToUpper() & "'); commit;"
                    If _SERVICES.ExecuteQuery(strQuery, True, _CONN) Then
                        bRes = True
                        flx_entry(iRow, fcolent.transpid) = newTransporID
                    Else
                        flx_entry(iRow, fcolent.transpid) = 0
                    End If
                End If
            Else
                flx_entry(iRow, fcolent.transpid) = newtransid
                bRes = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SelectTransport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return bRes
    End Function

    ''' <summary>
    ''' Does nothing unless _RGPVH_TO_RGPAID is set. The first pass handles bill IDs removed from
    ''' the voucher, and the second refreshes every RGP grid row. For example, with deleted IDs {12,
    ''' 15} and RGP rows 12 and 20: 12 is still on the grid and is recomputed, 15 is reset, 20 is
    ''' recomputed in the second pass, and 12 is skipped there.
    ''' </summary>
    Private Sub UpdateRGParcelVoucher()
        Dim sQuery As String = ""
        Dim uplist As New ArrayList
        Dim rgid As Integer = 0

        Try
            If _RGPVH_TO_RGPAID = False Then Exit Sub

            If _DELETED_RGPAID_BILL_IDS.Count > 0 Then
                For i As Integer = 0 To _DELETED_RGPAID_BILL_IDS.Count - 1
                    rgid = _DELETED_RGPAID_BILL_IDS(i)
                    If rgid = 0 Then Continue For
                    ' A deleted ID that still appears on some grid row is recomputed rather than
                    ' reset. Only successful updates go into uplist, so a failed one is retried by
                    ' the grid loop.
                    If IsRGParcelExisted(rgid) = True Then
                        If UpdateRGParcelUPD(rgid) = True Then uplist.Add(rgid)
                    Else
                        ' A bill no longer on the voucher is marked unsettled with a single-space
                        ' remark.
                        sQuery = "update billmaster set upd='0',Remarks=' ' where (TrnasID=" & rgid & ") and (MenuType=10010); commit;"
                        _SERVICES.ExecuteQuery(sQuery, True, _CONN)
                    End If
                Next
            End If

            With flx_entry
                ' Starts at row 1, the first data row, the same start row FindRow uses below.
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, fcolent.ALBehavior).ToUpper = "RGP" Then
                        rgid = Val(.GetDataDisplay(i, fcolent.rgpid))
                        If rgid = 0 Then Continue For
                        ' Skips bills already refreshed in the first pass so none is updated
                        ' twice.
                        If uplist.Contains(rgid) = True Then Continue For
                        If rgid <> 0 Then UpdateRGParcelUPD(rgid)
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateRGParcelVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            uplist = Nothing
        End Try
    End Sub

    Private Function IsRGParcelExisted(ByVal rgid As Integer) As Boolean
        Dim bRes As Boolean = False
        Try
            ' FindRow searches the rgpid column from row 1 for a whole-cell match and returns -1
            ' when nothing matches, so any row index above 0 means the ID is on the voucher.
            bRes = (flx_entry.FindRow(rgid, 1, fcolent.rgpid, False, True, False) > 0)
        Catch ex As Exception
            XtraMessageBox.Show("[IsRGParcelExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return bRes
    End Function
    ''' <summary>
    ''' Returns the trimmed, upper-cased remark of the first grid row carrying this ID, or an empty
    ''' string when no row has it.
    ''' </summary>
    Private Function GetRGParcelRemark(ByVal rgid As Integer) As String
        Dim sRes As String = ""
        Dim iRow As Integer = flx_entry.FindRow(rgid, 1, fcolent.rgpid, False, True, False)
        Try
            If iRow > 0 Then sRes = flx_entry.GetDataDisplay(iRow, fcolent.remTerms).Trim.ToUpper
        Catch ex As Exception
            XtraMessageBox.Show("[GetRGParcelRemark]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return sRes
    End Function

    ''' <summary>
    ''' Recomputes a bill's settled flag from its payments and writes it together with the grid
    ''' remark. A missing bill row gives '0'. An ID of 0 skips the update and still returns True.
    ''' </summary>
    Private Function UpdateRGParcelUPD(ByVal rgid As Integer) As Boolean
        Dim bRes As Boolean = False
        Dim sQuery As String = "", dt As New DataTable, upd As String = "0", sRemark As String = ""

        sRemark = GetRGParcelRemark(rgid)

        Try
            ' The balance is NetAmount minus the absolute net of debits less credits on
            ' transactions pointing at this bill through RGPVHID. With the left join, a bill
            ' without transactions has a balance equal to its NetAmount. Example: NetAmount 1000
            ' and debits 700 give a balance of 300 and upd '0'. Debits of 1000 give 0 and upd '1'.
            sQuery = "SELECT (billmaster.NetAmount-abs(ifnull(sum(`recdtrn_trans_ag`.DrAmount),0)-ifnull(sum(`recdtrn_trans_ag`.CrAmount),0))) as bal FROM billmaster LEFT JOIN `recdtrn_trans_ag` ON (billmaster.TrnasID = `recdtrn_trans_ag`.RGPVHID) WHERE  (billmaster.MenuType = 10010) AND (billmaster.TrnasID = " _
                & rgid & ") group by billmaster.`TrnasID`;"
            dt = _SERVICES.ExecuteQuery(sQuery, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                ' Only a positive balance counts as open. Zero or a negative value (overpaid)
                ' marks the bill settled.
                If Val(dt.Rows(0).Item("bal")) > 0 Then upd = "0" Else upd = "1"
            Else
                upd = "0"
            End If

            If rgid <> 0 Then
                ' Remarks is always overwritten, so a bill no longer on the grid gets an empty
                ' remark.
                sQuery = "update billmaster set upd='" & upd & "',Remarks='" & sRemark.Replace("\", "\\").Replace("'", "''") & "' where (TrnasID=" & rgid & ") and (MenuType=10010); commit;"
                bRes = _SERVICES.ExecuteQuery(sQuery, True, _CONN)
            Else
                bRes = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateRGParcelUPD]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return bRes
    End Function

    Private Function IsDuplicate(ByVal IsthisLR As Boolean, ByVal iRow As Integer) As Boolean
        Dim bRes As Boolean = False, strQuery As String = ""
        Dim billno As String = "", trnsid As Integer = Val(flx_entry.GetDataDisplay(iRow, fcolent.transpid))
        Dim bankid As Integer = Val(flx_entry.GetDataDisplay(iRow, fcolent.bankid)), vhdate As Integer = Val(TXT_DATE.Tag)
        Dim lrno As String = flx_entry.GetDataDisplay(iRow, fcolent.lrno), chqno As String = flx_entry.GetDataDisplay(iRow, fcolent.bchq)
        Dim dt As New DataTable, refundexist As Boolean, refundEdited As Boolean, adjexist As Boolean, adjEdited As Boolean, payexist As Boolean
        Try

        Catch ex As Exception
            XtraMessageBox.Show("[IsDuplicate]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
        Return bRes
    End Function

#End Region

    Private Sub TXT_GST_PERC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_GST_PERC.KeyPress
        ' Enter (character 13) in the GST percentage box moves focus to the brokerage-on-amount
        ' box.
        If Asc(e.KeyChar) = 13 Then TXT_BROK_ON_AMT.Select()
    End Sub

    ''' <summary>
    ''' Runs only for an unsaved voucher, detected by TXT_DATE.Tag evaluating to 0. The slip text is
    ''' built from the entered date and company, and the number left in sl is kept in _slipNo.
    ''' </summary>
    Private Sub GenerateSlip()
        Dim sl As Integer = 0
        Try
            If Val(TXT_DATE.Tag) = 0 Then
                txt_slip.Text = _COMNFUNC.GenerateAgencyPaymentSlip(DateTime.Parse(TXT_DATE.Text), COMPANY_ID, _CONN, sl)
                _slipNo = sl
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateSlip]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TSRGAdv_Toggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdvanceToggle.Toggled
        ' Advance mode disables this layout group. LoadSupplierLister also stops filtering
        ' suppliers by customer while the toggle is on.
        LayoutControlGroup3.Enabled = Not AdvanceToggle.IsOn
    End Sub

    Private Sub flx_bills_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills.BeforeEdit
        ' Every column except the button column is read-only in the bills grid.
        If e.Col = fcolbills.buton Then e.Cancel = False Else e.Cancel = True
    End Sub

    Private Sub btn_remove_adj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remove_adj.Click
        Dim strids As String = "", sQuery As String = ""

        ' The button's Tag holds the adjustment IDs as a comma-separated list placed straight into
        ' IN (...). An empty Tag makes the click do nothing.
        If btn_remove_adj.Tag.ToString.Trim.Length > 0 Then
            If XtraMessageBox.Show("Are you sure you want to remove the old adjustments (blue coloured entries) of this voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                strids = btn_remove_adj.Tag.ToString
                ' Removes the adjustments from three tables in one batch: voucher headers of menu
                ' type 3002, their transaction lines by slip ID, and matching agency rows of menu
                ' type 3002.
                sQuery = "delete from recdtrn_ag where (recdtrn_ag.trnasid in (" & strids & ")) and (recdtrn_ag.mnuType=3002); commit;" _
                & "delete from recdtrn_trans_ag where (recdtrn_trans_ag.slipid in (" & strids & ")); commit;" _
                & "delete from garretra_agency where (garretra_agency.slipid in (" & strids & ")) and (garretra_agency.MenuType=3002); commit;"
                If _COMNFUNC.ExecuteQry(sQuery, _CONN) Then XtraMessageBox.Show("Old adjustments removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    Private Sub txt_slip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_slip.KeyDown
        ' Only a plain Enter with no modifier keys triggers the slip lookup.
        If Not e.Alt And Not e.Control And Not e.Shift Then
            If e.KeyCode = Keys.Enter Then
                Dim strQuery As String = ""
                Dim dt As New DataTable
                Dim strSlipno As String = txt_slip.Text, trnsid As Long = 0
                Try
                    ' Only the first voucher with this slip number is loaded. No match does
                    ' nothing, and errors are shown in a message.
                    strQuery = "select trnasid from recdtrn_ag where (SlipNo='" & strSlipno.Replace("\", "\\").Replace("'", "''") & "');"
                    dt = _COMNFUNC.GetData(strQuery, _CONN, False)
                    If dt.Rows.Count > 0 Then
                        trnsid = dt.Rows(0).Item("trnasid")
                        LoadVoucher(trnsid, True)
                    End If
                Catch ex As Exception
                    XtraMessageBox.Show("[txt_slip_KeyDown]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    If IsNothing(dt) = False Then dt.Dispose()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Averages the days from each invoice date to the first payment date. Example: invoices 10 and
    ''' 5 days before payment give 15 / 2 = 7.5, which the Integer assignment rounds to 8. A total
    ''' of zero or less returns 0.
    ''' </summary>
    Private Function GetAveragePaymentDays() As Integer
        Dim iRes As Integer = 0, firstPayDate As DateTime = GetFirstPaymentDate()
        Dim arr_invoicedates As ArrayList
        Dim invDate As DateTime = Nothing, diffTotal As Integer = 0, invCount As Integer = 0

        Try
            If IsNothing(firstPayDate) = False Then
                arr_invoicedates = GetInvoiceDates()
                If arr_invoicedates.Count > 0 Then
                    For i As Integer = 0 To arr_invoicedates.Count - 1
                        invCount += 1
                        invDate = DateTime.Parse(arr_invoicedates(i))
                        diffTotal += DateDiff(DateInterval.Day, invDate, firstPayDate)
                    Next
                    ' invCount always equals the list count here, because it is incremented once
                    ' per invoice.
                    If diffTotal > 0 Then iRes = diffTotal / invCount
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetAveragePaymentDays]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            arr_invoicedates = Nothing
        End Try

        Return iRes
    End Function

    ''' <summary>
    ''' Sets the voucher spinner's bounds from the lowest and highest voucher numbers of this menu
    ''' type and company. No vouchers gives bounds 1 and 2.
    ''' </summary>
    Private Sub SetVoucherSpinValues(ByVal callaftersave As Boolean)
        Dim dt As New DataTable, sQuery As String = ""
        Try
            sQuery = "select ifnull(min(recdtrn_ag.voucherno),1) as minvh, ifnull(max(recdtrn_ag.voucherno),1) as maxvh from recdtrn_ag where (recdtrn_ag.mnutype=" & MENU_TYPE & ") and (recdtrn_ag.companyid=" & COMPANY_ID & ");"
            dt = _COMNFUNC.GetData(sQuery, _CONN, False)
            If dt.Rows.Count > 0 Then
                VoucherNumberEdit.Properties.MinValue = dt.Rows(0).Item("minvh")
                ' The maximum is one past the last saved voucher, so stepping onto it means a new
                ' voucher in MoveVouchers.
                VoucherNumberEdit.Properties.MaxValue = dt.Rows(0).Item("maxvh") + 1
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetVoucherSpinValues]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Moving forward onto MaxValue, one past the last saved voucher, clears the form for a new
    ''' entry instead of loading. Example: with vouchers 1 to 5, MaxValue is 6, so Next from 5
    ''' clears the form. A gap in the numbers loads nothing and shows no message going forward, but
    ''' shows a warning going backward.
    ''' </summary>
    Private Sub MoveVouchers(ByVal movenext As Boolean)
        Dim vhno As Integer = 0, tmp As Object
        Try
            _LOAD_FRM_LEDGER = False
            If movenext = True Then
                If (VoucherNumberEdit.Value + 1) >= VoucherNumberEdit.Properties.MaxValue Then
                    ClearValues(False)
                    TXT_CUSTOMER.Select() : TXT_CUSTOMER.Focus()
                Else
                    VoucherNumberEdit.Value += 1
                    vhno = Val(VoucherNumberEdit.Text)
                    tmp = _COMNFUNC.IsEntryExist("recdtrn_ag", "trnasid", "(mnuType=" & MENU_TYPE & ") and (CompanyID=" & COMPANY_ID & ") and (VoucherNo=" & vhno & ")", _CONN)
                    If IsNothing(tmp) = False Then LoadVoucher(tmp, False)
                End If
            Else
                VoucherNumberEdit.Value -= 1
                vhno = Val(VoucherNumberEdit.Text)
                tmp = _COMNFUNC.IsEntryExist("recdtrn_ag", "trnasid", "(mnuType=" & MENU_TYPE & ") and (CompanyID=" & COMPANY_ID & ") and (VoucherNo=" & vhno & ")", _CONN)
                If IsNothing(tmp) = False Then
                    LoadVoucher(tmp, False)
                Else
                    XtraMessageBox.Show("Voucher missing or invalid", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[MoveVouchers]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TXT_CUSTOMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_CUSTOMER.KeyDown
        If e.Control = False And e.Alt = False And e.Shift = False Then
            If e.KeyCode = Keys.Enter Then LoadCustomerLister()
        End If
    End Sub

    ''' <summary>
    ''' The picker returns Nothing when no party is chosen, otherwise its first row is used. The
    ''' company is switched before the next free voucher number is fetched, so that number belongs
    ''' to the customer's company.
    ''' </summary>
    Private Sub LoadCustomerLister()
        Try
            Dim lst As New xtraLister(_CONN, False), dt As DataTable
            dt = lst.xShow(MdiParent, TXT_CUSTOMER.Text.Trim, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CUSTOMER_EXPORTER_SELLER, 0, COMPANY_ID)
            If IsNothing(dt) = False Then
                TXT_CUSTOMER.Text = dt.Rows(0).Item("PARTY")
                TXT_CUSTOMER.Tag = dt.Rows(0).Item("P_ID")
                ' In multi-company mode the customer's own company wins when it is above 0.
                ' Otherwise the form falls back to _CURRENT_COMPANY.
                If Val(_CNFGREADER.GetTagValue(ConfigTags.MultiCompany, _CONN)) = 1 Then
                    If Val(dt.Rows(0).Item("P_CO_ID")) > 0 Then COMPANY_ID = Val(dt.Rows(0).Item("P_CO_ID")) Else COMPANY_ID = _CURRENT_COMPANY
                    LoadCompanyList(COMPANY_ID)
                    LoadCustomerCompanyList(COMPANY_ID)
                Else
                    COMPANY_ID = _CURRENT_COMPANY
                    LoadCompanyList(COMPANY_ID)
                End If

                customerType = _COMNFUNC.GetCustomerType(TXT_CUSTOMER.Tag, _CONN)

                VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "VoucherNo", "VoucherNo>0 and mnuType=" & MENU_TYPE & " AND CompanyID=" & COMPANY_ID, Nothing)
            End If
            lst.Dispose()
            ' Moves focus on with a Tab keystroke only when a customer is actually selected.
            If Val(TXT_CUSTOMER.Tag) > 0 Then SendKeys.Send("{TAB}")
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCustomerLister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TXT_SUPPLIER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_SUPPLIER.KeyDown
        If e.Control = False And e.Alt = False And e.Shift = False Then
            If e.KeyCode = Keys.Enter Then LoadSupplierLister()
        End If
    End Sub
    ''' <summary>
    ''' Resets the commission label first, so it shows 0.00 even if the picker is cancelled.
    ''' Suppliers are filtered by the selected customer unless advance mode passes 0.
    ''' </summary>
    Private Sub LoadSupplierLister()
        Try
            lbl_COMM_PERC.Text = "0.00"
            Dim lst As New xtraLister(_CONN, True), dt As DataTable
            dt = lst.xShow(MdiParent, TXT_SUPPLIER.Text.Trim, GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUPPLIER_DEPARTMENT, 0, COMPANY_ID, False, IIf(AdvanceToggle.IsOn, 0, Val(TXT_CUSTOMER.Tag)))
            If IsNothing(dt) = False Then
                TXT_SUPPLIER.Text = dt.Rows(0).Item("PARTY")
                TXT_SUPPLIER.Tag = dt.Rows(0).Item("P_ID")
                txt_grp_name.Text = dt.Rows(0).Item("PGRP")
                txt_sgp.Text = dt.Rows(0).Item("PGRP_ADD") & " | " & dt.Rows(0).Item("PGRP_PHONE")
                ' The brokerage percentage depends on the customer and supplier pair, so a
                ' customer must be chosen first for a meaningful value.
                TXT_BROK_PERC.Text = _COMNFUNC.GetAgencyCommissionPercentage(TXT_CUSTOMER.Tag, TXT_SUPPLIER.Tag, _CONN).ToString("0.00")
                ' Keeps only the first three letters upper-cased, e.g. "Yes - 30 days" becomes
                ' "YES".
                TERMS_YES = Mid(dt.Rows(0).Item("P_TERMS").ToString, 1, 3).ToUpper
                AC_STATUS = dt.Rows(0).Item("Status").ToString.Trim.ToUpper
            End If
            lst.Dispose()
            If Val(TXT_SUPPLIER.Tag) > 0 Then SendKeys.Send("{TAB}")
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSupplierLister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TXT_SUPPLIER_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SUPPLIER.TextChanged
        ' Clearing the text resets Tag to 0, so the Val(Tag) > 0 checks treat the supplier as not
        ' selected.
        If TXT_SUPPLIER.Text.Trim.Length = 0 Then
            TXT_SUPPLIER.Tag = 0
        End If
    End Sub

    Private Sub TXT_CUSTOMER_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_CUSTOMER.TextChanged
        ' Same rule for the customer: empty text means Tag 0, which stops the Tab advance in
        ' LoadCustomerLister.
        If TXT_CUSTOMER.Text.Trim.Length = 0 Then
            TXT_CUSTOMER.Tag = 0
        End If
    End Sub

End Class
