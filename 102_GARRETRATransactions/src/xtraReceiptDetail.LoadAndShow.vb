' Loads and displays a receipt voucher form. The constructor opens a MySQL connection held in
' _CONN. xShow attaches the form to its MDI parent and runs the setup steps, then optionally calls
' LoadVoucher for a given number. LoadVoucher reads one voucher with all its detail lines in a
' single joined query. It fills the header controls from the first row and sends each detail row
' to the visible FLX_BILLS grid, the hidden _FLX_HIDDEN grid, or both. xShow calls LoadVoucher
' only after Initialize and AutoGenerations both return True, and CloseMe is the shared exit path
' whenever setup fails.
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports C1.Win.C1Input
Imports DevExpress.Utils.Paint
Imports GARRETRA.Validators
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Clears the form, turns the typed voucher number into its record ID, then fills the header
    ''' and both grids. A zero ID clears the cheque number and returns False before any query runs.
    ''' Non-numeric voucher text makes CInt throw, which is caught and reported in a message box.
    ''' </summary>
    Private Function LoadVoucher() As Boolean

        Dim strQry As String = ""
        Dim dtbl As New DataTable
        Dim nRow As Integer = 0
        Dim nRowBills As Integer = 0
        Dim nRowPay As Integer = 0
        Dim dblCurrentPayment As Double = 0.0
        Dim nBillID As Integer = 0
        Dim lvhid As Integer = 0

        Try
            SetClearCtrls()

            lvhid = GetVoucherID(CInt(TXT_VOUCHER.Text))
            If lvhid = 0 Then
                TXT_CHQNO.Text = ""
                Return False
            End If
            ' Repainting of both grids is suspended while rows are added; the Finally block calls
            ' EndUpdate on each even when a row fails to load.
            FLX_BILLS.BeginUpdate()
            _FLX_HIDDEN.BeginUpdate()

            ' Returns one row per recdtrn_trans line, ordered by srno. The left joins still return
            ' the voucher row when a bill, account or add/less link is missing. clg_dt falls back
            ' to transdate when the clearing date's year is 0, and tds is 0 when the bill has no
            ' 'tds' add/less row. Example for bilbal with dramount 1000, rg_amt 50, recpayamount
            ' 600 and cramount 200: tot_rec_amt = 600-200 = 400, so bilbal = 1000-50-400 = 550.
            strQry = "select recdtrn.trnasid as id,recdtrn.voucherno as vhno,recdtrn.chq_dt,recdtrn.chqret_vhid,cast((case when year(recdtrn.clg_dt)=0 then recdtrn.transdate else recdtrn.clg_dt end) as date) as clg_dt,recdtrn.chq_no as chqno,recdtrn.auto_post as autopost,recdtrn.mnutype as menutype,recdtrn.bank as bank,recdtrn.acalias as alias,recdtrn.amount as amount,recdtrn.bno as bilno,recdtrn.remarks as remark,recdtrn.slipno as slipno,recdtrn.transdate as recdt,recdtrn.userid as userid,billmaster.bill as bno,billmaster.upd as upd,ifnull(concat(book.acname,' [',book.accode,']'),space(1)) as book, ifnull(book.trnasid,0) as book_id,ifnull(concat(party.acname,' [',party.accode,']'),space(1)) as party, ifnull(party.trnasid,0) as party_id,ifnull(bill_add_less_trans.amount, 0) as tds, recdtrn_trans.dramount as bamt, billmaster.netamount as bamt_1,billmaster.rg_amt,(billmaster.recpayamount-recdtrn_trans.cramount) as tot_rec_amt, recdtrn_trans.cramount as rec_amt,(recdtrn_trans.dramount-rg_amt-(billmaster.recpayamount - recdtrn_trans.cramount)) as bilbal, recdtrn.chq_ret,recdtrn_trans.*,ifnull(addless_master.actrnasid,0) as al_ac_id,menumaster.menutype as menutype,menumaster.templateid as eptid from recdtrn left join recdtrn_trans on (recdtrn.trnasid = recdtrn_trans.slipid) left join billmaster on (recdtrn_trans.billid = billmaster.trnasid) left join accountmaster book on (recdtrn.mnuactransid = book.trnasid) left join accountmaster party on (recdtrn.actransid = party.trnasid) left join menumaster on (billmaster.menutype = menumaster.menutype) left join addless_master on (recdtrn_trans.altransid = addless_master.trnasid) left join bill_add_less_trans on (billmaster.trnasid = bill_add_less_trans.billtransid and bill_add_less_trans.behavior='tds') where (recdtrn.trnasid =" & lvhid & ") order by recdtrn_trans.srno;"
            dtbl = _Services.ExecuteQuery(strQry, _CONN).Tables(0)
            If dtbl.Rows.Count > 0 Then
                ' The row at index 1 is removed before the loop appends the voucher's rows.
                FLX_BILLS.Rows.Remove(1)
                For Each drow As DataRow In dtbl.Rows
                    ' The header controls are filled only from the first row, because every row
                    ' repeats the same recdtrn columns.
                    If nRow = 0 Then
                        TXT_VOUCHER.Text = Val(drow("vhno")).ToString
                        TXT_VOUCHER.Tag = Val(drow("id"))
                        TXT_VH_DATE.Value = DateTime.Parse(drow("recdt")).ToString("dd/MM/yyyy")
                        TXT_SLIPNO.Text = CStr(drow("slipno"))

                        TXT_BOOK.Text = CStr(drow("book"))
                        TXT_BOOK.Tag = Val(drow("book_id"))
                        TXT_BILLNO.Text = CStr(drow("bilno"))

                        TXT_PARTY.Text = CStr(drow("party"))
                        TXT_PARTY.Tag = Val(drow("party_id"))

                        CMB_ALIAS.Text = CStr(drow("alias"))
                        TXT_CHQNO.Text = CStr(drow("chqno"))
                        CMB_BANK.Text = CStr(drow("bank"))
                        TXT_CHQ_AMT.Text = Val(drow("amount")).ToString("0.00")

                        TXT_REMARKS.Text = CStr(drow("remark"))
                        TXT_CHQ_BALANCE.Tag = Val(drow("autopost"))
                        TXT_CLG_DATE.Value = DateTime.Parse(drow("clg_dt"))
                        TXT_CHQ_DT.Value = DateTime.Parse(drow("chq_dt"))

                        ' nBillID comes from the first row only. When it is 0, no row of this
                        ' voucher reaches either grid, and the payment reload after the loop is
                        ' skipped.
                        nBillID = CInt(Val(drow("billid")))
                        ' These form-level fields record whether the cheque was returned and the
                        ' ID of the related return voucher, for use by other members of the form.
                        _CHQ_RETURNED = (Val(drow("CHQ_RET")) = 1)
                        _CHQ_RET_CHID = CInt(Val(drow("CHQRET_VHID")))
                    End If

                    If nBillID <> 0 Then
                        dblCurrentPayment = GetCurrentPayment(CInt(Val(TXT_VOUCHER.Tag)), CInt(Val(drow("BillID"))))
                        ' The type is upper-cased, so stored casing does not matter. Rows with any
                        ' other type are left out of the visible grid but can still reach the
                        ' hidden grid below.
                        Select Case drow("TypeItem").ToString.ToUpper
                            Case "BILL"
                                With FLX_BILLS
                                    nRowBills = .Rows.Add().Index
                                    ' The bill amount falls back to billmaster's net amount when
                                    ' the detail line carries no debit.
                                    If Val(drow("BAMT")) <> 0 Then
                                        .Item(nRowBills, _fcBills.amt) = Val(drow("BAMT")).ToString("0.00")
                                    Else
                                        .Item(nRowBills, _fcBills.amt) = Val(drow("BAMT_1")).ToString("0.00")
                                    End If

                                    .Item(nRowBills, _fcBills.paidamt) = Val(drow("REC_AMT")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.currentpay) = Val(drow("CrAmount")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.Tds) = Val(drow("TDS")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.bilbal) = Val(drow("bilbal")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.chqbal) = Val(drow("comision")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.bill) = drow("BillOrCheqNo")
                                    .Item(nRowBills, _fcBills.billdt) = DateTime.Parse(drow("BillOrChqDate")).ToString("dd/MM/yyyy")
                                    .Item(nRowBills, _fcBills.billid) = Val(drow("BillID"))
                                    .Item(nRowBills, _fcBills.Remark) = drow("bremark").ToString.Trim.ToUpper
                                    .Item(nRowBills, _fcBills.days) = Val(drow("TotalDays"))
                                    ' An ALBehavior of 1 ticks the paid check box; any other
                                    ' value, including a missing one read as 0 by Val, leaves it
                                    ' unticked.
                                    If Val(drow("ALBehavior")) = 1 Then 'AL
                                        .SetCellCheck(nRowBills, _fcBills.paid, CheckEnum.Checked)
                                    Else
                                        .SetCellCheck(nRowBills, _fcBills.paid, CheckEnum.Unchecked)
                                    End If
                                    .Item(nRowBills, _fcBills.Pieces) = Val(drow("TotalPcs"))
                                    .Item(nRowBills, _fcBills.qty) = Val(drow("TotalQty")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.totlal) = Val(drow("IntDisAmount")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.types) = drow("TypeItem")
                                    .Item(nRowBills, _fcBills.typeid) = Val(drow("TypeID"))
                                End With
                            ' For PART and RG rows, the line's credit goes into the amount, paid
                            ' and current-pay columns, and the TDS and balance columns are zero,
                            ' so these rows add nothing to the bill balances.
                            Case "PART", "RG"
                                With FLX_BILLS
                                    nRowBills = .Rows.Add().Index
                                    .Item(nRowBills, _fcBills.amt) = Val(drow("CrAmount")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.paidamt) = Val(drow("CrAmount")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.currentpay) = Val(drow("CrAmount")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.Tds) = 0
                                    .Item(nRowBills, _fcBills.bilbal) = 0
                                    .Item(nRowBills, _fcBills.chqbal) = 0
                                    .Item(nRowBills, _fcBills.bill) = drow("BillOrCheqNo")
                                    .Item(nRowBills, _fcBills.billdt) = DateTime.Parse(drow("BillOrChqDate")).ToString("dd/MM/yyyy")
                                    .Item(nRowBills, _fcBills.billid) = Val(drow("BillID"))
                                    .Item(nRowBills, _fcBills.Remark) = drow("bremark").ToString.Trim.ToUpper
                                    .Item(nRowBills, _fcBills.days) = Val(drow("TotalDays"))
                                    If Val(drow("ALBehavior")) = 1 Then 'AL
                                        .SetCellCheck(nRowBills, _fcBills.paid, CheckEnum.Checked)
                                    Else
                                        .SetCellCheck(nRowBills, _fcBills.paid, CheckEnum.Unchecked)
                                    End If
                                    .Item(nRowBills, _fcBills.Pieces) = Val(drow("TotalPcs"))
                                    .Item(nRowBills, _fcBills.qty) = Val(drow("TotalQty")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.totlal) = Val(drow("IntDisAmount")).ToString("0.00")
                                    .Item(nRowBills, _fcBills.types) = drow("TypeItem")
                                    .Item(nRowBills, _fcBills.typeid) = Val(drow("TypeID"))
                                End With
                        End Select
                        With _FLX_HIDDEN
                            ' Only rows with TypeID -1 or above 0 are kept in the hidden pay grid;
                            ' TypeID 0 rows are skipped there. The stored amount is the absolute
                            ' Dr−Cr, so Dr 0 and Cr 250 gives 250.
                            If (Val(drow("TypeID")) = -1) Or (Val(drow("TypeID")) > 0) Then
                                nRowPay = .Rows.Add().Index
                                .Item(nRowPay, _fcPay.alacid) = drow("ALTransID")
                                .Item(nRowPay, _fcPay.alacpost) = "1"
                                .Item(nRowPay, _fcPay.albehavior) = drow("ALBehavior")
                                .Item(nRowPay, _fcPay.alcalwithbill) = "1"
                                .Item(nRowPay, _fcPay.alformula) = drow("ALExpression")
                                .Item(nRowPay, _fcPay.alid) = Val(drow("ALTransID"))
                                .Item(nRowPay, _fcPay.alout_kind) = drow("ALKind")
                                .Item(nRowPay, _fcPay.Amount) = Math.Abs(Val(drow("DrAmount")) - Val(drow("CrAmount")))
                                .Item(nRowPay, _fcPay.Balance) = Val(drow("Balance"))
                                .Item(nRowPay, _fcPay.billid) = Val(drow("BillID"))
                                .Item(nRowPay, _fcPay.onamt) = Val(drow("ALAmount"))
                                .Item(nRowPay, _fcPay.rate) = Val(drow("SDorRateAmt"))
                                .Item(nRowPay, _fcPay.Remark) = drow("bremark")
                                .Item(nRowPay, _fcPay.typeid) = Val(drow("TypeID"))
                                .Item(nRowPay, _fcPay.types) = drow("TypeItem")
                                ' The JournalVoucher flag is blank for TypeID -1 rows; for other
                                ' rows it is YES only when the comision column equals 1.
                                If Val(drow("TypeID")) = -1 Then
                                    .Item(nRowPay, _fcPay.JournalVoucher) = ""
                                Else
                                    If Val(drow("comision")) = 1 Then
                                        .Item(nRowPay, _fcPay.JournalVoucher) = "YES"
                                    Else
                                        .Item(nRowPay, _fcPay.JournalVoucher) = "NO"
                                    End If
                                End If
                                ' Remark is assigned a second time, from the remarks column,
                                ' replacing the bremark value written a few lines above.
                                .Item(nRowPay, _fcPay.Remark) = drow("remarks")
                            End If
                        End With
                    End If
                    nRow = nRow + 1
                Next
                ' Once every row is in place, the hidden grid is read back and the payment data is
                ' loaded for the first row's bill ID.
                If nBillID <> 0 Then
                    LoadFromPaymentGrd(1)
                    LoadPaymentData(nBillID)
                End If
                ' The account balance and totals are recomputed whenever the query returned rows,
                ' even if no bill lines were loaded.
                GetAccountBalance(CInt(Val(TXT_BOOK.Tag)))
                CalculateTotals()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadVoucher]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX_BILLS.EndUpdate()
            _FLX_HIDDEN.EndUpdate()
            ' The New DataTable created at the start was replaced by the query result, so this
            ' disposes the result table.
            dtbl.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the absolute Dr−Cr of the TypeID -1 line for one bill on one voucher. Only the first
    ''' matching row is used; it returns 0 when no row matches or when the query fails.
    ''' </summary>
    Private Function GetCurrentPayment(ByVal lvhid As Integer, ByVal ibillid As Integer) As Double
        Dim strQry As String = ""
        GetCurrentPayment = 0.0
        Dim dtbl As New DataTable
        Try
            strQry = "select abs(DrAmount-CrAmount) as amt from recdtrn_trans where (BillID=" & ibillid & ") and (SlipID=" & lvhid & ") and (TypeID=-1);"
            dtbl = _Services.ExecuteQuery(strQry, _CONN).Tables(0)
            If dtbl.Rows.Count > 0 Then
                GetCurrentPayment = Val(dtbl.Rows(0).Item("amt"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetCurrentPayment]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtbl.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Stores the accounting year and user, creates the helper objects and opens the shared
    ''' connection. If the open fails, CloseMe disposes the form, which is why xShow checks
    ''' IsDisposed first.
    ''' </summary>
    Public Sub New(databaseName As String, acyear As String, pUserid As Integer)
        Me.InitializeComponent()
        _ACYEAR = acyear
        _USERID = pUserid
        _Services = New RaldaDor.Services.Fetch(databaseName)
        _ComnFnc = New GARRETRA.Common.comfunc()
        _Validator = New GARRETRA.Validators.verify()
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString())
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Couldn't connect to database]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the MDI parent and form state, then runs Initialize, AutoGenerations, LoadAddLessItems
    ''' and SetMenuItems in that order. If either of the first two returns False, the form is
    ''' disposed without ever being shown.
    ''' </summary>
    Public Sub xShow(ByVal frmParant As Form, ByVal CompanyID As Integer, ByVal menuType As Integer, Optional ByVal VoucherNo As Integer = 0)
        If Me.IsDisposed Then Exit Sub
        Me.MdiParent = frmParant
        Me.Text = "Receipt"
        _COMPANYID = CompanyID
        ' The cheque-amount-given flag starts as True for every showing of the form.
        _CHQAMT_GIVEN = True
        _MENUTYPE = menuType
        ' The balance-payment check box starts from the user's saved setting.
        CHK_BAL_PAYMT.Checked = My.Settings.CON_BBAL_PAY
        ' The hidden grid and its layout item are never shown; the grid only stores the pay rows
        ' that LoadVoucher fills.
        LOUT_FLX_HIDDEN.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        _FLX_HIDDEN.Visible = False
        If Initialize() Then
            If AutoGenerations() Then
                LoadAddLessItems()
                SetMenuItems(VoucherNo)
                ' A VoucherNo of 0, the default, opens an empty form; any other number is loaded
                ' before the form is shown.
                If VoucherNo <> 0 Then
                    TXT_VOUCHER.Text = CStr(VoucherNo)
                    LoadVoucher()
                End If
                Me.Show()
                TXT_VOUCHER.Select()
                TXT_VOUCHER.Focus()
                ' Column widths are set after Show, once the grid is on screen.
                SetFlxColWidth()
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Releases the helper objects and disposes the form. The connection is closed in the Finally
    ''' block, so it closes even if Dispose throws; any exception from that step is caught with no
    ''' message.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _ComnFnc = Nothing
            _Validator = Nothing
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                ' Close is called only when the connection is not already closed, so a connection
                ' that failed to open in the constructor is skipped.
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
End Class
