' InitializeCtrls puts the payment form into a fresh-entry state. It clears edit mode, turns
' configuration tags into form flags, sets today's dates and fetches a voucher number. It then
' builds two pairs of C1FlexGrid grids: an entry grid with its totals strip, and a bills grid with
' its totals strip. Column positions are first written into fcolent and fcolbills. Each main grid
' is then sized and styled from those positions, and each totals strip copies the main grid column
' by column, so the main grid must be finished first. Any exception is shown in a message box and
' the function returns False.
Imports GARRETRA.Common
Imports GARRETRA.Common.Formatting
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Core.Config
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports C1.Win.C1FlexGrid

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Functions"

    ''' <summary>
    ''' Returns True only when every step below finishes without throwing; callers can use the
    ''' result to tell whether the form is ready for entry.
    ''' </summary>
    Private Function InitializeCtrls() As Boolean
        ' Starts as False so that the Catch path, which never assigns the result, reports failure.
        InitializeCtrls = False

        Try

            ' Resets the form to new-entry mode: no edit in progress, the advance switch off, and
            ' the first commission mode selected.
            _EDITMODE = False
            AdvanceToggle.IsOn = False
            CMB_COM_MODE.SelectedIndex = 0

            _CURRENT_COMPANY = COMPANY_ID

            ' Val turns the stored tag text into a number, so the flag is on only when the value
            ' is exactly 1. A value of 2, or text Val reads as 0, leaves it off. The same test is
            ' used for every configuration tag read in this function.
            _RGPVH_TO_RGPAID = Val(_CNFGREADER.GetTagValue(ConfigTags.RGPVH_TO_RGPAID, _CONN, 0)) = 1

            _CUSTMR_GRPWISE_PAY = Val(_CNFGREADER.GetTagValue(ConfigTags.AG_CUSTMRGRPWISE_PAY, _CONN, 0)) = 1

            ' Preview and remove-adjustment stay disabled on a fresh form, and the remove button's
            ' Tag is cleared to an empty string.
            btn_preview.Enabled = False
            btn_remove_adj.Enabled = False
            btn_remove_adj.Tag = ""

            ' With headers hidden the user cannot switch pages by clicking tabs, and TabStop False
            ' keeps the tab control out of the keyboard tab order.
            TAB_CTRL.ShowHeaderFocus = DefaultBoolean.False
            TAB_CTRL.ShowTabHeader = DefaultBoolean.False
            TAB_CTRL.TabStop = False

            ReadConfig()

            SetVoucherSpinValues(False)

            ' All three date fields get today's date as text, day first: two-digit day and month,
            ' then a four-digit year.
            TXT_DATE.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_DD_DATE.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_BROK_RECD_DT.Value = Now.Date.ToString("dd/MM/yyyy")

            ' The filter is built by concatenation, so MENU_TYPE 3 and COMPANY_ID 7 give
            ' "voucherno>0 And mnutype=3 And companyid=7". The voucher number is therefore looked
            ' up per menu type and company in recdtrn_ag.
            VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "voucherno", "voucherno>0 And mnutype=" & MENU_TYPE & " And companyid=" & COMPANY_ID, Nothing)

            GenerateSlip()

#Region "Report Config"

            'LOADING REPORT LAYOUTS
            If Val(_CNFGREADER.GetTagValue(ConfigTags.LORRY_PAY_RECD_PRINT_FROM_PAYMENT_FORM, _CONN, 0)) = 1 Then
                ' When the tag is 1, receipt layouts are loaded, the preview item is shown and the
                ' print item is hidden. Otherwise payment layouts are loaded and the reverse
                ' applies. Exactly one of the two items is visible either way.
                _COMNFUNC.LoadRepxLayouts(CMB_LAYOUT, Nothing, PRINTMODEL.AGENCY_LORRY_RECEIPT_AG, MENU_TYPE, COMPANY_ID, _CONN, PRINTOPTION.NONE, "", True, False)
                LAYOUT_PERVIEW.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LAYOUT_PRINT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Else
                _COMNFUNC.LoadRepxLayouts(CMB_LAYOUT, Nothing, PRINTMODEL.AGENCY_LORRY_PAYMENT_AG, MENU_TYPE, COMPANY_ID, _CONN, PRINTOPTION.NONE, "", True, False)
                LAYOUT_PERVIEW.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LAYOUT_PRINT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If

