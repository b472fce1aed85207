' Prepares the receipt-detail form for use. It limits the voucher and clearing date pickers to the
' company's period, caps the voucher number, and lays out four grids. Column positions are first
' stored in the _fcBills, _fcPay and _fcOPay index holders. Every caption, width, style and
' visibility setting then uses those indices, so any code that reads these grids must use the same
' holders. FLX_BIL_TOTAL copies its column layout from FLX_BILLS and _FLX_HIDDEN copies from
' FLX_PAY, so changing a source grid's columns also changes its copy. Initialize returns True only
' when every step, including LoadBanks, finishes; otherwise it shows an error and returns False.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function Initialize() As Boolean
        ' The result defaults to False, and only the Return True at the end of the Try block
        ' changes it.
        Initialize = False
        Dim mPStart, mPEnd As DateTime
        ' Both period bounds are read before the Try block, so an exception from these calls is
        ' not caught by the message box below and goes straight to the caller.
        mPStart = _Validator.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
        mPEnd = _Validator.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")
        Try

            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
            _SLIPNO = 0
            ' The filter is built by concatenation, so with _MENUTYPE 3 and _COMPANYID 5 it reads
            ' "(mnuType=3) and (CompanyID=5)". GetMaxNo's result for that company and menu becomes
            ' the highest voucher number the editor accepts.
            TXT_VOUCHER.Properties.MaxValue = _Services.GetMaxNo("recdtrn", "VoucherNo", "(mnuType=" & _MENUTYPE & ") and (CompanyID=" & _COMPANYID & ")", _CONN)
            ' The voucher and clearing pickers share the same period bounds, so neither can select
            ' a date outside the company period.
            TXT_VH_DATE.Calendar.MinDate = mPStart
            TXT_VH_DATE.Calendar.MaxDate = mPEnd
            TXT_CLG_DATE.Calendar.MinDate = mPStart
            TXT_CLG_DATE.Calendar.MaxDate = mPEnd
            ' The three date editors start on today's date, assigned as day/month/year text rather
            ' than as a DateTime.
            TXT_VH_DATE.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_CLG_DATE.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_CHQ_DT.Value = Now.Date.ToString("dd/MM/yyyy")


            ' Indices 0 through 16 are all distinct and fill the range, which matches the 17
            ' columns set on FLX_BILLS; adding a column means updating both places.
            With _fcBills
                .types = 0
                .typeid = 1
                .bill = 2
                .Remark = 3
                .billid = 4
                .days = 5
                .Pieces = 6 : .qty = 7 : .amt = 8 : .paidamt = 9
                .Tds = 10 : .totlal = 11 : .currentpay = 12
                .bilbal = 13 : .chqbal = 14
                .paid = 15
                .billdt = 16
            End With

            ' BeginUpdate and EndUpdate wrap the many column changes so the grid redraws once
            ' instead of after each change.
            With FLX_BILLS
                .AllowSorting = AllowSortingEnum.None
                .BeginUpdate()
                ' One row marked as fixed leaves only the header row, so the grid starts with no
                ' bill lines.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 17
                ' With no fixed columns, TYPE at index 0 is an ordinary data column rather than a
                ' row header.
                .Cols.Fixed = 0
                .Cols(_fcBills.types).Caption = "TYPE"
                .Cols(_fcBills.typeid).Caption = "typeid"
                .Cols(_fcBills.bill).Caption = "BILL/CHQ"
                .Cols(_fcBills.billid).Caption = "billid"
                .Cols(_fcBills.days).Caption = "DAYS"
                .Cols(_fcBills.Pieces).Caption = "PCS"
                .Cols(_fcBills.qty).Caption = "QTY"
                .Cols(_fcBills.amt).Caption = "AMOUNT"
                .Cols(_fcBills.paidamt).Caption = "RECEIVED"
                .Cols(_fcBills.Tds).Caption = "TDS"
                .Cols(_fcBills.totlal).Caption = "ADD/LESS"
                .Cols(_fcBills.Remark).Caption = "REMARK"
                .Cols(_fcBills.currentpay).Caption = "PAYMENT"
                .Cols(_fcBills.chqbal).Caption = "CHQ.BAL"
                .Cols(_fcBills.bilbal).Caption = "BALANCE"
                .Cols(_fcBills.paid).Caption = "PAID"
                .Cols(_fcBills.billdt).Caption = "BDATE"

                ' typeid, billid, bilbal and billdt get no explicit width and keep the grid
                ' default.
                .Cols(_fcBills.types).Width = 60
                .Cols(_fcBills.bill).Width = 80
                .Cols(_fcBills.days).Width = 70 : .Cols(_fcBills.Pieces).Width = 80
                .Cols(_fcBills.qty).Width = 90 : .Cols(_fcBills.amt).Width = 90
                .Cols(_fcBills.paidamt).Width = 90 : .Cols(_fcBills.Tds).Width = 90
                .Cols(_fcBills.totlal).Width = 90 : .Cols(_fcBills.Remark).Width = 100
                .Cols(_fcBills.currentpay).Width = 90 : .Cols(_fcBills.chqbal).Width = 90
                .Cols(_fcBills.paid).Width = 45

                ' The TYPE cells become a drop-down limited to these three entries.
                .Cols(_fcBills.types).StyleNew.ComboList = "BILL|RG|PART"

                ' A grey background with black text sets these columns apart from TYPE, BILL/CHQ,
                ' REMARK, PAYMENT and BALANCE, which keep the default style.
                .Cols(_fcBills.days).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.Pieces).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.qty).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.amt).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.paidamt).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.Tds).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.totlal).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.chqbal).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcBills.paid).StyleNew.BackColor = Color.WhiteSmoke

                .Cols(_fcBills.days).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.Pieces).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.qty).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.amt).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.paidamt).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.Tds).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.totlal).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.chqbal).StyleNew.ForeColor = Color.Black
                .Cols(_fcBills.paid).StyleNew.ForeColor = Color.Black

                .Cols(_fcBills.Remark).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                ' Hidden columns still hold their cell values, so ids, dates and amounts can be
                ' stored per row and read by code without being shown.
                .Cols(_fcBills.typeid).Visible = False
                .Cols(_fcBills.billid).Visible = False
                .Cols(_fcBills.amt).Visible = False
                .Cols(_fcBills.days).Visible = False
                .Cols(_fcBills.Pieces).Visible = False
                .Cols(_fcBills.qty).Visible = False
                .Cols(_fcBills.paidamt).Visible = False
                .Cols(_fcBills.Tds).Visible = False
                .Cols(_fcBills.totlal).Visible = False
                .Cols(_fcBills.billdt).Visible = False
                .Cols(_fcBills.chqbal).Visible = False

                ' A Double data type with format "0.00" shows two decimals, so 1234.5 displays as
                ' 1234.50.
                .Cols(_fcBills.currentpay).DataType = GetType(System.Double) : .Cols(_fcBills.currentpay).Format = "0.00"
                .Cols(_fcBills.chqbal).DataType = GetType(System.Double) : .Cols(_fcBills.chqbal).Format = "0.00"
                .Cols(_fcBills.bilbal).DataType = GetType(System.Double) : .Cols(_fcBills.bilbal).Format = "0.00"

                .EndUpdate()
            End With


            ' The totals grid is disabled, so the user cannot change it.
            With FLX_BIL_TOTAL
                .Enabled = False
                .Rows.Count = 1 : .Rows.Fixed = 1
                ' The column count comes from FLX_BILLS (17) and the loop copies visibility, type,
                ' format and width by index, so each total sits under its bill column. Captions
                ' are not copied.
                .Cols.Count = FLX_BILLS.Cols.Count : .Cols.Fixed = FLX_BILLS.Cols.Fixed
                For R As Integer = 0 To .Cols.Count - 1
                    .Cols(R).Visible = FLX_BILLS.Cols(R).Visible
                    .Cols(R).DataType = FLX_BILLS.Cols(R).DataType
                    .Cols(R).Format = FLX_BILLS.Cols(R).Format
                    .Cols(R).Width = FLX_BILLS.Cols(R).Width
                Next
            End With


            ' Indices 0 through 15 are distinct and contiguous, matching the 16 columns given to
            ' FLX_PAY below.
            With _fcPay
                .types = 0 : .typeid = 1
                .JournalVoucher = 2 : .rate = 3 : .onamt = 4 : .Amount = 5
                .Remark = 6 : .Balance = 7
                .billid = 8
                .alid = 9 : .alacid = 10 : .alacpost = 11
                .alformula = 12 : .alcalwithbill = 13
                .albehavior = 14 : .alout_kind = 15
            End With
            With FLX_PAY
                .AllowSorting = AllowSortingEnum.None
                .BeginUpdate()
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 16 : .Cols.Fixed = 0
                .Cols(_fcPay.types).Caption = "PARTICULARS"
                .Cols(_fcPay.JournalVoucher).Caption = "J.V"
                .Cols(_fcPay.Remark).Caption = "REMARKS"
                .Cols(_fcPay.rate).Caption = "RATE"
                .Cols(_fcPay.onamt).Caption = "ON AMOUNT"
                .Cols(_fcPay.Amount).Caption = "AMOUNT"
                .Cols(_fcPay.Balance).Caption = "BALANCE"
                .Cols(_fcPay.typeid).Caption = "typeid"
                .Cols(_fcPay.billid).Caption = "billid"
                .Cols(_fcPay.alid).Caption = "alid"
                .Cols(_fcPay.alacid).Caption = "alacid"
                .Cols(_fcPay.alacpost).Caption = "alacpost"
                .Cols(_fcPay.alformula).Caption = "alformula"
                .Cols(_fcPay.alcalwithbill).Caption = "alcalwithbill"
                .Cols(_fcPay.albehavior).Caption = "albehavior"
                .Cols(_fcPay.alout_kind).Caption = "alout_kind"

                ' Only PARTICULARS, J.V, RATE, ON AMOUNT, AMOUNT, REMARKS and BALANCE stay
                ' visible; the remaining columns hold per-row data for code.
                .Cols(_fcPay.typeid).Visible = False
                .Cols(_fcPay.billid).Visible = False
                .Cols(_fcPay.alid).Visible = False
                .Cols(_fcPay.alacid).Visible = False
                .Cols(_fcPay.alacpost).Visible = False
                .Cols(_fcPay.alformula).Visible = False
                .Cols(_fcPay.alcalwithbill).Visible = False
                .Cols(_fcPay.albehavior).Visible = False
                .Cols(_fcPay.alout_kind).Visible = False

                .Cols(_fcPay.types).Width = 150
                .Cols(_fcPay.JournalVoucher).Width = 50
                .Cols(_fcPay.Remark).Width = 100
                .Cols(_fcPay.rate).Width = 80
                .Cols(_fcPay.onamt).Width = 100
                .Cols(_fcPay.Amount).Width = 90
                .Cols(_fcPay.Balance).Width = 100

                ' The four numeric payment columns are typed as Double with two-decimal display,
                ' like the bill amounts.
                .Cols(_fcPay.rate).DataType = GetType(System.Double) : .Cols(_fcPay.rate).Format = "0.00"
                .Cols(_fcPay.onamt).DataType = GetType(System.Double) : .Cols(_fcPay.onamt).Format = "0.00"
                .Cols(_fcPay.Amount).DataType = GetType(System.Double) : .Cols(_fcPay.Amount).Format = "0.00"
                .Cols(_fcPay.Balance).DataType = GetType(System.Double) : .Cols(_fcPay.Balance).Format = "0.00"

                ' J.V cells are limited to a NO/YES drop-down.
                .Cols(_fcPay.JournalVoucher).StyleNew.ComboList = "NO|YES"
                ' BALANCE gets the same grey background and black text as the styled bill columns.
                .Cols(_fcPay.Balance).StyleNew.BackColor = Color.WhiteSmoke
                .Cols(_fcPay.Balance).StyleNew.ForeColor = Color.Black

                .Cols(_fcPay.Remark).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .EndUpdate()
            End With

            ' _FLX_HIDDEN copies the payment grid's captions, data types and formats column by
            ' column, but not its visibility or widths. ListBox selection mode lets it select more
            ' than one row.
            With _FLX_HIDDEN
                .SelectionMode = SelectionModeEnum.ListBox
                .Rows.Count = 1 : .Rows.Fixed = 1
                ' The column count is taken from FLX_PAY after its setup, so this copy must stay
                ' after the FLX_PAY block.
                .Cols.Count = FLX_PAY.Cols.Count : .Cols.Fixed = FLX_PAY.Cols.Fixed
                For C As Integer = 0 To .Cols.Count - 1
                    .Cols(C).Caption = FLX_PAY.Cols(C).Caption
                    .Cols(C).DataType = FLX_PAY.Cols(C).DataType
                    .Cols(C).Format = FLX_PAY.Cols(C).Format
                Next
            End With
            ' FLX_OPAY has four columns, indexed 0 through 3, matching the Cols.Count of 4 set
            ' below.
            With _fcOPay
                .pdate = 0 : .PaymentChequeNo = 1 : .ChequeDate = 2 : .Amount = 3
            End With
            With FLX_OPAY
                ' Editing is turned off, so cells in this grid can only be filled by code.
                .AllowEditing = False : .BeginUpdate()
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 0
                .Cols(_fcOPay.pdate).Caption = "DATE" : .Cols(_fcOPay.PaymentChequeNo).Caption = "CHEQUE"
                .Cols(_fcOPay.ChequeDate).Caption = "CQ. DATE" : .Cols(_fcOPay.Amount).Caption = "AMOUNT"
                .Cols(_fcOPay.pdate).Width = 80 : .Cols(_fcOPay.PaymentChequeNo).Width = 80
                .Cols(_fcOPay.ChequeDate).Width = 80 : .Cols(_fcOPay.Amount).Width = 90

                ' The cheque number is left-aligned while the other three columns keep the grid's
                ' default alignment.
                .Cols(_fcOPay.PaymentChequeNo).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .EndUpdate()
            End With
            ' LoadBanks runs last, inside the Try block, so if it throws, Initialize still returns
            ' False.
            LoadBanks()
            Return True
        Catch ex As Exception
            ' A failure at any step from the grid setup onward stops the remaining setup and shows
            ' the exception text under an "[Initialize]" heading.
            Initialize = False
            XtraMessageBox.Show("[Initialize]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
