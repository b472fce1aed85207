' Form for paying brokerage on bills. The user picks a date range, bill books, parties, brokers
' and a filter, then loads the matching bills into a C1FlexGrid and ticks the bills to pay. Saving
' writes a brokerage row for each ticked bill and deletes brokerage for each unticked one. xShow
' must be called after construction: it runs SetCtrl to build the grids and pick lists, and closes
' the form if that fails. BTN_LOAD runs LoadInvoices, which fills FLX_ENTRY from GenerateData;
' grid edits then flow through BeforeEdit and AfterEdit into SetBrokerageAmount,
' GetSelectedRowsCount and CalculteTotal, which keep each row's tick, amount and date consistent
' and refresh the FLX_TOTAL row. One MySqlConnection, opened in the constructor, is shared by the
' queries, the save and the printer, and _flxCol holds the column indexes that every method uses.
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators

Public Class xtraBrokPayment
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and used by every query, the save and the printer; CloseMe
    ''' closes it.
    ''' </summary>
    Private _CONN As MySqlConnection

    Private _COMNFNC As comfunc
    Private _DATASAVE As DataSaver
    Private _CTRLBNDING As ControlBindings 'for all control binding related tasks
    ''' <summary>
    ''' Company id set by xShow; it limits the bills in GenerateData to this company and picks the
    ''' default period dates.
    ''' </summary>
    Private _COMPNAYID As Integer
    Private _USERID As Integer
    Private _Validator As verify
    ''' <summary>
    ''' Fixed menu code set in the constructor and passed to the printer in BTN_PREVIEW_Click.
    ''' </summary>
    Private MENU_TYPE As Integer
    ''' <summary>
    ''' Column indexes for FLX_ENTRY and FLX_TOTAL. Because flxCol is a Structure, every index is 0
    ''' until SetCtrl assigns them, so grid code must not run before that.
    ''' </summary>
    Private _flxCol As flxCol

    Sub New(ByVal database As String)
        InitializeComponent()
        MENU_TYPE = 123019
        _COMNFNC = New comfunc
        _DATASAVE = New DataSaver
        _Services = New RaldaDor.Services.Fetch(database)
        _CTRLBNDING = New ControlBindings
        _Validator = New verify
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' A failed open shows the error and runs CloseMe, which disposes the form while still
        ' inside the constructor.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Entry point after construction: stores the company and user, then builds the screen. The
    ''' form is shown only if SetCtrl succeeds; otherwise it is closed without appearing.
    ''' </summary>
    Public Sub xShow(parant As Form, CompanyID As Integer, UserID As Integer)
        Me.MdiParent = parant
        Me.Text = "Pay Brokerage"
        _COMPNAYID = CompanyID
        _USERID = UserID

        'setingup screen initials
        If SetCtrl() Then
            Me.Show()
            ' Runs after Show and uses the grid's current Width to stretch the party and agent
            ' columns.
            SetColWidth()
            TXT_FRM_DT.Focus()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Builds the screen: loads the pick lists and report layouts, sets the default dates, and
    ''' defines the columns of both grids. If any step throws, it shows the error and returns False,
    ''' which makes xShow close the form.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        Dim ret As Boolean = False
        Dim BackColor As Color
        Dim reportpath As String = My.Application.Info.DirectoryPath & "\Reports\" & "BROKENTRY"
        Try

            BTN_SAVE.Enabled = False
            ' BackColor is passed to SetFlexGridAppearance and then used below as the background
            ' of the entry columns.
            _Services.SetFlexGridAppearance(Me, BackColor, 0, TextAlignEnum.CenterCenter, False)
            PBAR.Properties.Maximum = 100
            PBAR.EditValue = 0

            ' Tab headers are hidden, so the tabs are switched only in code, by BTN_PREVIEW and
            ' BTN_BACK.
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ' Today's date is the default brokerage date stamped into rows that get an amount.
            TXT_BROK_RECDT.Value = Now.ToString("dd/MM/yyyy")

            _CTRLBNDING.SetAccountCheckedCmbList(CMB_AGENT, _CONN, ACCOUNTTYPES.Broker, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_PARTY, _CONN, ACCOUNTTYPES.Supplier, "")
            _CTRLBNDING.SetAccountCheckedCmbList(CMB_BOOKS, _CONN, ACCOUNTTYPES.BILL_BOOKS, "")
            _COMNFNC.LoadLayouts(CMB_LAYOUT, reportpath, "", True, False, 0, Nothing, False)
            ' Index 0 lists bills with no brokerage amount yet and index 1 those with a positive
            ' one (see GenerateData).
            CMB_FILTER.SelectedIndex = 0

            ' The default range is the company's period start and end, as returned by the
            ' validator.
            TXT_FRM_DT.Value = _Validator.GetCompanyPediodStart(_COMPNAYID, _CONN, 0, "").ToString("yyyy/MM/dd")
            TXT_TO_DT.Value = _Validator.GetCompanyPediodEnd(_COMPNAYID, _CONN, 0, "").ToString("yyyy/MM/dd")

            ' Indexes follow the display order; billid, party_head and agent_head come last and
            ' are hidden.
            With _flxCol
                .srno = 0
                .sel = 1
                .dt = 2
                .bno = 3
                .party = 4
                .city = 5
                .agent = 6
                .accvalue = 7
                .rg = 8
                .netamt = 9
                .payment = 10
                .brk_recd_dt = 11
                .brk_recd_amt = 12
                .page = 13
                .billid = 14
                .party_head = 15
                .agent_head = 16
            End With
            With FLX_ENTRY
                ' Only the header row exists until LoadInvoices sets the row count.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 17
                .Cols.Fixed = 1
                .Cols(_flxCol.srno).Caption = "SRNO"
                .Cols(_flxCol.sel).Caption = "SEL"
                .Cols(_flxCol.dt).Caption = "DATE"
                .Cols(_flxCol.bno).Caption = "BILL"
                .Cols(_flxCol.party).Caption = "PARTY"
                .Cols(_flxCol.city).Caption = "CITY"
                .Cols(_flxCol.agent).Caption = "AGENT"
                .Cols(_flxCol.accvalue).Caption = "TAXABLE"
                .Cols(_flxCol.rg).Caption = "RG"
                .Cols(_flxCol.netamt).Caption = "BILL AMT"
                .Cols(_flxCol.payment).Caption = "PAYMENT"
                .Cols(_flxCol.brk_recd_dt).Caption = "DATE"
                .Cols(_flxCol.brk_recd_amt).Caption = "AMOUNT"
                .Cols(_flxCol.page).Caption = "PAGE"
                .Cols(_flxCol.billid).Caption = "billid"
                .Cols(_flxCol.party_head).Caption = "party_head"
                .Cols(_flxCol.agent_head).Caption = "agent_head"

                .Cols(_flxCol.srno).Width = 45
                .Cols(_flxCol.sel).Width = 45
                .Cols(_flxCol.dt).Width = 80
                .Cols(_flxCol.bno).Width = 90
                .Cols(_flxCol.party).Width = 100
                .Cols(_flxCol.city).Width = 120
                .Cols(_flxCol.agent).Width = 90
                .Cols(_flxCol.accvalue).Width = 90
                .Cols(_flxCol.rg).Width = 80
                .Cols(_flxCol.netamt).Width = 100
                .Cols(_flxCol.payment).Width = 100
                .Cols(_flxCol.brk_recd_dt).Width = 80
                .Cols(_flxCol.brk_recd_amt).Width = 90
                .Cols(_flxCol.page).Width = 60


                ' billid is read by SaveData to address the bill's brokerage; the two head columns
                ' only carry loaded values.
                .Cols(_flxCol.billid).Visible = False
                .Cols(_flxCol.party_head).Visible = False
                .Cols(_flxCol.agent_head).Visible = False

                'DATA TYPES
                .Cols(_flxCol.sel).DataType = GetType(System.Boolean)
                .Cols(_flxCol.accvalue).DataType = GetType(System.Double)
                .Cols(_flxCol.rg).DataType = GetType(System.Double)
                .Cols(_flxCol.netamt).DataType = GetType(System.Double)
                .Cols(_flxCol.payment).DataType = GetType(System.Double)
                .Cols(_flxCol.brk_recd_amt).DataType = GetType(System.Double)

                'Cell Format
                .Cols(_flxCol.accvalue).Format = "0.00"
                .Cols(_flxCol.rg).Format = "0.00"
                .Cols(_flxCol.netamt).Format = "0.00"
                .Cols(_flxCol.payment).Format = "0.00"
                .Cols(_flxCol.brk_recd_amt).Format = "0.00"


                'NEW LINE COLOR
                .Cols(_flxCol.dt).StyleNew.BackColor = BackColor
                .Cols(_flxCol.bno).StyleNew.BackColor = BackColor
                .Cols(_flxCol.party).StyleNew.BackColor = BackColor
                .Cols(_flxCol.city).StyleNew.BackColor = BackColor
                .Cols(_flxCol.agent).StyleNew.BackColor = BackColor
                .Cols(_flxCol.accvalue).StyleNew.BackColor = BackColor
                .Cols(_flxCol.rg).StyleNew.BackColor = BackColor
                .Cols(_flxCol.netamt).StyleNew.BackColor = BackColor
                .Cols(_flxCol.payment).StyleNew.BackColor = BackColor
                .Cols(_flxCol.brk_recd_dt).StyleNew.BackColor = BackColor
                'ALIGNMENT OF BILLNO COLUMN
                .Cols(_flxCol.bno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End With

            ' FLX_TOTAL copies the entry grid's column count, widths, visibility, types and
            ' formats so that each total sits under its column. Its single row 0 is fixed, so the
            ' fixed style is right-aligned for the figures.
            With FLX_TOTAL
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = FLX_ENTRY.Cols.Count
                .Cols.Fixed = FLX_ENTRY.Cols.Fixed
                For I As Integer = 0 To .Cols.Count - 1
                    .Cols(I).Width = FLX_ENTRY.Cols(I).Width
                    .Cols(I).Visible = FLX_ENTRY.Cols(I).Visible
                    .Cols(I).DataType = FLX_ENTRY.Cols(I).DataType
                    .Cols(I).Format = FLX_ENTRY.Cols(I).Format
                Next
                .Styles.Fixed.TextAlign = TextAlignEnum.RightCenter
            End With

            ret = True
        Catch ex As Exception
            ret = False
            XtraMessageBox.Show("[SetCtrl]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Sums the widths of all visible columns except party and agent, and halves that sum. Party
    ''' and agent then each get half the grid width, minus that halved sum, minus 10, in both grids.
    ''' With the widths set in SetCtrl the other visible columns add up to 980, halved to 490, so a
    ''' 1400-wide grid gives each of them 700 - 490 - 10 = 200.
    ''' </summary>
    Private Sub SetColWidth()
        Dim wtot As Integer = 0
        Try
            With FLX_ENTRY
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Visible Then
                        If Not I = _flxCol.party And Not I = _flxCol.agent Then
                            wtot += .Cols(I).Width
                        End If
                    End If
                Next
                ' wtot is an Integer, so the halved value is rounded back to a whole number.
                wtot = wtot / 2
                'calculate two wider columns - party & agent
                'party name column width
                .Cols(_flxCol.party).Width = (.Width / 2) - wtot - 10
                'agent name column width
                .Cols(_flxCol.agent).Width = (.Width / 2) - wtot - 10
                'total grid
                FLX_TOTAL.Cols(_flxCol.party).Width = (.Width / 2) - wtot - 10
                FLX_TOTAL.Cols(_flxCol.agent).Width = (.Width / 2) - wtot - 10
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Tears down the form: drops the helper objects and disposes the form. The Finally block then
    ''' closes the connection if it is open, even when disposing throws. Reached from the
    ''' constructor, from xShow and from FormClosing.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMNFNC = Nothing
            _DATASAVE = Nothing
            _CTRLBNDING = Nothing
            _Validator = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    Private Sub xtraBrokPayment_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub TXT_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BROK_RECDT.KeyPress, TXT_FRM_DT.KeyPress, TXT_TO_DT.KeyPress
        ' Enter in any of the three date boxes moves focus forward as Tab would.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs)
        BTN_LOAD.PerformClick()
    End Sub
    ''' <summary>
    ''' Sums taxable, rg, bill amount and brokerage amount over the ticked rows only, reading the
    ''' displayed text through Val. This works because these columns are formatted "0.00", which has
    ''' no group separators. The sum held in Payment is written under brk_recd_amt.
    ''' </summary>
    Private Sub CalculteTotal()
        Dim Taxable As Double = 0
        Dim Billamt As Double = 0
        Dim Payment As Double = 0
        Dim RG As Double = 0
        Try
            With FLX_ENTRY
                For I As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(I, _flxCol.sel) = CheckEnum.Checked Then
                        Taxable += Val(.GetDataDisplay(I, _flxCol.accvalue))
                        RG += Val(.GetDataDisplay(I, _flxCol.rg))
                        Billamt += Val(.GetDataDisplay(I, _flxCol.netamt))
                        Payment += Val(.GetDataDisplay(I, _flxCol.brk_recd_amt))
                    End If
                Next
            End With
            With FLX_TOTAL
                .Item(0, _flxCol.accvalue) = Taxable.ToString("0.00")
                .Item(0, _flxCol.rg) = RG.ToString("0.00")
                .Item(0, _flxCol.netamt) = Billamt.ToString("0.00")
                .Item(0, _flxCol.brk_recd_amt) = Payment.ToString("0.00")
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculteTotal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        ' A bill book must be chosen before loading. The check uses the combo text, so an empty
        ' text stops the load and returns focus to the combo.
        If CMB_BOOKS.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("Select a book account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CMB_BOOKS.SelectAll()
            CMB_BOOKS.Focus()
            Exit Sub
        End If
        ' After a successful load the cursor goes to the brokerage date, the next value the user
        ' sets.
        If LoadInvoices() Then
            TXT_BROK_RECDT.Focus()
            TXT_BROK_RECDT.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Clears the grids, fetches rows from GenerateData and writes one grid row per data row, then
    ''' recalculates the totals and enables Save when any row is ticked. Returns True only when at
    ''' least one row was loaded. The form stays disabled under a wait cursor for the whole load,
    ''' and Finally restores both even on error.
    ''' </summary>
    Private Function LoadInvoices() As Boolean
        Dim ret As Boolean = False
        Dim RowIndex As Integer = 0
        Dim DT As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            PBAR.EditValue = 0
            ClearData()
            DT = GenerateData()
            If DT.Rows.Count > 0 Then
                With FLX_ENTRY
                    .BeginUpdate()
                    ' Row 0 is the header, so n data rows need n + 1 grid rows, and data row k
                    ' lands in grid row k.
                    .Rows.Count = DT.Rows.Count + 1
                    PBAR.Properties.Maximum = DT.Rows.Count
                    PBAR.Properties.Step = 1
                    PBAR.EditValue = 0
                    For Each r As DataRow In DT.Rows
                        RowIndex += 1
                        ' The first row sets the brokerage percentage and mode for the whole
                        ' screen. With filter 1 (bills that already hold brokerage) it takes the
                        ' saved rate and on-amount flag; otherwise it takes the broker account's
                        ' percentage with the taxable basis.
                        If RowIndex = 1 Then
                            If CMB_FILTER.SelectedIndex = 1 Then
                                TXT_BROK_PERC.Text = r.Item("brok_rate")
                                TS_OnAmount.IsOn = r.Item("brok_on")
                            Else
                                TXT_BROK_PERC.Text = r.Item("brok_perc")
                                TS_OnAmount.IsOn = False
                            End If
                        End If

                        ' Serial numbers are zero-padded to three digits, so row 7 shows 007.
                        .Item(RowIndex, _flxCol.srno) = RowIndex.ToString("000")
                        .Item(RowIndex, _flxCol.dt) = DateTime.Parse(r.Item("bdt")).ToString("dd/MM/yyyy")
                        .Item(RowIndex, _flxCol.bno) = r.Item("bno")
                        .Item(RowIndex, _flxCol.party) = r.Item("party")
                        .Item(RowIndex, _flxCol.city) = r.Item("city")
                        .Item(RowIndex, _flxCol.agent) = r.Item("broker")
                        .Item(RowIndex, _flxCol.accvalue) = Val(r.Item("gst")).ToString("0.00")
                        .Item(RowIndex, _flxCol.rg) = Val(r.Item("rg")).ToString("0.00")
                        .Item(RowIndex, _flxCol.netamt) = Val(r.Item("netamt")).ToString("0.00")
                        .Item(RowIndex, _flxCol.payment) = Val(r.Item("recpayamount")).ToString("0.00")

                        ' brk_recd_dt comes back as a single space when the bill has no brokerage
                        ' row; IsDate rejects that, so the cell is left empty.
                        If IsDate(r.Item("BRK_RECD_DT")) Then
                            .Item(RowIndex, _flxCol.brk_recd_dt) = DateTime.Parse(r.Item("BRK_RECD_DT")).ToString("dd/MM/yyyy")
                        Else
                            .Item(RowIndex, _flxCol.brk_recd_dt) = ""
                        End If
                        .Item(RowIndex, _flxCol.brk_recd_amt) = Val(r.Item("brk_recd_amt")).ToString("0.00")
                        .Item(RowIndex, _flxCol.billid) = r.Item("billid")

                        .Item(RowIndex, _flxCol.party_head) = r.Item("party_header")
                        .Item(RowIndex, _flxCol.agent_head) = r.Item("agent_header")
                        .Item(RowIndex, _flxCol.page) = r.Item("BRK_PAGE")
                        'Setting checkbox
                        If Val(r.Item("brk_recd_amt")) > 0 Then
                            .SetCellCheck(RowIndex, _flxCol.sel, CheckEnum.Checked)
                        Else
                            .SetCellCheck(RowIndex, _flxCol.sel, CheckEnum.Unchecked)
                        End If
                        PBAR.PerformStep()
                        ' Lets the progress bar repaint inside the loop; the form is disabled
                        ' while loading, so no other input is handled.
                        Application.DoEvents()
                    Next
                    .EndUpdate()
                    CalculteTotal()
                    BTN_SAVE.Enabled = GetSelectedRowsCount() > 0
                End With
                ret = True
            Else
                XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ret = False
            XtraMessageBox.Show("[LoadInvoices]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
            PBAR.EditValue = 0
            Me.Cursor = Cursors.Default
            Me.Enabled = True
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Builds and runs the bill query from the screen's filters and returns the resulting table;
    ''' the same query feeds both the grid and the report preview. On a query error it shows the
    ''' message and returns the empty table created at the start, which LoadInvoices reports as no
    ''' data.
    ''' </summary>
    Private Function GenerateData() As DataTable
        Dim DT As New DataTable
        Dim SQL As String = ""
        Dim whereclause As String = ""
        ' These parses sit outside the Try, so an unreadable date box throws to the caller.
        Dim fromdate As String = DateTime.Parse(TXT_FRM_DT.Text).ToString("yyyy/MM/dd")
        Dim todate As String = DateTime.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd")
        Dim reppeiod As String = DateTime.Parse(TXT_FRM_DT.Text).ToString("dd/MM/yyyy") & " to " & DateTime.Parse(TXT_TO_DT.Text).ToString("dd/MM/yyyy")
        Try
            ' With the box unticked, the range applies to the bill date. With it ticked, the range
            ' applies to the brokerage date, which is stored as dd/mm/yyyy text and parsed with
            ' str_to_date before comparing.
            If Not CHK_BROK_DATE.Checked Then
                whereclause = " where (billmaster.billdate between '" & fromdate & "' and '" & todate & "') "
            Else
                whereclause = " where (date(date_format(str_to_date(brokerage.brok_dt,'%d/%m/%Y'),'%Y/%m/%d')) between '" & fromdate & "' and '" & todate & "') "
            End If
            whereclause = whereclause & "and (billmaster.coid=" & _COMPNAYID & ") "
            ' Each checked combo's EditValue is placed inside IN (...), so it has to be a
            ' comma-separated list of ids; an empty combo adds no condition.
            If CMB_BOOKS.Text.Trim.Length > 0 Then
                whereclause = whereclause & "and (billmaster.mnuactransid in (" & CMB_BOOKS.EditValue & ")) "
            End If
            If CMB_PARTY.Text.Trim.Length > 0 Then
                whereclause = whereclause & "and (billmaster.actrnasid in (" & CMB_PARTY.EditValue & ")) "
            End If
            If CMB_AGENT.Text.Trim.Length > 0 Then
                whereclause = whereclause & "and (billmaster.brokercode in (" & CMB_AGENT.EditValue & ")) "
            End If
            ' Filter 0 keeps bills with no brokerage or a zero amount, and filter 1 keeps those
            ' with a positive amount; any other index adds no brokerage condition.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    whereclause = whereclause & "and (ifnull(brokerage.brok_amt,0)=0) "
                Case 1
                    whereclause = whereclause & "and (ifnull(brokerage.brok_amt,0)>0) "
            End Select

            ' Left joins keep bills whose party, city, broker or brokerage row is missing, and
            ' ifnull puts a space or 0 in place of those values. Grouping by the bill id gives one
            ' row per bill. Bill numbers are left-padded to 15 characters with zeros so that text
            ' numbers sort by value, putting 9 before 10. rep_period carries the period text for
            ' the report.
            SQL = "select billmaster.billdate as bdt," _
                    & "billmaster.bill as bno," _
                    & "accountmaster.acname as party," _
                    & "ifnull(citymaster.cityname,space(1)) as city, " _
                    & "ifnull(brokr.acname,space(1)) as broker," _
                    & "billmaster.taxble_amt as gst, " _
                    & "billmaster.netamount as netamt," _
                    & "billmaster.rg_paid as rg," _
                    & "ifnull(brokerage.brok_dt,space(1)) as brk_recd_dt, " _
                    & "ifnull(brokerage.brok_amt,0) as brk_recd_amt," _
                    & "billmaster.trnasid as billid, " _
                    & "concat(accountmaster.acname,'_',lpad(accountmaster.trnasid,10,'0')) as party_header, " _
                    & "concat(brokr.acname,'_',lpad(brokr.trnasid,10,'0')) as agent_header," _
                    & "'" & reppeiod & "' as rep_period," _
                    & "ifnull(brokerage.page,0) as brk_page," _
                    & "ifnull(brokerage.brok_rate,0) as brok_rate," _
                    & "ifnull(brokerage.brok_on,0) as brok_on," _
                    & "ifnull(brokr.percentage,0) as brok_perc," _
                    & "billmaster.recpayamount " _
                    & "from billmaster " _
                    & "left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) " _
                    & "left join citymaster on (citymaster.trnasid=accountmaster.citycode) " _
                    & "left join accountmaster brokr on (brokr.trnasid=billmaster.brokercode) " _
                    & "left join brokerage on (brokerage.billid=billmaster.trnasid) " _
                    & whereclause _
                    & "group by billmaster.trnasid " _
                    & "order by " _
                    & IIf(Not CHK_BROK_DATE.Checked, "billmaster.billdate,lpad(billmaster.billno,15,'0')", "str_to_date(brokerage.brok_dt,'%d/%m/%Y'),lpad(billmaster.billno,15,'0')") _
                    & ";"
            DT = _COMNFNC.GetData(SQL, _CONN, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function
    ''' <summary>
    ''' Empties the entry grid down to its header row and blanks every cell of the totals row.
    ''' </summary>
    Private Sub ClearData()
        Try

            ' clear grid
            FLX_ENTRY.Rows.Count = 1

            For I As Integer = 0 To FLX_TOTAL.Cols.Count - 1
                FLX_TOTAL.Item(0, I) = ""
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[ClearData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps each row's tick, amount and date consistent after an edit. Ticking a row computes its
    ''' amount; unticking calls GetSelectedRowsCount only for its side effect of zeroing the amount
    ''' and date on unticked rows. Typing an amount of zero or less unticks the row and clears its
    ''' date, while a positive amount ticks it, stamps the brokerage date and moves to the page
    ''' column. Finishing a page cell moves to the next row's amount, or to Save on the last row.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_ENTRY.AfterEdit
        Select Case e.Col
            Case _flxCol.sel
                If FLX_ENTRY.GetCellCheck(e.Row, _flxCol.sel) = CheckEnum.Checked Then
                    SetBrokerageAmount(e.Row)
                Else
                    GetSelectedRowsCount()
                End If
                CalculteTotal()
            Case _flxCol.brk_recd_amt
                If Val(FLX_ENTRY.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                    FLX_ENTRY.SetCellCheck(e.Row, _flxCol.sel, CheckEnum.Unchecked)
                    FLX_ENTRY.Item(e.Row, _flxCol.brk_recd_dt) = ""
                Else

                    FLX_ENTRY.SetCellCheck(e.Row, _flxCol.sel, CheckEnum.Checked)
                    FLX_ENTRY.Item(e.Row, _flxCol.brk_recd_dt) = DateTime.Parse(TXT_BROK_RECDT.Text).ToString("dd/MM/yyyy")
                    FLX_ENTRY.Col = _flxCol.page
                End If
                CalculteTotal()
            Case _flxCol.page
                'MOVE TO NEXT ROW
                If Not e.Row = FLX_ENTRY.Rows.Count - 1 Then
                    FLX_ENTRY.Row = e.Row + 1
                    FLX_ENTRY.Col = _flxCol.brk_recd_amt
                Else
                    BTN_SAVE.Focus()
                End If
        End Select

        ' With filter 1, Save stays enabled even with nothing ticked, since saving unticked rows
        ' deletes their brokerage. Otherwise Save needs at least one ticked row.
        If CMB_FILTER.SelectedIndex = 1 Then
            BTN_SAVE.Enabled = True
        Else
            BTN_SAVE.Enabled = GetSelectedRowsCount() > 0
        End If
    End Sub
    ''' <summary>
    ''' Sets one row's brokerage amount to the percentage of its base, rounded to whole units with
    ''' halves away from zero, and stamps the brokerage date. The base is the payment column when
    ''' TS_OnAmount is on, otherwise taxable minus rg. For taxable 10000, rg 500 and 2 percent: 9500
    ''' * 2 / 100 = 190. A base of 2525 at 2 percent gives 50.5, which rounds to 51. A percentage of
    ''' zero or less only shows a warning and leaves the row unchanged.
    ''' </summary>
    Private Sub SetBrokerageAmount(rowindex As Integer)
        Dim brk_perc As Double = TXT_BROK_PERC.EditValue
        ' This call also zeroes the amount and date on every unticked row.
        Dim selected_rows As Integer = GetSelectedRowsCount()
        Dim brokerageamount As Double = 0
        Dim TotalAmount As Double = 0

        Try
            If brk_perc > 0 Then
                'TS_OnAmount.IsOn = false - TAXABLE VALUE (ACCVALUE - RG)
                'TS_OnAmount.IsOn = true  - PAYMENT (RECPAYAMOUNT)
                If TS_OnAmount.IsOn Then
                    TotalAmount = FLX_ENTRY.Item(rowindex, _flxCol.payment)
                Else
                    TotalAmount = FLX_ENTRY.Item(rowindex, _flxCol.accvalue) - FLX_ENTRY.Item(rowindex, _flxCol.rg)
                End If

                brokerageamount = Math.Round((TotalAmount * brk_perc) / 100, 0, MidpointRounding.AwayFromZero)
                FLX_ENTRY.Item(rowindex, _flxCol.brk_recd_amt) = brokerageamount
                FLX_ENTRY.Item(rowindex, _flxCol.brk_recd_dt) = DateTime.Parse(TXT_BROK_RECDT.Text).ToString("dd/MM/yyyy")
            Else
                XtraMessageBox.Show("Invalid brokerage percentage.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetBrokerageAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' With no argument, counts the ticked rows. With a non-zero brok_amt, it instead writes that
    ''' amount and the brokerage date into every ticked row and returns 0. Either way, every
    ''' unticked row has its amount set to 0 and its date cleared. On an error it shows the message
    ''' and returns 0.
    ''' </summary>
    Private Function GetSelectedRowsCount(Optional brok_amt As Double = 0) As Integer
        Dim ret As Integer = 0

        Try
            For I As Integer = 1 To FLX_ENTRY.Rows.Count - 1
                If FLX_ENTRY.GetCellCheck(I, _flxCol.sel) = CheckEnum.Checked Then
                    If brok_amt = 0 Then
                        ret += 1
                    Else
                        FLX_ENTRY.Item(I, _flxCol.brk_recd_amt) = brok_amt
                        FLX_ENTRY.Item(I, _flxCol.brk_recd_dt) = DateTime.Parse(TXT_BROK_RECDT.Text).ToString("dd/MM/yyyy")
                    End If
                Else
                    'clear brokerage amount
                    FLX_ENTRY.Item(I, _flxCol.brk_recd_amt) = 0
                    FLX_ENTRY.Item(I, _flxCol.brk_recd_dt) = ""
                End If
            Next
        Catch ex As Exception
            ret = 0
            XtraMessageBox.Show("[SetBrokerageAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Blocks editing of the listed read-only columns and moves the cursor to where input belongs:
    ''' the tick column when a percentage is set, else the amount column. The tick itself can only
    ''' be changed while the percentage is above zero.
    ''' </summary>
    Private Sub FLX_ENTRY_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_ENTRY.BeforeEdit
        Select Case e.Col
            Case _flxCol.sel
                'sel check box can only be checked when brokerage perc is greater than 0
                e.Cancel = TXT_BROK_PERC.EditValue <= 0
            Case _flxCol.dt, _flxCol.bno, _flxCol.party, _flxCol.city, _flxCol.agent, _flxCol.accvalue, _flxCol.netamt, _flxCol.brk_recd_dt
                e.Cancel = True
                If TXT_BROK_PERC.EditValue > 0 Then
                    FLX_ENTRY.Col = _flxCol.sel
                Else
                    FLX_ENTRY.Col = _flxCol.brk_recd_amt
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Form-wide shortcuts, each firing only with no modifier other than the one named: F5 loads,
    ''' Ctrl+P previews, Ctrl+S saves, F9 closes and Esc goes back from the preview tab.
    ''' </summary>
    Private Sub xtraBrokPayment_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'F5
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If
        'CTRL+P
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.P Then
            BTN_PREVIEW.PerformClick()
        End If
        'CTRL+S
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
        'F9
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        'ESC
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Previews the report, but only from the list tab. It reruns GenerateData with the current
    ''' filters, so it shows stored data rather than unsaved grid edits. It switches to tab 1 only
    ''' when ReportPrint succeeds.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        Dim _printer As GARRETRA.Printer.Printer
        If Not TAB_CTRL.SelectedTabPageIndex = 0 Then
            Exit Sub
        End If
        _printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.REP_BROKEN_ENTRY, 0, MENU_TYPE, _COMPNAYID)
        With _printer
            .ReportLayoutRepxFileName = CMB_LAYOUT.Text
            .ReportLayoutComboboxEdit = CMB_LAYOUT
            .ReportParamSelectedCompanies = CStr(_COMPNAYID)
            .ReportParamDataTable = GenerateData()
            If Not .ReportPrint(Me.MdiParent, PrintMethod.Preview, GARRETRA_PREVIEW, True, 1) Then
                Exit Sub
            End If
        End With

        TAB_CTRL.SelectedTabPageIndex = 1
    End Sub

    ''' <summary>
    ''' Acts only on the preview tab: returns to the list and puts focus on the from date.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If Not TAB_CTRL.SelectedTabPageIndex = 1 Then
            Exit Sub
        End If
        TAB_CTRL.SelectedTabPageIndex = 0
        TXT_FRM_DT.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the percentage box jumps into the grid at the first data row: in the tick column
    ''' when a percentage is set, else in the amount column. With no rows loaded, only the column
    ''' changes.
    ''' </summary>
    Private Sub TXT_BROK_AMT_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_BROK_PERC.KeyDown
        'Enter on brokerage perc text box
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            'move to sel column if brokerage perc > 0
            If TXT_BROK_PERC.EditValue > 0 Then
                FLX_ENTRY.Col = _flxCol.sel
            Else
                FLX_ENTRY.Col = _flxCol.brk_recd_amt
            End If
            If FLX_ENTRY.Rows.Count > 1 Then
                FLX_ENTRY.Focus()
                FLX_ENTRY.Row = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a successful save the filter goes back to 0 and the list reloads, so bills saved with
    ''' a positive amount drop out of it.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If SaveData() Then
            CMB_FILTER.SelectedIndex = 0
            BTN_LOAD.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Walks every grid row. A ticked row is saved through SaveBrokerageData with its amount, date
    ''' and page, plus the screen's current percentage and mode; an unticked row has all brokerage
    ''' rows of its bill deleted. It stops at the first failing row and returns False, leaving the
    ''' rows already written in place. An empty grid returns False, so no reload follows.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim SQL As String = ""
        Dim ret As Boolean = False
        Dim billid As Integer = 0
        Dim brok_amt As Double = 0
        Dim brok_dt As String = ""
        Dim perc As Double = 0
        Dim page As Integer = 0
        Dim IsonAMt As Integer = 0
        Dim _clear_sql As String = ""
        Try
            With FLX_ENTRY
                For i As Integer = 1 To .Rows.Count - 1
                    'INITIALISE
                    billid = Val(.GetDataDisplay(i, _flxCol.billid))
                    If .GetCellCheck(i, _flxCol.sel) = CheckEnum.Checked Then
                        'GET DATA ROW WISE
                        brok_amt = Val(.GetDataDisplay(i, _flxCol.brk_recd_amt))
                        ' A ticked row needs a readable date in its brokerage date cell; an empty
                        ' one makes Parse throw and ends the save through the Catch.
                        brok_dt = DateTime.Parse(.GetDataDisplay(i, _flxCol.brk_recd_dt)).ToString("dd/MM/yyyy")
                        page = Val(.GetDataDisplay(i, _flxCol.page))
                        ' The mode is stored as 1 for the payment basis and 0 for taxable minus
                        ' rg.
                        IsonAMt = IIf(TS_OnAmount.IsOn, 1, 0)
                        'SAVE DATA
                        If Not _DATASAVE.SaveBrokerageData(billid, brok_dt, brok_amt, page, TXT_BROK_PERC.EditValue, IsonAMt, _CONN) Then
                            Return ret
                        Else
                            ret = True
                        End If
                    Else
                        ' The delete carries its own commit in the same statement text.
                        _clear_sql = "delete from brokerage where (billid=" & billid & "); commit;"
                        If Not _COMNFNC.ExecuteQry(_clear_sql, _CONN) Then
                            Return False
                        End If
                        ret = True
                    End If
                Next
            End With
        Catch ex As Exception
            ret = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Recomputes every ticked row on the newly chosen basis and refreshes the totals.
    ''' GetSelectedRowsCount runs first, which zeroes the amount and date on unticked rows.
    ''' </summary>
    Private Sub TS_OnAmount_Toggled(sender As Object, e As EventArgs) Handles TS_OnAmount.Toggled
        Dim brk_perc As Double = TXT_BROK_PERC.EditValue
        Dim selected_rows As Integer = GetSelectedRowsCount()
        Dim brokerageamount As Double = 0
        Dim TotalAmount As Double = 0

        Try
            With FLX_ENTRY
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _flxCol.sel) = CheckEnum.Checked Then
                        SetBrokerageAmount(i)
                    End If
                Next
                CalculteTotal()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[TS_OnAmount_Toggled]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Column indexes of FLX_ENTRY, one field per column. SetCtrl fills them with 0 to 16 in
    ''' display order, with billid, party_head and agent_head last and hidden.
    ''' </summary>
    Public Structure flxCol
        Dim srno As Integer
        Dim sel As Integer
        Dim dt As Integer
        Dim bno As Integer
        Dim party As Integer
        Dim city As Integer
        Dim agent As Integer
        Dim accvalue As Integer
        Dim rg As Integer
        Dim netamt As Integer
        Dim payment As Integer
        Dim brk_recd_dt As Integer
        Dim brk_recd_amt As Integer
        Dim page As Integer
        Dim billid As Integer
        Dim party_head As Integer
        Dim agent_head As Integer
    End Structure
End Class
