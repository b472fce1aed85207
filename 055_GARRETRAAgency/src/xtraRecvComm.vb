' Lets the user load agency commission entries from recdtrn_ag for one company and a date range,
' edit the received amounts in a grid, and write the edited rows back. xShow must run after the
' constructor has opened the shared MySQL connection, because SetCtrl uses that connection and the
' company ID to fill the filters and lay out FLX_ENTRY. BTN_LOAD runs LoadPaymentVouchers, and
' SetGrid fills the grid from its result. Each cell edit then runs CalculateBalance for the
' current row, and that calls CalculteTotal to refresh FLX_TOTAL and decide whether Save is
' allowed. SaveData sends one UPDATE per row that has a rate and a non-zero received, TDS or
' discount amount.
Imports MySql.Data.MySqlClient
Public Class xtraRecvComm
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _COMNFNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _COMPNAYID As Int32
    Private _USERID As Int32
    Private _Verifier As GARRETRA.Validators.verify
    Private _READONLYBCKCOLOR As Color
    ''' <summary>
    ''' Holds the grid column index for each field. Every member is 0 until SetCtrl assigns the real
    ''' positions, so the grid must not be used before SetCtrl. Grid order follows these numbers,
    ''' not the declaration order: TDS (deduct, 9) comes before RECD.AMT. (recdamt, 10).
    ''' </summary>
    Private Structure flxCol
        Dim SerialNumber As Integer
        Dim VoucherDate As Integer
        Dim VoucherNumber As Integer
        Dim cust As Integer
        Dim supp As Integer
        Dim onamt As Integer
        Dim rate As Integer
        Dim brkamt As Integer
        Dim recddt As Integer
        Dim recdamt As Integer
        Dim deduct As Integer
        Dim disc As Integer
        Dim other As Integer
        Dim Balance As Integer
        Dim Company As Integer
        Dim cmode As Integer
        Dim paid As Integer
        Dim Remarks As Integer
        Dim recdid As Integer
        Dim sel_bills As Integer
    End Structure
    Private _flxCol As flxCol

#Region "FORM"
    ''' <summary>
    ''' Creates the helper objects and opens the one connection that every query on this form
    ''' reuses. If the open fails, an error box is shown and CloseMe disposes the form.
    ''' </summary>
    Public Sub New(ByVal database As String)
        InitializeComponent()
        _COMNFNC = New GARRETRA.Common.comfunc()
        _Verifier = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(database)
        _CTRLBNDING = New GARRETRA.Common.ControlBindings
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Stores the company and user before calling SetCtrl, because SetCtrl reads _COMPNAYID for the
    ''' period start date and the company list. The form is shown only when SetCtrl reports success;
    ''' otherwise it is closed.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Int32, ByVal UserID As Int32)
        Me.MdiParent = parant
        Me.Text = "Receive Commission [Agency]"
        _COMPNAYID = CompanyID
        _USERID = UserID
        If SetCtrl() = True Then
            Me.Show()
            TXT_DATE_FROM.Select()
            TXT_DATE_FROM.Focus()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only after all filters, both grids and the company combo list are set up. Any
    ''' exception shows a message and returns False, so xShow closes the form.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        Try
            ' Save stays disabled until CalculteTotal finds a non-zero received, TDS or discount
            ' total. Export stays disabled until a load succeeds.
            BTN_SAVE.Enabled = False
            BTN_EXPXL.Enabled = False
            ' The From date defaults to the start of the company's period. The To date and the
            ' default received date default to today.
            TXT_DATE_FROM.Value = _Verifier.GetCompanyPediodStart(_COMPNAYID, _CONN, 0, "")
            TXT_DATE_TO.Value = Now.ToString("dd/MM/yyyy")
            TXT_RECDDT.Value = Now.ToString("dd/MM/yyyy")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.CUSTOMER, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_SUPPLR, _CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.SUPPLIER, "")
            _CTRLBNDING.SetCompanyCmbList(CMB_COMPANY, _CONN, _COMPNAYID, "")
            ' Index 0 of CMB_FILTER makes LoadPaymentVouchers ask only for rows with FullPaid='0'.
            CMB_FILTER.SelectedIndex = 0
            With _flxCol
                .SerialNumber = 0
                .VoucherDate = 1
                .VoucherNumber = 2
                .cust = 3
                .supp = 4
                .onamt = 5
                .rate = 6
                .brkamt = 7
                .recddt = 8
                .deduct = 9
                .recdamt = 10
                .disc = 11
                .other = 12
                .Balance = 13
                .Company = 14
                .cmode = 15
                .paid = 16
                .Remarks = 17
                .recdid = 18
                .sel_bills = 19
            End With
            ' _READONLYBCKCOLOR is used after this call both to colour the locked columns and to
            ' detect them in FLX_ENTRY_BeforeEdit, so the colour check and the locked columns stay
            ' in step.
            _Services.SetFlexGridAppearance(Me, _READONLYBCKCOLOR, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            With FLX_ENTRY
                ' Only the header row is fixed. Data rows start at row 1, and column 0 (SRNO) is
                ' the fixed column.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 20 : .Cols.Fixed = 1
                .Cols(_flxCol.SerialNumber).Caption = "SRNO"
                .Cols(_flxCol.VoucherDate).Caption = "DATE"
                .Cols(_flxCol.VoucherNumber).Caption = "VOUCHER"
                .Cols(_flxCol.cust).Caption = "CUSTOMER"
                .Cols(_flxCol.supp).Caption = "SUPPLIER"
                .Cols(_flxCol.onamt).Caption = "ON AMOUNT"
                .Cols(_flxCol.rate).Caption = "RATE"
                .Cols(_flxCol.brkamt).Caption = "BROKERAGE"
                .Cols(_flxCol.recddt).Caption = "RECD.DATE"
                .Cols(_flxCol.recdamt).Caption = "RECD.AMT."
                .Cols(_flxCol.deduct).Caption = "TDS"
                .Cols(_flxCol.disc).Caption = "DISCOUNT"
                .Cols(_flxCol.other).Caption = "OTHR.AMT"
                .Cols(_flxCol.Balance).Caption = "BALANCE"
                .Cols(_flxCol.Company).Caption = "COMPANY"
                .Cols(_flxCol.cmode).Caption = "MODE"
                .Cols(_flxCol.paid).Caption = "OK"
                .Cols(_flxCol.Remarks).Caption = "REMARKS"
                .Cols(_flxCol.recdid).Caption = "payvhid"
                .Cols(_flxCol.sel_bills).Caption = "BILLS"
                .Cols(_flxCol.cust).Width = 120
                .Cols(_flxCol.supp).Width = 120
                .Cols(_flxCol.SerialNumber).Width = 45
                .Cols(_flxCol.VoucherDate).Width = 80
                .Cols(_flxCol.VoucherNumber).Width = 70
                .Cols(_flxCol.onamt).Width = 100
                .Cols(_flxCol.rate).Width = 60
                .Cols(_flxCol.brkamt).Width = 90
                .Cols(_flxCol.recddt).Width = 80
                .Cols(_flxCol.recdamt).Width = 90
                .Cols(_flxCol.deduct).Width = 80
                .Cols(_flxCol.disc).Width = 80
                .Cols(_flxCol.other).Width = 80
                .Cols(_flxCol.Balance).Width = 90
                .Cols(_flxCol.Company).Width = 120
                .Cols(_flxCol.cmode).Width = 70
                .Cols(_flxCol.paid).Width = 40
                .Cols(_flxCol.Remarks).Width = 200
                .Cols(_flxCol.recdid).Width = 50
                ' recdid holds the recdtrn_ag key that SaveData uses in its WHERE clause. It is
                ' hidden but must stay in the grid.
                .Cols(_flxCol.recdid).Visible = False
                .Cols(_flxCol.sel_bills).Visible = True
                .Cols(_flxCol.Company).Visible = True
                .Cols(_flxCol.sel_bills).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' A Boolean data type draws the OK column as a check box. SetGrid,
                ' CalculateBalance and SaveData read and write it through GetCellCheck and
                ' SetCellCheck.
                .Cols(_flxCol.paid).DataType = GetType(Boolean)
                .Cols(_flxCol.onamt).DataType = GetType(Double)
                .Cols(_flxCol.rate).DataType = GetType(Double)
                .Cols(_flxCol.recdamt).DataType = GetType(Double)
                .Cols(_flxCol.deduct).DataType = GetType(Double)
                .Cols(_flxCol.disc).DataType = GetType(Double)
                .Cols(_flxCol.other).DataType = GetType(Double)
                .Cols(_flxCol.onamt).Format = "f2"
                .Cols(_flxCol.rate).Format = "f2"
                .Cols(_flxCol.recdamt).Format = "f2"
                .Cols(_flxCol.deduct).Format = "f2"
                .Cols(_flxCol.disc).Format = "f2"
                .Cols(_flxCol.other).Format = "f2"
                ' Received-date cells are edited through TXT_REC_DATE. FLX_ENTRY_AfterEdit reads
                ' that editor's text to validate the date.
                .Cols(_flxCol.recddt).Editor = TXT_REC_DATE
                .Cols(_flxCol.cmode).ComboList = "NONE|CHEQUE|CASH"
                ' These columns get the read-only colour, and FLX_ENTRY_BeforeEdit cancels any
                ' edit on them. Brokerage and balance can therefore change only through
                ' CalculateBalance.
                .Cols(_flxCol.VoucherNumber).StyleNew.BackColor = _READONLYBCKCOLOR
                .Cols(_flxCol.VoucherDate).StyleNew.BackColor = _READONLYBCKCOLOR
                .Cols(_flxCol.cust).StyleNew.BackColor = _READONLYBCKCOLOR
                .Cols(_flxCol.supp).StyleNew.BackColor = _READONLYBCKCOLOR
                .Cols(_flxCol.onamt).StyleNew.BackColor = _READONLYBCKCOLOR
                .Cols(_flxCol.brkamt).StyleNew.BackColor = _READONLYBCKCOLOR
                .Cols(_flxCol.Balance).StyleNew.BackColor = _READONLYBCKCOLOR
            End With
            ' FLX_TOTAL copies the column count, widths and visibility of FLX_ENTRY, so each total
            ' in its single row sits under the matching entry column.
            With FLX_TOTAL
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = FLX_ENTRY.Cols.Count
                .Cols.Fixed = FLX_ENTRY.Cols.Fixed
                For i As Integer = 0 To .Cols.Count - 1
                    .Cols(i).Width = FLX_ENTRY.Cols(i).Width
                    .Cols(i).Visible = FLX_ENTRY.Cols(i).Visible
                Next
            End With
            LoadCompanies()
            SetCtrl = True
        Catch ex As Exception
            SetCtrl = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrl]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub SetColWidth()
        Dim ColWidth As Integer = 0
        Try
            With FLX_ENTRY
                For n As Integer = 0 To .Cols.Count - 1
                    If .Cols(n).Visible Then
                        If (n = _flxCol.supp) Or (n = _flxCol.cust) Then
                        Else
                            ColWidth += .Cols(n).Width
                        End If
                    End If
                Next
                ColWidth = ColWidth / 2
                .Cols(_flxCol.supp).Width = (.Width / 2) - ColWidth - 10
                .Cols(_flxCol.cust).Width = (.Width / 2) - ColWidth - 10
                FLX_TOTAL.Cols(_flxCol.supp).Width = (.Width / 2) - ColWidth - 10
                FLX_TOTAL.Cols(_flxCol.cust).Width = (.Width / 2) - ColWidth - 10
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the drop-down of the COMPANY grid column with every company name. SaveData later turns
    ''' the chosen name back into an ID with GetCompanyID.
    ''' </summary>
    Private Sub LoadCompanies()
        Dim lsSQL As String = "", lsCombo As String = ""
        Dim dt As New DataTable
        Try
            FLX_ENTRY.Cols(_flxCol.Company).ComboList = Nothing
            lsSQL = "select CoName from companymaster order by CoName;"
            dt = _COMNFNC.GetData(lsSQL, _CONN, False)
            For Each r As DataRow In dt.Rows
                ' Builds a pipe-separated list for the grid combo. For companies A and B it gives
                ' "A|B|".
                lsCombo &= r("CoName") & "|"
            Next
            FLX_ENTRY.Cols(_flxCol.Company).ComboList = lsCombo
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadCompanies]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on both success and failure, so the DataTable is released even when the query
            ' throws.
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs from both the constructor failure path and FormClosing. The connection is closed in
    ''' Finally, so it still closes if disposing the form throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _Verifier = Nothing
            _COMNFNC = Nothing
            _CTRLBNDING = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Closing the form by any route (button, F9 or the window frame) ends here and releases the
    ''' connection.
    ''' </summary>
    Private Sub xtraDDR_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts: F9 closes, Ctrl+S saves, F5 loads, and Shift+S exports. Each one clicks
    ''' its button, so a disabled button ignores the key.
    ''' </summary>
    Private Sub xtraDDR_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If
        If e.Control = False And e.Shift = True And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_EXPXL.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Enter (character 13) in any of the three date boxes moves the focus on like Tab.
    ''' </summary>
    Private Sub TXT_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DATE_FROM.KeyPress, TXT_DATE_TO.KeyPress, TXT_RECDDT.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    Private Function IsAnyItemSelected(ByVal CheckXLColumn As Boolean) As Boolean
        IsAnyItemSelected = False
        Dim lnItemColoumn As Integer = IIf(CheckXLColumn, _flxCol.paid, _flxCol.SerialNumber)
        Try
            With FLX_ENTRY
                For lnRow As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(lnRow, lnItemColoumn) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        IsAnyItemSelected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAnyItemSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "DISPLAY RECORDS"
    ''' <summary>
    ''' The Load button is disabled during the query so a second click cannot start a load while one
    ''' is running.
    ''' </summary>
    Private Sub BTN_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        Cursor = Cursors.WaitCursor : BTN_LOAD.Enabled = False : Refresh()
        ' Export is enabled only when SetGrid reports at least one row. Focus then moves to the
        ' voucher search box so the user can jump to a voucher.
        If SetGrid(LoadPaymentVouchers()) Then
            BTN_EXPXL.Enabled = True
            TXT_VH_SRCH.SelectAll() : TXT_VH_SRCH.Focus()
        Else
            BTN_EXPXL.Enabled = False
            TXT_DATE_FROM.Select()
        End If
        Cursor = Cursors.Default : BTN_LOAD.Enabled = True : Refresh()
    End Sub
    ''' <summary>
    ''' Builds and runs the SELECT from the filter controls. On any exception it shows the error and
    ''' returns Nothing; SetGrid then fails on the missing table and reports that as well.
    ''' </summary>
    Private Function LoadPaymentVouchers() As DataTable
        Dim lsSQL As String = "", lsCustomers As String = CMB_CUSTOMER.EditValue, lsSubSuppliers As String = CMB_SUPPLR.EditValue
        Dim lsFilter As String = "", lsVhRange As String = ""
        Try
            ' Index 0 keeps only unpaid rows and index 1 only paid rows. For any other index,
            ' lsFilter stays empty and no FullPaid condition is added.
            Select Case CMB_FILTER.SelectedIndex
                Case 0 : lsFilter = "0"
                Case "1" : lsFilter = "1"
            End Select
            ' The voucher-number range is applied only when both From and To are non-zero. A
            ' single bound on its own is ignored.
            If Val(TXT_FRMVHNO.Text) <> 0 And Val(TXT_TOVHNO.Text) <> 0 Then lsVhRange = "1"
            ' The company chosen in CMB_COMPANY replaces _COMPNAYID. From here on, the date
            ' validation in FLX_ENTRY_AfterEdit uses this company.
            _COMPNAYID = _COMNFNC.GetCompanyID(CMB_COMPANY.Text, _CONN, "")
            ' When group-wise is ticked, the selection is first expanded through GetGroupAccounts.
            ' Either way, ToIdList rebuilds it as plain integers before it goes into the IN
            ' clause.
            If lsCustomers.Trim.Length > 0 Then
                If CHK_CUST_GWSE.Checked = True Then lsCustomers = _COMNFNC.GetGroupAccounts(lsCustomers, _CONN)
                lsCustomers = ToIdList(lsCustomers)
            End If
            If lsSubSuppliers.Trim.Length > 0 Then
                If CHK_SUP_GWSE.Checked = True Then lsSubSuppliers = _COMNFNC.GetGroupAccounts(lsSubSuppliers, _CONN)
                lsSubSuppliers = ToIdList(lsSubSuppliers)
            End If
            ' RATE falls back to the supplier account's Percentage when the stored BrokPer is 0.
            ' BAL is brok minus (Recived + Deducted + DiscAmt); for example, 200 - (150 + 20 + 10)
            ' = 20. The word 'Bills' is removed from selectedbillno before display.
            lsSQL = "select recdtrn_ag.TrnasID as ID," &
                                                "recdtrn_ag.`VoucherNo` AS VHNO," &
                                                "recdtrn_ag.TransDate AS VHDT," &
                                                "ifnull(accountmaster.AcName,'SUPPLIER NOT FOUND') AS SUPP," &
                                                "ifnull(concat(cust.AcName,' [',cust.cityname,']'),'CUSTOMER NOT FOUND') AS CUST," &
                                                "recdtrn_ag.BrkDate AS RECD_DT," &
                                                "(case when recdtrn_ag.BrokPer=0 then ifnull(accountmaster.Percentage,0) else recdtrn_ag.BrokPer end) AS RATE," &
                                                "recdtrn_ag.BrokAmt AS ONAMT," &
                                                "recdtrn_ag.brok AS BROKAMT," &
                                                "recdtrn_ag.Recived AS RECD_AMT," &
                                                "recdtrn_ag.Deducted AS DEDCT," &
                                                "recdtrn_ag.DiscAmt AS DISC," &
                                                "recdtrn_ag.brok-(recdtrn_ag.Recived+recdtrn_ag.Deducted+recdtrn_ag.DiscAmt) AS BAL," &
                                                "recdtrn_ag.FullPaid AS PAID," &
                                                "companymaster.CoName as BROK_COMP," &
                                                "recdtrn_ag.comm_mode,recdtrn_ag.other_amt, trim(replace(recdtrn_ag.selectedbillno,'Bills','')) as selectedbillno,recdtrn_ag.brok_remk" &
                    " from recdtrn_ag" &
                    " left join accountmaster cust on (cust.TrnasID=recdtrn_ag.mnuAcTransID)" &
                    " left join accountmaster on (accountmaster.TrnasID=recdtrn_ag.AcTransID)" &
                    " left join companymaster on (companymaster.TrnasID=recdtrn_ag.brokcomp)" &
                    " where (recdtrn_ag.TransDate between '" & Date.Parse(TXT_DATE_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DATE_TO.Text).ToString("yyyy/MM/dd") & "')" &
                        " and (recdtrn_ag.CompanyID=" & _COMPNAYID & ")" &
                        IIf(lsCustomers.Trim.Length = 0, "", " and (recdtrn_ag.mnuAcTransID in (" & lsCustomers & "))") &
                        IIf(lsSubSuppliers.Trim.Length = 0, "", " and (recdtrn_ag.AcTransID in (" & lsSubSuppliers & "))") &
                        IIf(lsVhRange.Trim.Length = 0, "", " and (recdtrn_ag.VoucherNo between " & Val(TXT_FRMVHNO.Text) & " and " & Val(TXT_TOVHNO.Text) & ")") &
                        IIf(lsFilter.Trim.Length = 0, "", " and (recdtrn_ag.FullPaid='" & lsFilter & "')") &
                        " order by vhdt,vhno;"
            ' Results are ordered by voucher date, then voucher number, and SetGrid numbers the
            ' rows in that order.
            LoadPaymentVouchers = _COMNFNC.GetData(lsSQL, _CONN, False)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadPaymentVouchers]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Turns a comma-separated string into a comma-separated list of integers in invariant culture,
    ''' so " 12, 7" becomes "12,7". Any part that does not parse as an integer throws, and the error
    ''' reaches LoadPaymentVouchers' handler.
    ''' </summary>
    Private Function ToIdList(ByVal values As String) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        For Each part As String In values.Split(","c)
            ids.Add(Long.Parse(part.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", ids)
    End Function
    ''' <summary>
    ''' Writes one grid row per DataTable row and puts the column sums into FLX_TOTAL. Returns True
    ''' only when at least one row was loaded. With no rows, the grid keeps just its header, search
    ''' is disabled, and the totals show 0.00.
    ''' </summary>
    Private Function SetGrid(ByVal pdTBle As DataTable) As Boolean
        SetGrid = False
        Dim r As DataRow, n As Integer = 0
        Dim totONAMT As Double = 0, totBRKAMT As Double = 0, totRECD_AMT As Double = 0, totDEDCT As Double = 0, totDISC As Double = 0, totBal As Double = 0
        Try
            Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            With FLX_ENTRY
                ' The extra row is the fixed header, so DataTable row k goes to grid row k+1.
                .Rows.Count = pdTBle.Rows.Count + 1
                If pdTBle.Rows.Count > 0 Then
                    PBAR.Properties.Maximum = pdTBle.Rows.Count
                    .BeginUpdate()
                    For Each r In pdTBle.Rows
                        n = n + 1
                        .Item(n, _flxCol.recdid) = Val(r("ID"))
                        ' The serial number is zero-padded to three digits, so row 7 shows "007".
                        .Item(n, _flxCol.SerialNumber) = n.ToString("000")
                        .Item(n, _flxCol.VoucherDate) = Date.Parse(r("VHDT")).ToString("dd/MM/yyyy")
                        .Item(n, _flxCol.VoucherNumber) = r("VHNO")
                        .Item(n, _flxCol.cust) = r("CUST")
                        .Item(n, _flxCol.supp) = r("SUPP")
                        .Item(n, _flxCol.onamt) = Val(r("ONAMT")).ToString("0.00")
                        .Item(n, _flxCol.rate) = Val(r("RATE")).ToString("0.00")
                        .Item(n, _flxCol.brkamt) = Val(r("BROKAMT")).ToString("0.00")
                        .Item(n, _flxCol.recddt) = Date.Parse(r("RECD_DT")).ToString("dd/MM/yyyy")
                        .Item(n, _flxCol.recdamt) = Val(r("RECD_AMT")).ToString("0.00")
                        .Item(n, _flxCol.deduct) = Val(r("DEDCT")).ToString("0.00")
                        .Item(n, _flxCol.disc) = Val(r("DISC")).ToString("0.00")
                        .Item(n, _flxCol.other) = Val(r("other_amt")).ToString("0.00")
                        .Item(n, _flxCol.Balance) = Val(r("BAL")).ToString("0.00")
                        .Item(n, _flxCol.Company) = r("BROK_COMP")
                        .Item(n, _flxCol.cmode) = r("COMM_MODE")
                        .Item(n, _flxCol.sel_bills) = r("SelectedBillNo")
                        .Item(n, _flxCol.Remarks) = r("brok_remk")
                        ' PAID value 0 leaves OK unticked; any other value ticks it.
                        If Val(r("PAID")) = 0 Then .SetCellCheck(n, _flxCol.paid, C1.Win.C1FlexGrid.CheckEnum.Unchecked) Else .SetCellCheck(n, _flxCol.paid, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        totONAMT += Val(r("ONAMT"))
                        totBRKAMT += Val(r("BROKAMT"))
                        totRECD_AMT += Val(r("RECD_AMT"))
                        totDEDCT += Val(r("DEDCT"))
                        totDISC += Val(r("DISC"))
                        totBal += Val(r("BAL"))
                        ' DoEvents lets the progress bar repaint during long loads.
                        PBAR.EditValue += 1 : Application.DoEvents()
                    Next
                    TXT_VH_SRCH.Enabled = True
                    SetGrid = True
                Else
                    TXT_VH_SRCH.Enabled = False
                    DevExpress.XtraEditors.XtraMessageBox.Show("There are no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' These totals are written on both branches. After an empty load they are all
                ' 0.00.
                FLX_TOTAL.Item(0, _flxCol.onamt) = totONAMT.ToString("0.00")
                FLX_TOTAL.Item(0, _flxCol.brkamt) = totBRKAMT.ToString("0.00")
                FLX_TOTAL.Item(0, _flxCol.recdamt) = totRECD_AMT.ToString("0.00")
                FLX_TOTAL.Item(0, _flxCol.deduct) = totDEDCT.ToString("0.00")
                FLX_TOTAL.Item(0, _flxCol.disc) = totDISC.ToString("0.00")
                FLX_TOTAL.Item(0, _flxCol.Balance) = totBal.ToString("0.00")
            End With
        Catch ex As Exception
            SetGrid = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrid]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX_ENTRY.EndUpdate() : PBAR.EditValue = 0 : Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Changing the company reloads the grid at once with the other filters as they stand.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        BTN_LOAD.PerformClick()
    End Sub
    ''' <summary>
    ''' After each edit, recalculates the row and moves the cursor on in entry order: RATE,
    ''' RECD.DATE, TDS, RECD.AMT., DISCOUNT, OTHR.AMT, COMPANY, MODE, REMARKS. Exceptions here are
    ''' swallowed.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.AfterEdit
        Try
            ' Edits to the OK column skip recalculation, so a manual tick is not overwritten by
            ' the balance rule in CalculateBalance.
            If Not (e.Col = _flxCol.paid) Then CalculateBalance()
            With FLX_ENTRY
                Select Case e.Col
                    Case _flxCol.rate : .Col = _flxCol.recddt
                    Case _flxCol.recddt
                        ' When the editor text is not a date, it goes to ValidateTrasactionDate.
                        ' If that check fails, the cell falls back to the default received date in
                        ' TXT_RECDDT.
                        If IsDate(TXT_REC_DATE.Text) = False Then
                            If _Verifier.ValidateTrasactionDate(TXT_REC_DATE.Text, _COMPNAYID, _CONN, 0, True, False, True) = False Then
                                .Item(e.Row, e.Col) = TXT_RECDDT.Text
                            Else
                                .Col = _flxCol.deduct
                            End If
                        Else
                            .Item(e.Row, e.Col) = TXT_REC_DATE.Text
                            .Col = _flxCol.deduct
                        End If
                    Case _flxCol.deduct : .Col = _flxCol.recdamt
                    Case _flxCol.recdamt : .Col = _flxCol.disc
                    Case _flxCol.disc : .Col = _flxCol.other
                    Case _flxCol.other : .Col = _flxCol.Company
                    Case _flxCol.Company : .Col = _flxCol.cmode
                    Case _flxCol.cmode : .Col = _flxCol.Remarks
                    ' After REMARKS, the last row sends focus to Save and any other row sends it
                    ' back to the voucher search box.
                    Case _flxCol.Remarks
                        If e.Row = (.Rows.Count - 1) Then
                            BTN_SAVE.Focus()
                        Else
                            TXT_VH_SRCH.SelectAll() : TXT_VH_SRCH.Focus()
                        End If
                End Select
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Blocks editing of any column whose display back colour matches the read-only colour set in
    ''' SetCtrl.
    ''' </summary>
    Private Sub FLX_ENTRY_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.BeforeEdit
        Try
            If FLX_ENTRY.Cols(e.Col).StyleDisplay.BackColor = _READONLYBCKCOLOR Then e.Cancel = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recalculates brokerage, received, other and balance for the current grid row, then refreshes
    ''' the totals. It works on FLX_ENTRY.Row, which is still the edited row when AfterEdit calls
    ''' it.
    ''' </summary>
    Private Sub CalculateBalance()
        Dim lnRow As Integer = FLX_ENTRY.Row
        Dim lnONAMT As Double = 0, lnRate As Double = 0, lnBROKAMT As Double
        Dim lnDeduct As Double = 0, lnRECD_AMT As Double = 0, lnDisc As Double = 0, lnOther As Double = 0, lnBAL As Double = 0
        Try
            With FLX_ENTRY
                .BeginUpdate()
                lnONAMT = Val(.GetDataDisplay(lnRow, _flxCol.onamt))
                lnRate = Val(.GetDataDisplay(lnRow, _flxCol.rate))
                lnBROKAMT = 0 : lnDeduct = 0 : lnRECD_AMT = 0
                lnDisc = Val(.GetDataDisplay(lnRow, _flxCol.disc))
                lnOther = 0 : lnBAL = 0
                ' Nothing is derived unless both ON AMOUNT and RATE are positive. Otherwise only
                ' BROKERAGE is set to 0 and the other cells are left as they were.
                If lnONAMT > 0 And lnRate > 0 Then
                    ' Brokerage is rounded to whole units with Math.Round's default half-to-even
                    ' rule. For example, 12345 at rate 1.5 gives 185.175, which becomes 185.
                    lnBROKAMT = Math.Round(lnONAMT * lnRate / 100, 0)
                    .Item(lnRow, _flxCol.brkamt) = lnBROKAMT.ToString("0.00")
                    lnDeduct = Val(.GetDataDisplay(lnRow, _flxCol.deduct))
                    lnRECD_AMT = lnBROKAMT - lnDeduct
                    ' RECD.AMT. is filled in only when it is 0, with brokerage minus TDS. For
                    ' example, 10000 at rate 2 gives 200, and with TDS 20 it fills 180. A value
                    ' the user has already typed is kept.
                    If Val(.Item(lnRow, _flxCol.recdamt)) = 0 Then .Item(lnRow, _flxCol.recdamt) = lnRECD_AMT.ToString("0.00")
                    ' When the received amount is more than the brokerage, OTHR.AMT takes the
                    ' difference as a negative figure, which brings the balance to zero. For
                    ' example, brokerage 100, received 120 and discount 0 give other -20 and
                    ' balance 100 - (120 - 20 + 0) = 0.
                    If Val(.Item(lnRow, _flxCol.recdamt)) > lnBROKAMT Then
                        lnOther = lnBROKAMT - (Val(.Item(lnRow, _flxCol.recdamt)) + lnDisc)
                        .Item(lnRow, _flxCol.other) = lnOther.ToString("0.00")
                        lnBAL = lnBROKAMT - (Val(.Item(lnRow, _flxCol.recdamt)) + lnOther + lnDisc)
                    Else
                        ' Otherwise OTHR.AMT is reset to 0 and the balance is measured from
                        ' brokerage minus TDS. With 180 expected, 100 received and 10 discount,
                        ' the balance is 180 - 110 = 70.
                        .Item(lnRow, _flxCol.other) = 0.ToString("0.00")
                        lnBAL = lnRECD_AMT - (Val(.Item(lnRow, _flxCol.recdamt)) + lnOther + lnDisc)
                    End If
                    .Item(lnRow, _flxCol.Balance) = lnBAL.ToString("0.00")
                    ' OK is ticked only when the balance comes out to exactly 0, and unticked
                    ' otherwise.
                    If lnBAL = 0 Then .SetCellCheck(lnRow, _flxCol.paid, C1.Win.C1FlexGrid.CheckEnum.Checked) Else .SetCellCheck(lnRow, _flxCol.paid, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    ' A row that gets amounts but has no valid received date takes the default
                    ' received date.
                    If Not IsDate(.Item(lnRow, _flxCol.recddt)) Then .Item(lnRow, _flxCol.recddt) = TXT_RECDDT.Text
                Else
                    .Item(lnRow, _flxCol.brkamt) = 0.0#
                End If
            End With
            CalculteTotal()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CalculateBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FLX_ENTRY.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Sums the displayed text of each amount column over all data rows into FLX_TOTAL. OTHR.AMT is
    ''' not totalled.
    ''' </summary>
    Private Sub CalculteTotal()
        Dim lnONAMT As Double = 0, lnBROKAMT As Double = 0, lnRECD_AMT As Double = 0, lnDeduct As Double = 0, lnDisc As Double = 0, lnBAL As Double = 0
        Try
            With FLX_ENTRY
                For r As Integer = 1 To .Rows.Count - 1
                    lnONAMT += Val(.GetDataDisplay(r, _flxCol.onamt))
                    lnBROKAMT += Val(.GetDataDisplay(r, _flxCol.brkamt))
                    lnRECD_AMT += Val(Val(.GetDataDisplay(r, _flxCol.recdamt)))
                    lnDeduct += Val(Val(.GetDataDisplay(r, _flxCol.deduct)))
                    lnDisc += Val(Val(.GetDataDisplay(r, _flxCol.disc)))
                    lnBAL += Val(Val(.GetDataDisplay(r, _flxCol.Balance)))
                Next
            End With
            FLX_TOTAL.Item(0, _flxCol.onamt) = lnONAMT.ToString("0.00")
            FLX_TOTAL.Item(0, _flxCol.brkamt) = lnBROKAMT.ToString("0.00")
            FLX_TOTAL.Item(0, _flxCol.recdamt) = lnRECD_AMT.ToString("0.00")
            FLX_TOTAL.Item(0, _flxCol.deduct) = lnDeduct.ToString("0.00")
            FLX_TOTAL.Item(0, _flxCol.disc) = lnDisc.ToString("0.00")
            FLX_TOTAL.Item(0, _flxCol.Balance) = lnBAL.ToString("0.00")
            ' Save is enabled only while received + TDS + discount over all rows is non-zero.
            BTN_SAVE.Enabled = (Not ((lnRECD_AMT + lnDeduct + lnDisc) = 0))
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CalculteTotal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Jumps to the row whose voucher number matches the search box and places the cursor on RATE.
    ''' An empty or non-numeric search goes to row 1 instead.
    ''' </summary>
    Private Function LocateVoucher() As Boolean
        LocateVoucher = False
        Dim lnRow As Integer = 0
        Dim lsVHNO As Integer = Val(TXT_VH_SRCH.Text)
        Try
            ' A negative current row means the grid has no current cell, so the search is skipped.
            If FLX_ENTRY.Row < 0 Then Exit Function
            If lsVHNO = 0 Then
                FLX_ENTRY.Row = 1 : FLX_ENTRY.Col = _flxCol.rate
                Exit Function
            End If
            ' Searches the VOUCHER column from row 1 for a full match, wrapping around, and
            ' returns -1 when no row matches.
            lnRow = FLX_ENTRY.FindRow(lsVHNO, 1, _flxCol.VoucherNumber, False, True, True)
            If lnRow > 0 Then
                FLX_ENTRY.Select()
                FLX_ENTRY.Row = lnRow : FLX_ENTRY.Col = _flxCol.rate
                LocateVoucher = True
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Voucher number not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LocateVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "SAVE RECORDS"
    ''' <summary>
    ''' Writes the edited grid values back to recdtrn_ag, one UPDATE for each qualifying row, keyed
    ''' by the hidden recdid column.
    ''' </summary>
    Private Function SaveData() As Boolean
        SaveData = False
        Dim lsSQL As String = "", lnTRNSID As Integer = 0, lnRATE As Double = 0, lnBROKAMT As Double = 0, lnRECD_AMT As Double = 0, lnDEDUCT As Double = 0, lnDISC As Double = 0, lnOTHR As Double = 0
        Dim lsRECD_DT As String = "", lsPaid As String = "0", lnComTrnsID As Integer = 0
        Dim lsCommChargMode As String = "", lsCommRMk As String = ""
        Try
            PBAR.EditValue = 0
            With FLX_ENTRY
                PBAR.Properties.Maximum = .Rows.Count
                For n As Integer = 1 To .Rows.Count - 1
                    ' Only rows with a positive rate and a non-zero sum of received, TDS and
                    ' discount are saved. All other rows are left unchanged in the database.
                    If Val(.GetDataDisplay(n, _flxCol.rate)) > 0 Then
                        If (Val(.GetDataDisplay(n, _flxCol.recdamt)) + Val(.GetDataDisplay(n, _flxCol.deduct)) + Val(.GetDataDisplay(n, _flxCol.disc))) <> 0 Then
                            lnTRNSID = Val(.GetDataDisplay(n, _flxCol.recdid))
                            lnRATE = Val(.GetDataDisplay(n, _flxCol.rate))
                            lnBROKAMT = Val(.GetDataDisplay(n, _flxCol.brkamt))
                            lnRECD_AMT = Val(.GetDataDisplay(n, _flxCol.recdamt))
                            lnDEDUCT = Val(.GetDataDisplay(n, _flxCol.deduct))
                            lnDISC = Val(.GetDataDisplay(n, _flxCol.disc))
                            lnOTHR = Val(.GetDataDisplay(n, _flxCol.other))
                            lsCommChargMode = .GetDataDisplay(n, _flxCol.cmode)
                            lsCommRMk = .GetDataDisplay(n, _flxCol.Remarks).ToUpper.Trim
                            ' The received date is converted from the grid's displayed text to
                            ' yyyy/MM/dd for the query.
                            lsRECD_DT = Date.Parse(.GetDataDisplay(n, _flxCol.recddt)).ToString("yyyy/MM/dd")
                            lsPaid = IIf(.GetCellCheck(n, _flxCol.paid) = C1.Win.C1FlexGrid.CheckEnum.Checked, "1", "0")
                            ' The company name chosen in the grid is turned back into its ID for
                            ' the brokcomp column.
                            lnComTrnsID = _COMNFNC.GetCompanyID(.GetDataDisplay(n, _flxCol.Company), _CONN, "")
                            ' The mode and remarks text are passed through
                            ' MySqlHelper.EscapeString before being placed inside quotes. Remarks
                            ' are trimmed and stored in upper case.
                            lsSQL = "update recdtrn_ag set BrokPer=" & lnRATE & ",brok=" & lnBROKAMT & ",Recived=" & lnRECD_AMT & ",Deducted=" & lnDEDUCT & ",DiscAmt=" & lnDISC & ",other_amt=" & lnOTHR & ",BrkDate='" & lsRECD_DT & "',FullPaid='" & lsPaid & "',brokcomp=" & lnComTrnsID & ",comm_mode='" & MySqlHelper.EscapeString(lsCommChargMode) & "',brok_remk='" & MySqlHelper.EscapeString(lsCommRMk) & "' where (trnasid=" & lnTRNSID & "); commit;"
                            If _Services.ExecuteQuery(lsSQL, True, _CONN) = False Then Exit For
                        End If
                    End If
                    PBAR.EditValue += 1 : Application.DoEvents()
                Next
            End With
            SaveData = True
        Catch ex As Exception
            SaveData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0
        End Try
    End Function
    ''' <summary>
    ''' After a save that returns True, focus goes back to the voucher search box, ready for the
    ''' next lookup.
    ''' </summary>
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        If SaveData() = True Then TXT_VH_SRCH.SelectAll() : TXT_VH_SRCH.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Shows the selected bill numbers of the new row in TXT_SEL_BILS. Moving between columns of
    ''' the same row does not update it, and exceptions are swallowed.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX_ENTRY.AfterRowColChange
        Try
            If FLX_ENTRY.Row > 0 Then
                If e.NewRange.r1 <> e.OldRange.r1 Then TXT_SEL_BILS.Text = FLX_ENTRY.Item(e.NewRange.r1, _flxCol.sel_bills)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Pressing Enter with no modifier key in the search box runs LocateVoucher.
    ''' </summary>
    Private Sub TXT_VH_SRCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_VH_SRCH.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            LocateVoucher()
        End If
    End Sub
    ''' <summary>
    ''' Exports FLX_ENTRY to an .xls file on the sheet "BROKRECD". Cancelling the dialog leaves the
    ''' path empty, so nothing is written.
    ''' </summary>
    Private Sub BTN_EXPXL_Click(sender As Object, e As EventArgs) Handles BTN_EXPXL.Click
        Dim lsPath As String = ""
        Using SaveFileDialog1 As New SaveFileDialog()
            SaveFileDialog1.Filter = "Excel 93-2007 files (*.xls)|*.xls"
            SaveFileDialog1.RestoreDirectory = True
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then lsPath = SaveFileDialog1.FileName
        End Using
        If lsPath.Trim.Length > 0 Then
            ' AsDisplayed writes the formatted cell text, and IncludeFixedCells adds the caption
            ' row and the serial number column.
            FLX_ENTRY.SaveExcel(lsPath, "BROKRECD", C1.Win.C1FlexGrid.FileFlags.AsDisplayed + C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            DevExpress.XtraEditors.XtraMessageBox.Show("Excel file exported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