#End Region

#Region "Customer Company Section"

            ' The customer-company picker is shown and its list loaded only when this tag is 1.
            ' Otherwise the picker is hidden and disabled, and no list is loaded.
            If Val(_CNFGREADER.GetTagValue(ConfigTags.CUST_COMPANY_RECD, _CONN, 0)) = 1 Then
                LAYOUT_COMP.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                CMB_CUST_COMPANY.Enabled = True

                LoadCustomerCompanyList(COMPANY_ID)
            Else
                LAYOUT_COMP.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                CMB_CUST_COMPANY.Enabled = False
            End If

#End Region

            ' The company list is loaded for COMPANY_ID regardless of the customer-company
            ' setting.
            LoadCompanyList(COMPANY_ID)

#Region "FLEXENTRY"

            ' Entry-grid positions run from 0 to 41 with no gaps; every later Cols() and Item()
            ' call uses these names. Adding a column means adding an index here and raising
            ' Cols.Count below. The totals strip copies the count, so it follows.
            With fcolent
                .srno = 0
                .type = 1
                .bchq = 2
                .lrno = 3
                .bchqdt = 4
                .bank = 5
                .remTerms = 6
                .rate = 7
                .onamt = 8
                .amt = 9
                .DrCr = 10
                .bal = 11
                .billno = 12
                .typeid = 13
                .ALTransID = 14
                .ALExpression = 15
                .ALAmount = 16
                .ALOutPut = 17
                .ALBehavior = 18
                .ALKind = 19
                .ALAccID = 20
                .ALCalWithBillAmt = 21
                .billid = 22
                .trid = 23
                .vhno = 24
                .old_val = 25
                .save_flg = 26
                .primary_biils = 27
                .slipid = 28
                .temp_id = 29
                .bankid = 30
                .chqIssued = 31
                .chqSrno = 32
                .rgIssued = 33
                .esrno = 34
                .rgpid = 35
                .transpid = 36
                .excessUpd = 37
                .rgdispid = 38
                .gamt = 39
                .gst = 40

                ' recd_amt_div takes the last index, 41, which is why Cols.Count is set to 42.
                .recd_amt_div = 41

            End With

            With flx_entry
                ' ListBox selection mode and no sorting keep each row at the position where it was
                ' added.
                .SelectionMode = SelectionModeEnum.ListBox
                .AllowSorting = AllowSortingEnum.None
                ' One row that is also fixed leaves only the header row, so the grid starts with
                ' no data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 42
                .Cols.Fixed = 1
                .Cols(fcolent.srno).Width = 45
                .Cols(fcolent.type).Width = 110
                .Cols(fcolent.bchq).Width = 100
                .Cols(fcolent.lrno).Width = 80
                .Cols(fcolent.bchqdt).Width = 95
                .Cols(fcolent.bank).Width = 120
                .Cols(fcolent.remTerms).Width = 275
                .Cols(fcolent.rate).Width = 50
                .Cols(fcolent.onamt).Width = 90
                .Cols(fcolent.amt).Width = 90
                .Cols(fcolent.DrCr).Width = 50
                .Cols(fcolent.bal).Width = 80
                .Cols(fcolent.billno).Width = 85
                .Cols(fcolent.transpid).Width = 50
                .Cols(fcolent.recd_amt_div).Width = 50

                ' Row 0 holds the captions; hidden columns just get their field names. Only bchq,
                ' bchqdt, bank, amt, typeid and trid also get a column Name, which allows lookup
                ' by name as well as by index.
                .Item(0, fcolent.srno) = "SrNo"
                .Item(0, fcolent.type) = "Type"
                .Item(0, fcolent.bchq) = "Bill/Chq No"
                .Cols(fcolent.bchq).Name = "bchq"
                .Item(0, fcolent.bchqdt) = "Date"
                .Cols(fcolent.bchqdt).Name = "bchqdt"
                .Item(0, fcolent.bank) = "Bank/Transport"
                .Cols(fcolent.bank).Name = "bank"
                .Item(0, fcolent.remTerms) = "Remarks"
                .Item(0, fcolent.rate) = "Rate"
                .Item(0, fcolent.onamt) = "On Amount"
                .Item(0, fcolent.amt) = "Amount"
                .Cols(fcolent.amt).Name = "amt"
                .Item(0, fcolent.DrCr) = "Dr/Cr"
                .Item(0, fcolent.bal) = "Balance"
                .Item(0, fcolent.billno) = "Bill No"

                .Item(0, fcolent.typeid) = "typeid"
                .Cols(fcolent.typeid).Name = "typeid"
                .Item(0, fcolent.ALTransID) = "ALTransID"
                .Item(0, fcolent.ALExpression) = "ALExpression"
                .Item(0, fcolent.ALAmount) = "ALAmount"
                .Item(0, fcolent.ALOutPut) = "ALOutPut"
                .Item(0, fcolent.ALBehavior) = "ALBehavior"
                .Item(0, fcolent.ALKind) = "ALKind"
                .Item(0, fcolent.ALAccID) = "ALAccID"
                .Item(0, fcolent.ALCalWithBillAmt) = "ALCalWithBillAmt"
                .Item(0, fcolent.billid) = "billid"
                .Item(0, fcolent.trid) = "trid"
                .Cols(fcolent.trid).Name = "trid"
                .Item(0, fcolent.vhno) = "vhno"
                .Item(0, fcolent.old_val) = "rg_old_val"
                .Item(0, fcolent.save_flg) = "save_flg"
                .Item(0, fcolent.primary_biils) = "primary_biils"
                .Item(0, fcolent.slipid) = "slipid"
                .Item(0, fcolent.temp_id) = "temp_id"
                .Item(0, fcolent.bankid) = "bankid"
                .Item(0, fcolent.chqIssued) = "chqIssued"
                .Item(0, fcolent.chqSrno) = "chqSrno"
                .Item(0, fcolent.rgIssued) = "rgIssued"
                .Item(0, fcolent.esrno) = "esrno"
                .Item(0, fcolent.rgpid) = "rgpid"

                .Item(0, fcolent.lrno) = "LR No"
                .Item(0, fcolent.transpid) = "transpid"
                .Item(0, fcolent.excessUpd) = "excessUpd"
                .Item(0, fcolent.rgdispid) = "rgdispid"
                .Item(0, fcolent.gamt) = "gamt"
                .Item(0, fcolent.gst) = "gst"

                .Item(0, fcolent.recd_amt_div) = "recd_amt_div"

                .Cols(fcolent.remTerms).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(fcolent.bank).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                ' Rate, on-amount, amount and balance hold Doubles shown with two decimals.
                ' On-amount is edited through NUM_EDIT.
                .Cols(fcolent.rate).DataType = GetType(Double)
                .Cols(fcolent.rate).Format = "0.00"
                .Cols(fcolent.onamt).DataType = GetType(Double)
                .Cols(fcolent.onamt).Format = "0.00"
                .Cols(fcolent.onamt).Editor = NUM_EDIT
                .Cols(fcolent.amt).DataType = GetType(Double)
                .Cols(fcolent.amt).Format = "0.00"
                .Cols(fcolent.bal).DataType = GetType(Double)
                .Cols(fcolent.bal).Format = "0.00"
                ' Transaction id, voucher number and save flag hold Integers shown without
                ' decimals.
                .Cols(fcolent.trid).DataType = GetType(Integer)
                .Cols(fcolent.trid).Format = "0"
                .Cols(fcolent.vhno).DataType = GetType(Integer)
                .Cols(fcolent.vhno).Format = "0"
                .Cols(fcolent.old_val).DataType = GetType(Double)
                .Cols(fcolent.old_val).Format = "0.00"
                .Cols(fcolent.save_flg).DataType = GetType(Integer)
                .Cols(fcolent.save_flg).Format = "0"
                ' The header row is 36 high, against the default row height.
                .Rows(0).Height = 36

                .Cols(fcolent.bchq).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(fcolent.lrno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                ' Indices 12 to 41 are all hidden, leaving only columns 0 to 11 on screen. The
                ' hidden cells carry ids, flags and calculation values alongside each visible row.
                .Cols(fcolent.typeid).Visible = False
                .Cols(fcolent.ALTransID).Visible = False
                .Cols(fcolent.ALExpression).Visible = False
                .Cols(fcolent.ALAmount).Visible = False
                .Cols(fcolent.ALOutPut).Visible = False
                .Cols(fcolent.ALBehavior).Visible = False
                .Cols(fcolent.ALKind).Visible = False
                .Cols(fcolent.ALAccID).Visible = False
                .Cols(fcolent.ALCalWithBillAmt).Visible = False
                .Cols(fcolent.billid).Visible = False
                .Cols(fcolent.trid).Visible = False
                .Cols(fcolent.vhno).Visible = False
                .Cols(fcolent.old_val).Visible = False
                .Cols(fcolent.save_flg).Visible = False
                .Cols(fcolent.primary_biils).Visible = False
                .Cols(fcolent.slipid).Visible = False
                .Cols(fcolent.temp_id).Visible = False
                .Cols(fcolent.bankid).Visible = False
                .Cols(fcolent.chqIssued).Visible = False
                .Cols(fcolent.chqSrno).Visible = False
                .Cols(fcolent.rgIssued).Visible = False
                .Cols(fcolent.esrno).Visible = False
                .Cols(fcolent.rgpid).Visible = False
                .Cols(fcolent.billno).Visible = False
                .Cols(fcolent.transpid).Visible = False
                .Cols(fcolent.excessUpd).Visible = False
                .Cols(fcolent.rgdispid).Visible = False

                .Cols(fcolent.recd_amt_div).Visible = False
                ' The date column is edited through the TXT_DTGRD_DT editor.
                .Cols(fcolent.bchqdt).Editor = TXT_DTGRD_DT
                .Cols(fcolent.gamt).Visible = False
                .Cols(fcolent.gst).Visible = False

            End With

            ' The totals strip is disabled, so the user cannot select or edit it.
            flxe_tot.Enabled = False

            With flxe_tot
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' The column count, width, visibility, type, format and style are taken from
                ' flx_entry, so this loop must run after that grid is fully set. Fixed column 0 is
                ' included, because the loop starts at 0.
                .Cols.Count = flx_entry.Cols.Count
                .Cols.Fixed = 1
                For i As Integer = 0 To flx_entry.Cols.Count - 1
                    .Cols(i).Width = flx_entry.Cols(i).Width
                    .Cols(i).Visible = flx_entry.Cols(i).Visible
                    .Cols(i).DataType = flx_entry.Cols(i).DataType
                    .Cols(i).Format = flx_entry.Cols(i).Format
                    .Cols(i).Style = flx_entry.Cols(i).Style
                Next
            End With

#End Region

#Region "FLEXBILLS"

            ' Bills-grid positions run from 0 to 15, matching Cols.Count 16; buton is the last
            ' column.
            With fcolbills
                .srno = 0
                .bno = 1
                .pcs = 2
                .qty = 3
                .gamt = 4
                .disc = 5
                .rd = 6
                .brok = 7
                .gst = 8
                .gst_perc = 9
                .amt = 10
                .days = 11
                .remarks = 12
                .ddr = 13
                .billid = 14
                .buton = 15
            End With

            With flx_bills
                .AllowEditing = True
                ' ShowButtons Always, together with the "..." ComboList set on buton below, makes
                ' C1FlexGrid draw an ellipsis button in that column on every row.
                .ShowButtons = ShowButtonsEnum.Always
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                .Cols(fcolbills.srno).Width = 45
                .Cols(fcolbills.bno).Width = 80
                .Cols(fcolbills.amt).Width = 80
                .Cols(fcolbills.days).Width = 60
                .Cols(fcolbills.pcs).Width = 70
                .Cols(fcolbills.qty).Width = 70
                .Cols(fcolbills.gamt).Width = 80
                .Cols(fcolbills.disc).Width = 70
                .Cols(fcolbills.rd).Width = 70
                .Cols(fcolbills.brok).Width = 70
                .Cols(fcolbills.gst).Width = 80
                .Cols(fcolbills.gst_perc).Width = 60
                ' Bill terms get by far the widest column, 436, followed by status at 200.
                .Cols(fcolbills.remarks).Width = 436
                .Cols(fcolbills.ddr).Width = 200
                .Cols(fcolbills.buton).Width = 22

                .Item(0, fcolbills.srno) = "SRNO"
                .Item(0, fcolbills.bno) = "BILL NO"
                .Item(0, fcolbills.amt) = "AMOUNT"
                .Item(0, fcolbills.days) = "DAYS"
                .Item(0, fcolbills.pcs) = "PCS"
                .Item(0, fcolbills.qty) = "QTY"
                .Item(0, fcolbills.gamt) = "ACC.VALUE"
                .Item(0, fcolbills.disc) = "DISC"
                .Item(0, fcolbills.rd) = "RD"
                .Item(0, fcolbills.brok) = "BROK."
                .Item(0, fcolbills.gst) = "GST AMT"
                .Item(0, fcolbills.gst_perc) = "GST%"
                .Item(0, fcolbills.remarks) = "BILL TERMS"
                .Item(0, fcolbills.ddr) = "STATUS"
                .Item(0, fcolbills.billid) = "BILLID"
                .Item(0, fcolbills.buton) = ""

                .Cols(fcolbills.amt).DataType = GetType(Double)
                .Cols(fcolbills.amt).Format = "0.00"
                ' Pieces hold Int32 values with no decimals; quantity holds Doubles with three
                ' decimals; the money columns use two.
                .Cols(fcolbills.pcs).DataType = GetType(Int32)
                .Cols(fcolbills.pcs).Format = "0"
                .Cols(fcolbills.qty).DataType = GetType(Double)
                .Cols(fcolbills.qty).Format = "0.000"
                .Cols(fcolbills.gamt).DataType = GetType(Double)
                .Cols(fcolbills.gamt).Format = "0.00"
                .Cols(fcolbills.disc).DataType = GetType(Double)
                .Cols(fcolbills.disc).Format = "0.00"
                .Cols(fcolbills.rd).DataType = GetType(Double)
                .Cols(fcolbills.rd).Format = "0.00"
                .Cols(fcolbills.brok).DataType = GetType(Double)
                .Cols(fcolbills.brok).Format = "0.00"
                .Cols(fcolbills.gst).DataType = GetType(Double)
                .Cols(fcolbills.gst).Format = "0.00"
                .Cols(fcolbills.gst_perc).DataType = GetType(Double)
                .Cols(fcolbills.gst_perc).Format = "0.00"
                ' A ComboList of "..." gives an ellipsis button rather than a drop-down list in
                ' C1FlexGrid.
                .Cols(fcolbills.buton).StyleNew.ComboList = "..."
                ' Only billid is hidden in the bills grid; every other column, including buton,
                ' stays visible.
                .Cols(fcolbills.billid).Visible = False
                .Cols(fcolbills.bno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                ' Bill terms and status are drawn in bold red, using a Font built from the form's
                ' own font family and size. The GST percentage is red but not bold.
                .Cols(fcolbills.remarks).StyleNew.ForeColor = Color.Red
                .Cols(fcolbills.remarks).StyleNew.Font = New Font(Font.FontFamily, Font.Size, FontStyle.Bold)
                .Cols(fcolbills.ddr).StyleNew.ForeColor = Color.Red
                .Cols(fcolbills.ddr).StyleNew.Font = New Font(Font.FontFamily, Font.Size, FontStyle.Bold)
                .Cols(fcolbills.gst_perc).StyleNew.ForeColor = Color.Red

            End With

            ' The bills totals strip is disabled and mirrors the bills grid's count, width,
            ' visibility, type and format. Unlike flxe_tot, it does not copy Style, so the red and
            ' bold styling and left alignment are not carried over.
            flx_binf_tot.Enabled = False

            With flx_binf_tot
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flx_bills.Cols.Count
                .Cols.Fixed = 1
                For i As Integer = 0 To flx_bills.Cols.Count - 1
                    .Cols(i).Width = flx_bills.Cols(i).Width
                    .Cols(i).Visible = flx_bills.Cols(i).Visible
                    .Cols(i).DataType = flx_bills.Cols(i).DataType
                    .Cols(i).Format = flx_bills.Cols(i).Format
                Next
            End With

#End Region

            ' SetGrdCols runs only after both grid pairs have their columns, types and captions in
            ' place.
            SetGrdCols()

            ' Shared grid appearance is applied to the form last, after every grid on it has been
            ' configured.
            _SERVICES.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

            InitializeCtrls = True
        Catch ex As Exception
            ' The message names the function in brackets before the exception text, and uses the
            ' application title as caption. The function then returns the False set at the start.
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

#End Region

End Class
