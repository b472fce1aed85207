' LoadVoucher reopens a saved voucher for editing. It reads the voucher header and all its
' transaction lines in one joined query, filtered by slip id and the current COMPANY_ID. The
' header controls are filled from the first row only, and each row becomes one row of the
' flx_entry grid. After the fill, CalculateBal and SetEntryTotals run, and the user may be asked
' whether to edit brokerage details. Control Tag properties and form fields such as COMPANY_ID,
' _CURRENT_COMPANY, _slipNo and _EDITMODE hold the loaded ids for later saving. The function
' returns True only when at least one row was loaded without an exception.
Imports GARRETRA.Agency.ShowMsg
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports GARRETRA.Printing
Imports C1.C1Excel
Imports GARRETRA.Agency.lister
Imports GARRETRA.Printer

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' askBrokerDetailEdit only decides whether the brokerage question is asked at the end. Every
    ''' other step of the load runs either way.
    ''' </summary>
    Private Function LoadVoucher(ByVal slipid As Integer, Optional ByVal askBrokerDetailEdit As Boolean = True) As Boolean
        Dim res As Boolean = False
        Dim SQLSTRING As String = ""
        ' r is the grid row being written. It starts at 1 because row 0 of flx_entry is the
        ' header, and the value 1 also marks the first data row, which is the one that fills the
        ' header controls.
        Dim r As Integer = 1
        Dim dt As New DataTable
        Try
            btn_remove_adj.Enabled = False
            btn_remove_adj.Tag = ""
            Me.Cursor = Cursors.WaitCursor
            ' The header table is inner joined to its line rows, so each returned row repeats the
            ' header columns, and a voucher with no line rows returns nothing and ends in the "no
            ' entries" message. Zero-year brokerage dates fall back to TransDate. Null names from
            ' the left joins come back as 'MISSING' or a single space. Rows are ordered by srno,
            ' so the grid keeps the saved line order.
            SQLSTRING = "SELECT recdtrn_ag.COMM_FRM_CUST,recdtrn_ag.Remarks as VH_REMARKS,recdtrn_ag.TrnasID AS ID,recdtrn_ag.SelectedBillNo AS SEL_BILL_IDS,recdtrn_ag.VoucherNo AS VHNO,recdtrn_ag.TransDate AS TR_DATE,IFNULL(recdtrn_ag.DDNO,SPACE(1)) AS DDNO,IFNULL(recdtrn_ag.DDAMT,0) AS DDAMT,IFNULL(recdtrn_ag.DDADJAMT,0) AS DDADJAMT,IFNULL(recdtrn_ag.DDBALAMT,0) AS DDBALAMT,IFNULL(recdtrn_ag.BrokPer,0) AS BrokPer,IFNULL(recdtrn_ag.BrokAmt,0) AS BrokAmt,IFNULL(recdtrn_ag.brok,0) AS brok,IFNULL(recdtrn_ag.Recived,0) AS Recived,IFNULL(recdtrn_ag.Deducted,0) AS Deducted,IFNULL(BROKCOMP.TrnasID,0) AS BROKCOMID,cast(case when year(recdtrn_ag.BrkDate)=0 then recdtrn_ag.TransDate else recdtrn_ag.BrkDate end as date) as BrkDate ,recdtrn_ag.DiscAmt,recdtrn_ag.Balance,recdtrn_ag.FullPaid,recdtrn_ag.DDDATE, recdtrn_ag.CompanyCode, recdtrn_ag.CompanyID AS CO_ID,recdtrn_ag.mnuAcTransID AS CUSTOMER_ID,recdtrn_ag.AcTransID AS SUPPLIER_ID, recdtrn_ag.SlipNo AS SLIP_NO,recdtrn_ag.slip,recdtrn_ag.BRKCHLNID,(SELECT DISTINCT recdtrn_trans_ag.BillID FROM recdtrn_trans_ag WHERE (SlipID = ID) LIMIT 1) AS PRIMARY_BILL, recdtrn_trans_ag.*,IFNULL(customers.AcName,'MISSING') AS CUSTOMER,IFNULL(suppliers.AcName,'MISSING') AS SUPPLIER,companymaster.CoName AS COMPANY, IFNULL(supp_grp.AcName,SPACE(1)) AS SUPP_GP_NAME,IFNULL(TRIM(CONCAT(supp_grp.AcFlatNo, ' ', supp_grp.AcStreetRd, ' ', supp_grp.AcOthers)),SPACE(1)) AS SUPP_ADD, IFNULL(TRIM(CONCAT(supp_grp.AcPhone, ' ', supp_grp.AcFAX, ' ', supp_grp.mobile)),SPACE(1)) AS SUPP_PHONE, ifnull(billmaster.tot_pcs,0) as tot_pcs,ifnull(billmaster.tot_qty,0) as tot_qty,ifnull(billmaster.terms,space(1)) as bill_terms,ifnull(billmaster.rgbillids,space(1)) as bill_status,ifnull(bankmst.bank,space(1)) as bank_name, ifnull(billmaster.taxble_amt,0) as taxble_amt,ifnull((billmaster.igst_amt+billmaster.cgst_amt+billmaster.sgst_amt),0) as gst,ifnull(billmaster.dcnote,0) as dcnote,ifnull(transportermaster.trnsname,space(1)) as transporter,ifnull(recdtrn_ag.person,space(1)) as person,recdtrn_ag.gstamt,recdtrn_ag.comm_mode,recdtrn_ag.gst_perc,recdtrn_ag.rgadv_voucher,ifnull(billmaster.mukadami,0) as rd_amt,ifnull(billmaster.postage,0) as brk_amt,ifnull(billmaster.others,0) as tds_amt,ifnull(billmaster.disc,0) as disc_amt from recdtrn_trans_ag inner join recdtrn_ag on (recdtrn_trans_ag.slipid = recdtrn_ag.trnasid) left join accountmaster customers on (recdtrn_ag.mnuactransid = customers.trnasid) left join accountmaster suppliers on (recdtrn_ag.actransid = suppliers.trnasid) left join companymaster on (recdtrn_ag.companyid = companymaster.trnasid) left join companymaster brokcomp on (recdtrn_ag.brokcomp = brokcomp.trnasid) left join accountmaster supp_grp on (supp_grp.trnasid = suppliers.acgrpid) left join billmaster on (recdtrn_trans_ag.billid = billmaster.trnasid) left join bankmst on (recdtrn_trans_ag.bankid = bankmst.trnasid) left join transportermaster on (recdtrn_trans_ag.trnspid = transportermaster.trnasid) where (recdtrn_trans_ag.slipid = @slipid) And (recdtrn_ag.CompanyID = @companyid) order by recdtrn_trans_ag.srno;"
            Using da As New MySqlDataAdapter(SQLSTRING, _CONN)
                da.SelectCommand.Parameters.AddWithValue("@slipid", slipid)
                ' The slip is read only within the current COMPANY_ID. A slip id belonging to
                ' another company returns no rows.
                da.SelectCommand.Parameters.AddWithValue("@companyid", COMPANY_ID)
                da.Fill(dt)
            End Using
            ' The form is cleared before the row count is checked, so a slip that is not found
            ' still leaves the form empty.
            ClearValues(False)
            If dt.Rows.Count > 0 Then
                With flx_entry
                    ' Setting the count to 1 drops every old data row and keeps only the header
                    ' row. Redraw is switched off for the bulk fill, and the Finally block
                    ' switches it back on even if an error occurs.
                    .Rows.Count = 1
                    .Redraw = False
                    For Each ro As DataRow In dt.Rows
                        ' The header columns are the same on every row, so they are read only
                        ' once, when r is still 1.
                        If r = 1 Then
                            _EDITMODE = True
                            COMPANY_ID = ro.Item("CO_ID") 'GET COMPANY ID TO SET FOR saving bill entry later for posting entry purpose
                            _CURRENT_COMPANY = COMPANY_ID
                            TXT_CUSTOMER.Tag = ro.Item("CUSTOMER_ID")
                            TXT_SUPPLIER.Tag = ro.Item("SUPPLIER_ID")
                            ' The customer type lookup uses TXT_CUSTOMER.Tag, so the customer id
                            ' has to be set on the line above first.
                            customerType = _COMNFUNC.GetCustomerType(TXT_CUSTOMER.Tag, _CONN)
                            _PERSON = ro.Item("PERSON")
                            LoadCustomerCompanyList(COMPANY_ID)
                            ' BROKCOMID is 0 when the voucher has no brokerage company, because of
                            ' the IFNULL in the query. In that case the brokerage company defaults
                            ' to the voucher's own company.
                            If Val(ro.Item("BROKCOMID")) = 0 Then
                                CMB_BROK_COMPANY.Tag = COMPANY_ID
                            Else
                                CMB_BROK_COMPANY.Tag = Val(ro.Item("BROKCOMID"))
                            End If
                            LoadCompanyList(CMB_BROK_COMPANY.Tag)
                            VoucherNumberEdit.Text = ro.Item("VHNO")
                            TXT_DATE.Tag = ro.Item("ID")
                            txt_slip.Tag = ro.Item("VHNO")
                            TXT_BROK.Tag = ro.Item("BRKCHLNID")
                            TXT_REMARKS_MEMO.Text = ro.Item("VH_REMARKS")
                            ' Only a stored value of 1 turns the advance toggle on. The toggle
                            ' later decides whether the brokerage question is asked.
                            If ro.Item("rgadv_voucher") = 1 Then AdvanceToggle.IsOn = True Else AdvanceToggle.IsOn = False
                            ' A broker id already held in the grid's Tag is kept. The row's BROKER
                            ' value is used only when the Tag is empty or zero, and that id is
                            ' then passed to GetBillPreviousEntries below.
                            If Val(flx_entry.Tag) = 0 Then flx_entry.Tag = Val(ro.Item("BROKER"))
                            gpbx_main.Tag = ro.Item("TR_DATE").ToString
                            CcoItem.Tag = ro.Item("CO_ID")
                            TXT_CUSTOMER.Text = ro.Item("CUSTOMER")
                            TXT_CUSTOMER.Tag = ro.Item("CUSTOMER_ID")
                            TXT_SUPPLIER.Text = ro.Item("SUPPLIER")
                            TXT_SUPPLIER.Tag = ro.Item("SUPPLIER_ID")
                            ' The stored date is parsed and reformatted as day/month/year text
                            ' before it is assigned. The same pattern is used below for the
                            ' brokerage and DD dates.
                            TXT_DATE.Value = DateTime.Parse(ro.Item("TR_DATE")).ToString("dd/MM/yyyy")
                            'added to load slipNo in text box if it contains . i.e 12.2 is considered direct voucher is selected...
                            If ro.Item("SLIP_NO").ToString.Contains(".") Then
                                txt_slip.Text = ro.Item("SLIP_NO")
                                ' _slipNo is set only for these dotted slip numbers. Otherwise
                                ' txt_slip and _slipNo keep whatever ClearValues left.
                                _slipNo = Val(ro.Item("slip"))
                            End If
                            txt_grp_name.Text = ro.Item("SUPP_GP_NAME").ToString
                            ' Address and phone are shown together, separated by " | ", for
                            ' example "12 Main Rd | 555 0101".
                            txt_sgp.Text = ro.Item("SUPP_ADD").ToString & " | " & ro.Item("SUPP_PHONE").ToString
                            TXT_GST.Text = Val(ro.Item("gstamt"))
                            TXT_GST_PERC.Text = Val(ro.Item("gst_perc"))
                            ' The percentage keeps three decimals and the amounts below keep two.
                            ' For example, 1.5 shows as "1.500" and 250 shows as "250.00".
                            TXT_BROK_PERC.Text = Val(ro.Item("BrokPer")).ToString("0.000")
                            TXT_BROK_ON_AMT.Text = Val(ro.Item("BrokAmt")).ToString("0.00")
                            TXT_BROK.Text = Val(ro.Item("brok")).ToString("0.00")
                            TXT_BROK_RECD_AMT.Text = Val(ro.Item("Recived")).ToString("0.00")
                            TXT_BROK_RECD_DT.Value = DateTime.Parse(ro.Item("BrkDate")).ToString("dd/MM/yyyy")
                            TXT_BROK_DEDUCT.Text = Val(ro.Item("Deducted")).ToString("0.00")
                            TXT_BROK_DISC.Text = Val(ro.Item("DiscAmt")).ToString("0.00")
                            TXT_BROK_BAL.Text = Val(ro.Item("Balance")).ToString("0.00")
                            CMB_COM_MODE.Text = ro.Item("comm_mode")
                            ' Only a stored value of 1 marks the voucher as fully paid. Any other
                            ' value leaves the box unchecked. COMM_FRM_CUST below works
                            ' differently: any non-zero value checks its box.
                            If Val(ro.Item("FullPaid")) = 1 Then CHK_BROK_FULLPAID.Checked = True Else CHK_BROK_FULLPAID.Checked = False
                            TXT_DD_NO.Text = ro.Item("DDNO")
                            TXT_DD_AMT.Text = Val(ro.Item("DDAMT"))
                            TXT_DD_ADJ_AMT.Text = Val(ro.Item("DDADJAMT"))
                            TXT_DD_BAL.Text = Val(ro.Item("DDBALAMT"))
                            TXT_DD_DATE.Value = DateTime.Parse(ro.Item("DDDATE")).ToString("dd/MM/yyyy")
                            CHK_COMM_CUST.Checked = If(Val(ro.Item("COMM_FRM_CUST")) = 0, False, True)
                            'LOAD PREVIOUS REMARKS WHICH CONTAINS TOTAL PCS WISE DETAILS IF EXISTS
                            GetBillPreviousEntries(Val(flx_entry.Tag).ToString, r)
                        End If
                        ' The grid starts with one header row, so every pass adds a new row and r
                        ' takes its index. With three result rows, r becomes 1, 2 and then 3.
                        If Not .Rows.Count < 1 Then r = .Rows.Add.Index
                        ' The bookkeeping columns start at zero. old_val is replaced later in the
                        ' loop by the row's TDS amount.
                        .Item(r, fcolent.trid) = 0
                        .Item(r, fcolent.vhno) = 0
                        .Item(r, fcolent.old_val) = 0
                        .Item(r, fcolent.save_flg) = 0
                        .Item(r, fcolent.primary_biils) = 0
                        ' TXT_DATE.Tag holds the voucher ID read from the header, so every grid
                        ' row is linked back to this slip.
                        .Item(r, fcolent.slipid) = Val(TXT_DATE.Tag)
                        .Item(r, fcolent.temp_id) = 0
                        .Item(r, fcolent.ALAccID) = ro.Item("ALAccID")
                        .Item(r, fcolent.ALAmount) = ro.Item("ALAmount")
                        .Item(r, fcolent.ALBehavior) = ro.Item("ALBehavior")
                        .Item(r, fcolent.ALCalWithBillAmt) = ro.Item("ALCalWithBillAmt")
                        .Item(r, fcolent.ALKind) = ro.Item("ALKind")
                        .Item(r, fcolent.ALOutPut) = ro.Item("ALOutPut")
                        .Item(r, fcolent.ALTransID) = ro.Item("ALTransID")
                        ' This amount is provisional. The debit/credit block further down
                        ' overwrites it with DrAmount or CrAmount.
                        .Item(r, fcolent.amt) = ro.Item("ALAmount")
                        .Item(r, fcolent.bal) = ro.Item("Balance")
                        .Item(r, fcolent.billno) = ro.Item("billno")
                        ' TypeID -1 marks a bank line and 0 marks a bill line. All other lines are
                        ' split by their ALBehavior text.
                        If Val(ro.Item("TypeID")) = -1 Then ' load Bank detail
                            .Item(r, fcolent.ALExpression) = ""
                            .Item(r, fcolent.bank) = ro.Item("BANK_NAME")
                            .Item(r, fcolent.bankid) = ro.Item("bankid")
                            .Item(r, fcolent.transpid) = 0

                        ElseIf Val(ro.Item("TypeID")) = 0 Then ' load Bill detail
                            .Item(r, fcolent.ALExpression) = ""
                            .Item(r, fcolent.bank) = ""
                            .Item(r, fcolent.bankid) = 0
                            .Item(r, fcolent.transpid) = 0
                            ' Bill lines carry the bill's taxable amount and the combined IGST,
                            ' CGST and SGST total from billmaster, and the whole row is then
                            ' passed to LoadBillInfo.
                            .Item(r, fcolent.gamt) = ro.Item("TAXBLE_AMT")
                            .Item(r, fcolent.gst) = ro.Item("GST")
                            LoadBillInfo(ro)
                        ElseIf ro.Item("ALBEHAVIOR").ToString.ToUpper = "RGP" Then 'LOADING OF TRANSPORTER cases
                            .Item(r, fcolent.ALExpression) = ro.Item("ALExpression")
                            .Item(r, fcolent.bank) = ro.Item("TRANSPRT")
                            .Item(r, fcolent.bankid) = 0
                            .Item(r, fcolent.transpid) = Val(ro.Item("TRNSPID"))
                        ElseIf ro.Item("ALBEHAVIOR").ToString.ToUpper = "RG-EXCESS" Then 'LOADING OF TRANSPORTER cases
                            .Item(r, fcolent.ALExpression) = ro.Item("ALExpression")
                            .Item(r, fcolent.bank) = ro.Item("TRANSPRT")
                            .Item(r, fcolent.bankid) = 0
                            .Item(r, fcolent.transpid) = Val(ro.Item("TRNSPID"))
                        Else
                            If ro.Item("ALBEHAVIOR").ToString.ToUpper = "RGP" Then 'LOADING OF TRANSPORTER cases
                                .Item(r, fcolent.bank) = ro.Item("TRANSPRT")
                                .Item(r, fcolent.bankid) = 0
                                .Item(r, fcolent.transpid) = Val(ro.Item("TRNSPID"))
                            ElseIf ro.Item("ALBEHAVIOR").ToString.ToUpper = "RG-EXCESS" Then 'LOADING OF TRANSPORTER cases
                                .Item(r, fcolent.bank) = ro.Item("TRANSPRT")
                                .Item(r, fcolent.bankid) = 0
                                .Item(r, fcolent.transpid) = Val(ro.Item("TRNSPID"))
                            Else
                                .Item(r, fcolent.transpid) = 0
                            End If
                            ' Lines of any other kind keep their expression and have the bank name
                            ' and bank id cleared.
                            .Item(r, fcolent.ALExpression) = ro.Item("ALExpression")
                            .Item(r, fcolent.bank) = ""
                            .Item(r, fcolent.bankid) = 0
                        End If
                        ' A zero debit makes the line a credit. For example, Dr 0 and Cr 500 gives
                        ' CR 500, while Dr 300 gives DR 300. When both amounts are zero, the line
                        ' shows as CR 0.
                        If Val(ro.Item("DrAmount")) = 0 Then
                            .Item(r, fcolent.DrCr) = "CR"
                            .Item(r, fcolent.amt) = ro.Item("CrAmount") '29/12/2019
                        Else
                            .Item(r, fcolent.DrCr) = "DR"
                            .Item(r, fcolent.amt) = ro.Item("DrAmount") '29/12/2019
                        End If
                        .Item(r, fcolent.bchq) = ro.Item("BillOrCheqNo")
                        .Item(r, fcolent.bchqdt) = ro.Item("BillOrChqDate")
                        .Item(r, fcolent.billid) = ro.Item("BillID")
                        .Item(r, fcolent.billno) = ro.Item("billno")
                        .Item(r, fcolent.onamt) = ro.Item("IntPerOrOnAmt")
                        .Item(r, fcolent.rate) = ro.Item("SDorRateAmt")
                        ' Remarks that contain "PRIMARY" are hidden in the grid. All other remarks
                        ' are shown unchanged.
                        .Item(r, fcolent.remTerms) = IIf(ro.Item("Remarks").ToString.Contains("PRIMARY"), "", ro.Item("Remarks"))
                        ' The serial number shown follows the grid row, not the stored srno. Row
                        ' 7, for example, shows as "007".
                        .Item(r, fcolent.srno) = Format(r, "000")
                        .Item(r, fcolent.type) = ro.Item("TypeItem")
                        .Item(r, fcolent.typeid) = ro.Item("TypeID")
                        .Item(r, fcolent.old_val) = Val(ro.Item("TDSAmount"))
                        ' This runs for every line type, so the numeric stored bank id replaces
                        ' the 0 set in the type branches above.
                        .Item(r, fcolent.bankid) = Val(ro.Item("bankid"))
                        .Item(r, fcolent.chqIssued) = Val(ro.Item("CHQ_ISSUED"))
                        .Item(r, fcolent.chqSrno) = Val(ro.Item("CHQ_SRNO"))
                        .Item(r, fcolent.rgIssued) = Val(ro.Item("RG_ISSUED"))
                        .Item(r, fcolent.esrno) = "0000000"
                        .Item(r, fcolent.rgpid) = Val(ro.Item("RGPVHID"))
                        ' For RGP and RG-EXCESS lines, the LR number and the joined transporter
                        ' name replace the TRANSPRT text set earlier. All other lines get a blank
                        ' LR number and a transporter id of 0.
                        If ro.Item("ALBehavior").ToString.ToUpper = "RGP" Then 'LOADING OF TRANSPORTER cases
                            .Item(r, fcolent.lrno) = ro.Item("LRNO")
                            .Item(r, fcolent.transpid) = ro.Item("TRNSPID")
                            .Item(r, fcolent.bank) = ro.Item("TRANSPORTER")
                            .Item(r, fcolent.transpid) = ro.Item("TRNSPID")
                        ElseIf ro.Item("ALBehavior").ToString.ToUpper = "RG-EXCESS" Then 'LOADING OF TRANSPORTER cases
                            .Item(r, fcolent.lrno) = ro.Item("LRNO")
                            .Item(r, fcolent.transpid) = ro.Item("TRNSPID")
                            .Item(r, fcolent.bank) = ro.Item("TRANSPORTER")
                            .Item(r, fcolent.transpid) = ro.Item("TRNSPID")
                        Else
                            .Item(r, fcolent.lrno) = " "
                            .Item(r, fcolent.transpid) = 0
                        End If
                        .Item(r, fcolent.excessUpd) = Val(ro.Item("EXPAYUPD"))
                        .Item(r, fcolent.rgdispid) = Val(ro.Item("RGDISPID"))
                        .Item(r, fcolent.recd_amt_div) = Val(ro.Item("recd_amt_div"))
                        r = r + 1
                    Next
                    .Redraw = True
                End With

                ' Balances and totals are worked out once, after every grid row has been added,
                ' instead of once per row.
                CalculateBal()
                SetEntryTotals()

                btn_preview.Enabled = True
                '--------------------------------------------------------
                'added on 06/9/15 to make sure that user can alter the voucher which is loaded in non editable condition
                _EDITMODE = True 'ENABLE EDIT
                'added on 06/9/15 to make sure that user can alter the voucher which is loaded in non editable condition
                '--------------------------------------------------------
                If _LOAD_FRM_LEDGER = False Then
                    If _COMMISSIONPOST = True Then
                        If AdvanceToggle.IsOn = False Then 'RG advice workflow changes 16 may 2023
                            If askBrokerDetailEdit Then
                                If XtraMessageBox.Show("Do you want to change brokerage details?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    '' to prevent from resetting company after comm_amount_update
                                    If _COMM_COMPANY.Trim.Length > 0 Then
                                        _COMNFUNC.SetComboSelectedIndex(CMB_BROK_COMPANY, _COMM_COMPANY, False)
                                        TXT_BROK_RECD_DT.Text = _COMM_DATE
                                    End If
                                    TXT_BROK_RECD_DT.Focus()
                                Else
                                    ' If the user declines, or no prompt was asked, focus goes to
                                    ' the voucher number with its text selected, ready to be typed
                                    ' over.
                                    VoucherNumberEdit.SelectAll()
                                    VoucherNumberEdit.Focus()

                                End If
                            Else
                                VoucherNumberEdit.SelectAll()
                                VoucherNumberEdit.Focus()

                            End If
                        End If

                    End If

                End If
                ' Success is reported only after rows were found and every step above completed
                ' without an exception.
                res = True
            Else
                ' With no rows, preview is turned off and res stays False.
                btn_preview.Enabled = False

                XtraMessageBox.Show("There are no entries.", My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            res = False

            ' Any error is shown with a "[LoadVoucher]" prefix, and the function returns False.
            ' The grid may then be left partly filled.
            XtraMessageBox.Show("[LoadVoucher]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        Finally
            ' These steps run on both success and failure. They free the table and make sure the
            ' grid is redrawn and the wait cursor is cleared.
            dt.Dispose()
            flx_entry.Redraw = True
            Cursor = Cursors.Default
        End Try
        Return res
    End Function

End Class
