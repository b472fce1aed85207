' Runs the agency purchase order entry form over one MySQL connection that the constructor opens
' and every method shares, either through _Services or through direct MySqlCommand calls. xShow
' stores company, user and menu type, then SetCtrls prepares the grids and lists. After that it
' either numbers a new order through AutoGenerations or loads a stored one through
' PrepareToLoadBill. Add/less rows are worked one at a time by CalculateAddLessValue and summed by
' CalculateNETAmount into NET_AMOUNT and ACTUAL_NET_AMOUNT, which SaveData recalculates before
' writing the master, the takacleared flag, the ctrans items and the add/less rows in that order.
' Moving between orders depends on MoveCondition, which both ManagePreNextButns and
' GetNextVoucherID use, and the reservation kept in Tag is released by CloseMe.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations

''' <summary>
''' What the agency purchase order lacks besides its pieces: its constructor and xShow, the add/
''' less grid and the net amount, numbering and moving between orders, the party and grid keys
''' and the save of an order (billmaster, ctrans and bill_add_less_trans under the order's menu
''' type; an order posts nothing to the agency ledger). Its items go to ctrans, where LoadBill-
''' Transactions reads them back and the detail entry's purchase bills read the order's stock
''' (xtraPurchdetails.ClearStock).
''' </summary>
Partial Public Class xtraPurchOrder

    ''' <summary>
    ''' If the connection fails to open, only a message is shown and the form is still built,
    ''' holding a closed _CONN that later calls will use.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _CONFIG = New GARRETRA.Core.ConfigReader
        _COMN_SAVER = New DataSaver
        _COMNFUNC = New comfunc
        EvaluatEv = New ExpressionEv.ComputeExpressions
        _Validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        ' The connection string comes from the same _Services object, so the service calls and the
        ' direct queries in this class reach the same database.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[New]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the order entry as an MDI child: a new order when billid is 0, else that order.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer, ByVal userid As Integer, ByVal menutype As Integer, ByVal acyear As String, Optional ByVal billid As Integer = 0)
        ' These fields must be set before SetCtrls runs, because SetCtrls reads _COMPANYID and
        ' _CONN to fetch the company's decimals and add/less descriptions.
        MdiParent = parant
        _COMPANYID = companyid
        _USERID = userid
        _MENUTYPE = menutype
        _ACYEAR = acyear
        Text = "Agency - Purchase Order"
        ' SetCtrls replaces this "0.00" with a format built from the company's decimals, so this
        ' value only lasts until SetCtrls runs.
        COMPANY_DESIMALS_FORMAT = "0.00"
        ' Both configuration values pass through Val, so a missing or non-numeric tag gives 0.
        _EPTID = CInt(Val(_CONFIG.GetTagValue(ConfigTags.ENTRYPAD_FOR_CASH_BANK_OTHER_LEDGERS, _CONN, 0)))
        _TOTDAYS = CInt(Val(_CONFIG.GetTagValue(ConfigTags.SALES_DAYS, _CONN, 0)))
        SetCtrls()
        ' When SetEntryPad fails, the form closes without being shown. With a billid, the form is
        ' shown only if the order loads, and otherwise CloseMe releases whatever the load
        ' reserved.
        If SetEntryPad() Then
            If billid = 0 Then
                Show()
                AutoGenerations()
                ' With REPEAT_PARTY_ACCOUNT set, a new order starts with the supplier of the
                ' latest order of this company and menu type.
                If REPEAT_PARTY_ACCOUNT Then SetLastBillParty()
                TXT_SUPPLIER.Focus()
            Else
                TXT_BILNO.Tag = billid
                If PrepareToLoadBill() Then
                    Show()
                    AlignGrdCols()
                Else
                    CloseMe()
                End If
            End If
        Else
            CloseMe()
        End If
    End Sub

    Private Sub SetCtrls()
        Try
            TXT_SLIPNO.Text = "0"
            btnNew.Enabled = False
            ' The drive serial is passed with every reservation and release call, together with
            ' the id held in Tag.
            _DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
            GENERATEDBILL = ""
            BILL_MOVE_SELECTED_ACTION = ""
            DTBLE_ADDLESS = New DataTable
            _BCKCOLOR = Color.LightSkyBlue
            _EDITMODE = False
            ' The format has one zero per decimal place. For 2 decimals, Space(2) gives two
            ' spaces, which become "00", so the format is "0.00". For 3 decimals it is "0.000".
            COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(_Services.GetCoDesimalsUsed(_COMPANYID, _CONN)), " ", "0")
            TXT_SUPPLIER.Tag = 0
            LAYOUT_ITM_SUPP.Tag = 0
            TXT_CUSTOMER.Tag = 0
            TXT_BROKER.Tag = 0
            TXT_BIL_DT.Value = Now.Date.ToString("dd/MM/yyyy")
            _DUEDT = Now.Date
            ' The voucher number item shows only when the configuration tag reads exactly "1"; any
            ' other value hides it.
            layCtrlItm_Vhno.Visibility = IIf(_CONFIG.GetTagValue(ConfigTags.SHOW_VHNO_IN_BILL, _CONN, 0) = "1", DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)
            ' These indexes address FLXADDLESS cells by position in CalculateAddLessValue,
            ' CalculateNETAmount and the loaders, so they must match that grid's column order.
            With flxALCols
                .SrNo = 0 : .Description = 1 : .PostInAC = 2 : .RateAmount = 3 : .OnAmount = 4
                .ALAmount = 5 : .OutPut = 6 : .Remarks = 7 : .TransID = 8 : .ACTransID = 9
                .Expression = 10 : .Behavior = 11 : .CalWithBill = 12 : .Kind = 13
                .SourceVal = 14 : .recpay_id = 15
            End With
            AgPurchaseGrids.InitAddLessGrid(FLXADDLESS, _BCKCOLOR)
            flxTotal.AllowEditing = False
            flxTotal.Enabled = False
            cmbTransp.Properties.Items.Clear()
            For Each row As DataRow In _Services.GetTransporterMaster(_CONN).Tables(0).Rows
                cmbTransp.Properties.Items.Add(row("TrnsName").ToString)
            Next
            ' Descriptions are upper-cased and joined with "|", for example "|FREIGHT|DISCOUNT|".
            ' The upper case matches CalculateAddLessValue, which compares descriptions in upper
            ' case.
            Dim list As String = "|"
            DTBLE_ADDLESS = _Services.GetAddLessDescriptionInfo(_COMPANYID, False, _CONN).Tables(0)
            For Each row As DataRow In DTBLE_ADDLESS.Rows
                list &= row("ALDescptn").ToString.ToUpper & "|"
            Next
            FLXADDLESS.Cols(flxALCols.Description).ComboList = list
            InsertNewRowAtLast(FLXADDLESS)
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Val(Tag) turns an empty Tag into 0. Both releases go before _Services.Dispose because they
    ''' call through it. Errors are ignored, and the connection is closed in Finally whatever
    ''' happens.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services.ReleaseVoucherReservation(CInt(Val(Tag)), _DSERIAL, _CONN)
            _Services.ReleaseEditModeReserveations(CInt(Val(Tag)), _DSERIAL, _MENUTYPE, _CONN)
            If Not IsNothing(DTBLE_ADDLESS) Then DTBLE_ADDLESS.Dispose()
            _Services.Dispose()
            Dispose(True)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) AndAlso _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub

    Private Sub xtraPurchOrder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Only plain Ctrl combinations act. Ctrl+PgUp matches the "[Ctrl+PgUp]" shown on btnNext, and
    ''' F9 with no modifier closes the form.
    ''' </summary>
    Private Sub xtraPurchOrder_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso Not e.Shift AndAlso Not e.Alt Then
            Select Case e.KeyCode
                Case Keys.S : btnSave.PerformClick()
                Case Keys.PageUp : If btnNext.Enabled Then btnNext.PerformClick()
                Case Keys.PageDown : If btnPrevious.Enabled Then btnPrevious.PerformClick()
                Case Keys.P : BTN_PRINT.PerformClick()
            End Select
        ElseIf Not e.Control AndAlso Not e.Shift AndAlso Not e.Alt AndAlso e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The totals grid copies each entry column's width and visibility so totals sit under their
    ''' columns. It is skipped when the column counts differ, because the indexes would no longer
    ''' pair up.
    ''' </summary>
    Private Sub AlignGrdCols()
        Try
            If flxEntry.Cols.Count <= 1 OrElse flxEntry.Cols.Count <> flxTotal.Cols.Count Then Exit Sub
            For i As Integer = 0 To flxEntry.Cols.Count - 1
                flxTotal.Cols(i).Width = flxEntry.Cols(i).Width
                flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible
            Next
        Catch ex As Exception
        End Try
    End Sub

#Region "Add/less and net amount"
    Private Function GetAddLessMstEntries(ByVal mRow As Integer) As Boolean
        Return AgPurchaseGrids.FillAddLessRow(FLXADDLESS, DTBLE_ADDLESS, mRow, _BCKCOLOR)
    End Function

    ''' <summary>
    ''' Works out one add/less row from its Expression: the text before the first ";" names the
    ''' base (ONAMOUNT: the gross on row 1, else the output of the row above; AMOUNT: the gross; any
    ''' other text: the amount of the row above with that description). Returns False when the row
    ''' cannot be worked out; the row is then cleared.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' The gross is read from row 0 of flxTotal's Amount column. An Expression needs at least
        ' one ";", so "ONAMOUNT" alone is rejected while "ONAMOUNT;..." is worked.
        Dim gross As Double = Val(flxTotal(0, "Amount"))
        With FLXADDLESS
            Dim parts() As String = Convert.ToString(.Item(mRow, flxALCols.Expression)).Split(";"c)
            If parts.Length < 2 Then
                XtraMessageBox.Show("Invalid Add/Less expression.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Dim onAmount As Double = Val(.GetDataDisplay(mRow, flxALCols.OnAmount))
            Dim prevOut As Double = IIf(mRow > 1, Val(.GetDataDisplay(mRow - 1, flxALCols.OutPut)), gross)
            Dim baseName As String = parts(0).ToUpper
            Dim missing As String = ""
            Select Case baseName
                Case "ONAMOUNT"
                    If gross = 0 Then missing = "Valid Gross Amount"
                    ' A positive base typed in the row is kept. Only an empty or non-positive
                    ' OnAmount is replaced. For example, row 2 with a blank OnAmount and row 1
                    ' output 1050 gets a base of 1050.
                    If onAmount <= 0 Then onAmount = IIf(mRow = 1, gross, prevOut)
                Case "AMOUNT"
                    If gross = 0 Then missing = "Valid Gross Amount"
                    If onAmount <= 0 Then onAmount = gross
                Case Else
                    Dim found As Boolean = False
                    ' The search runs upward from the row above, so the nearest matching
                    ' description wins. A base row placed below the current row is never found.
                    For j As Integer = mRow - 1 To 1 Step -1
                        If .GetDataDisplay(j, flxALCols.Description).ToUpper = baseName Then
                            found = True
                            If onAmount <= 0 Then onAmount = Val(.GetDataDisplay(j, flxALCols.ALAmount))
                            Exit For
                        End If
                    Next
                    If Not found Then missing = parts(0).ToUpper
            End Select
            ' A failed row loses its description, TransID and rate. With TransID 0,
            ' CalculateNETAmount then skips it, so it adds nothing to the net.
            If missing.Length > 0 Then
                XtraMessageBox.Show("Evaluation Failed. " & missing & " required to calculate " & .GetDataDisplay(mRow, flxALCols.Description).ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                .Item(mRow, flxALCols.Description) = ""
                .Item(mRow, flxALCols.TransID) = 0
                .Item(mRow, flxALCols.RateAmount) = 0
                Return False
            End If
            Dim isTDS As Boolean = .GetDataDisplay(mRow, flxALCols.Behavior).ToUpper = "TDS"
            .Item(mRow, flxALCols.OnAmount) = onAmount
            ' OnAmount is written back first so the grid shows the base actually used. The
            ' add/less amount from EvaluatEv is stored as text in the company's decimal format.
            .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(FLXADDLESS, flxTotal, Val(.GetDataDisplay(mRow, flxALCols.RateAmount)), onAmount, parts, mRow, .Item(mRow, flxALCols.Kind), isTDS), COMPANY_DESIMALS_FORMAT)
            ' Only ONAMOUNT rows below row 1 take their output from the previous row's output, so
            ' these rows chain. Every other row works from the gross.
            Dim outBase As Double = IIf(baseName = "ONAMOUNT" AndAlso mRow > 1, prevOut, gross)
            .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(FLXADDLESS, mRow, outBase, Val(.GetDataDisplay(mRow, flxALCols.ALAmount)), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), parts.Length), COMPANY_DESIMALS_FORMAT)
        End With
        Return True
    End Function

    ''' <summary>
    ''' The net amount: the gross of the items with each add/less row added or taken off by its
    ''' behaviour. A row posted in accounts and worked with the bill changes the shown net only,
    ''' not the actual net. Both are rounded to a whole amount when the entry pad says so.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        Try
            ' Each row is worked again before it is summed, so no stale amount is used. For
            ' example, gross 1000 with ADD 50 and LESS 20 gives a net of 1030. If the LESS row is
            ' ticked for posting and CalWithBill is "1", the actual net is 1050. A behaviour not
            ' listed below gets sign 0 and changes neither total.
            Dim net As Double = Val(flxTotal(0, "Amount"))
            Dim actual As Double = net
            With FLXADDLESS
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(r, flxALCols.TransID)) <= 0 Then Continue For
                    If Not CalculateAddLessValue(r) Then Continue For
                    Dim amount As Double = Val(.GetDataDisplay(r, flxALCols.ALAmount))
                    Dim sign As Integer = 0
                    Select Case .GetDataDisplay(r, flxALCols.Behavior).ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS" : sign = 1
                        Case "LESS" : sign = -1
                    End Select
                    net += sign * amount
                    If Not (.GetCellCheck(r, flxALCols.PostInAC) = CheckEnum.Checked AndAlso .GetDataDisplay(r, flxALCols.CalWithBill) = "1") Then actual += sign * amount
                Next
            End With
            ' The rounding difference is applied to both totals. A net of 1030.45 becomes 1030 and
            ' the actual net also drops by 0.45. AwayFromZero turns 1030.5 into 1031.
            If ROUNDOFF_NET_AMT Then
                Dim rounded As Double = Math.Round(net, 0, MidpointRounding.AwayFromZero)
                actual += rounded - net
                net = rounded
            End If
            ' Both amounts are formatted and parsed back, so the stored values carry only the
            ' company's decimals.
            NET_AMOUNT = Val(net.ToString(COMPANY_DESIMALS_FORMAT))
            ACTUAL_NET_AMOUNT = Val(actual.ToString(COMPANY_DESIMALS_FORMAT))
            TXT_NET_AMT.Text = NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT)
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateNETAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "Numbering and moving"
    Private Sub AutoGenerations()
        ' Only the first ";"-separated part of the voucher info is used, and it fills both the
        ' voucher and bill number boxes. An empty first part leaves the form as it is. A Tag of 0
        ' marks the order as new for SaveData.
        Dim parts() As String = _Services.GetVoucherInfo(_MENUTYPE, _COMPANYID, _CONN).Split(";"c)
        If parts.Length > 0 AndAlso parts(0).Length > 0 Then
            TXT_VHNO.Text = parts(0)
            TXT_BILNO.Text = parts(0)
            TXT_BILNO.Tag = 0
            Text = "Agency - Purchase Order [ Voucher " & parts(0) & " ]"
            ManagePreNextButns()
        End If
    End Sub

    Private Function MoveCondition() As String
        ' With CHK_MOVE ticked, moving stays within the current supplier, for example "CoID=1 AND
        ' MenuType=5 AND mnuAcTransID=42". With a supplier Tag of 0, only orders saved with
        ' supplier 0 would match.
        Dim cond As String = "CoID=" & _COMPANYID & " AND MenuType=" & _MENUTYPE
        If CHK_MOVE.Checked Then cond &= " AND mnuAcTransID=" & Val(TXT_SUPPLIER.Tag)
        Return cond
    End Function

    ''' <summary>
    ''' The caption is "New" only when no later voucher exists and an order is being edited.
    ''' btnNext_Click compares against that exact text to decide whether to start a new order.
    ''' Previous is enabled whenever an earlier voucher exists.
    ''' </summary>
    Private Sub ManagePreNextButns()
        Try
            Dim vh As Integer = CInt(Val(TXT_VHNO.Text))
            If _Services.EntryExist("billmaster", MoveCondition() & " AND VoucherNo>" & vh, _CONN, False) > 0 Then
                btnNext.Enabled = True : btnNext.Text = "&Next [Ctrl+PgUp]"
            ElseIf _EDITMODE Then
                btnNext.Enabled = True : btnNext.Text = "&New [Ctrl+PgUp]"
            Else
                btnNext.Enabled = False : btnNext.Text = "&Next [Ctrl+PgUp]"
            End If
            btnPrevious.Enabled = _Services.EntryExist("billmaster", MoveCondition() & " AND VoucherNo<" & vh, _CONN, False) > 0
        Catch ex As Exception
            XtraMessageBox.Show("[ManagePreNextButns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Next takes the smallest VoucherNo above the current one, and previous takes the largest
    ''' below it. For example, at voucher 12 with 10, 11 and 15 stored, next gives 15's id and
    ''' previous gives 11's id. No match or an error returns 0, which callers treat as nothing to
    ''' move to.
    ''' </summary>
    Private Function GetNextVoucherID(Optional ByVal nextvh As Boolean = True) As Integer
        Try
            Using cmd As New MySqlCommand("SELECT TrnasID FROM billmaster WHERE " & MoveCondition() & " AND VoucherNo" & IIf(nextvh, ">", "<") & "@vh ORDER BY VoucherNo " & IIf(nextvh, "", "DESC") & " LIMIT 1;", _CONN)
                cmd.Parameters.AddWithValue("@vh", CInt(Val(TXT_VHNO.Text)))
                Dim id As Object = cmd.ExecuteScalar()
                Return IIf(IsNothing(id) OrElse IsDBNull(id), 0, CInt(Val(Convert.ToString(id))))
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetNextVoucherID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The supplier comes from the order with the highest voucher number. If there is no such
    ''' order, the supplier Tag is unchanged, and the party group is then looked up from whatever
    ''' Tag holds.
    ''' </summary>
    Private Sub SetLastBillParty()
        Try
            Using cmd As New MySqlCommand("SELECT billmaster.mnuAcTransID AS ID, CONCAT(accountmaster.AcName,' [',accountmaster.AcCode,']') AS PARTY " & _
                                          "FROM billmaster INNER JOIN accountmaster ON (accountmaster.TrnasID = billmaster.mnuAcTransID) " & _
                                          "WHERE billmaster.CoID=@co AND billmaster.MenuType=@mt ORDER BY billmaster.VoucherNo DESC LIMIT 1;", _CONN)
                cmd.Parameters.AddWithValue("@co", _COMPANYID)
                cmd.Parameters.AddWithValue("@mt", _MENUTYPE)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    If rd.Read() Then
                        TXT_SUPPLIER.Tag = rd.GetInt32("ID")
                        TXT_SUPPLIER.Text = rd("PARTY").ToString
                    End If
                End Using
            End Using
            LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID(CInt(Val(TXT_SUPPLIER.Tag)), _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[SetLastBillParty]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "Keys"
    Private Sub TXT_SUPPLIER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_SUPPLIER.KeyPress
        ' A "." clears the supplier and its group. Enter with a supplier already chosen just moves
        ' on to the customer. Otherwise a letter seeds the lister with itself, while Space or
        ' Enter seeds it with the current text.
        Dim key As Integer = Asc(e.KeyChar.ToString.ToUpper)
        If key = 46 Then
            e.Handled = True
            TXT_SUPPLIER.Text = "" : TXT_SUPPLIER.Tag = 0 : LAYOUT_ITM_SUPP.Tag = 0
            Exit Sub
        End If
        If Not (key = 13 OrElse key = 32 OrElse (key >= 65 AndAlso key <= 90)) Then Exit Sub
        If key = 13 AndAlso Val(TXT_SUPPLIER.Tag) <> 0 Then TXT_CUSTOMER.Focus() : Exit Sub
        e.Handled = True
        Using lister As New xtraLister(_CONN, True)
            Dim dt As DataTable = lister.xShow(MdiParent, IIf(key >= 65, e.KeyChar.ToString, TXT_SUPPLIER.Text), ACCOUNTTYPES.Suppliers, 0, _COMPANYID, True, 0)
            ' A cancelled or empty lister leaves the previous supplier and the focus in place.
            ' After a choice, the party group is refreshed and supplier-bound moving becomes
            ' available.
            If IsNothing(dt) OrElse dt.Rows.Count = 0 Then Exit Sub
            TXT_SUPPLIER.Text = dt.Rows(0)("PARTY").ToString
            TXT_SUPPLIER.Tag = dt.Rows(0)("P_ID")
        End Using
        LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID(CInt(Val(TXT_SUPPLIER.Tag)), _CONN)
        CHK_MOVE.Enabled = True
        TXT_CUSTOMER.Focus()
    End Sub

    Private Sub TXT_BIL_DT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BIL_DT.KeyPress
        ' Keys.Enter equals 13, so this matches the Enter character. The terms load first, and the
        ' TAB then moves focus on.
        If Asc(e.KeyChar) = Keys.Enter Then
            LoadMultipleTerms()
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub flxEntry_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flxEntry.BeforeEdit
        ' Nothing is typed before a supplier is chosen; on a row without an item only the item
        ' column opens, and columns painted in the locked colour never do.
        If Val(TXT_SUPPLIER.Tag) = 0 Then e.Cancel = True : Exit Sub
        If e.Row = 0 Then Exit Sub
        With flxEntry
            If e.Col <> .Cols("desc1").Index Then
                If Val(.GetDataDisplay(e.Row, "itemcode")) = 0 OrElse .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then e.Cancel = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' The same handler serves both grids. Insert appends a row and Shift+Delete removes rows.
    ''' Escape moves from the item grid to the add/less grid, and from the add/less grid to the
    ''' cases box.
    ''' </summary>
    Private Sub flxEntry_KeyDown(sender As Object, e As KeyEventArgs) Handles flxEntry.KeyDown, FLXADDLESS.KeyDown
        Dim flx As C1FlexGrid = DirectCast(sender, C1FlexGrid)
        If e.KeyCode = Keys.Insert Then InsertNewRowAtLast(flx)
        If e.Shift AndAlso e.KeyCode = Keys.Delete Then RemoveSelectedRows(flx)
        If e.KeyCode = Keys.Escape Then
            If flx Is flxEntry Then FLXADDLESS.Focus() Else txtCases.Select()
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected rows after confirmation and works the totals out again.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1FlexGrid)
        ' A grid holding only its header has nothing to remove. Rows are removed from the bottom
        ' up so that each removal leaves the indexes still to be checked unchanged, and the
        ' current row goes even when it is not selected.
        If flx.Rows.Count <= 1 Then Exit Sub
        If XtraMessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm Remove", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Dim cur As Integer = flx.Row
        For r As Integer = flx.Rows.Count - 1 To 1 Step -1
            If flx.Rows(r).Selected OrElse r = cur Then flx.Rows.Remove(r)
        Next
        SetGrdSrNos(flx)
        ' Item totals are rebuilt before the net, because CalculateNETAmount reads its gross from
        ' flxTotal.
        For r As Integer = 1 To flxEntry.Rows.Count - 1
            EvaluatateFormulaAndTotals(r)
        Next
        If flxEntry.Rows.Count <= 1 Then flxTotal.Clear(ClearFlags.Content)
        CalculateNETAmount(True)
    End Sub

    ''' <summary>
    ''' Space, Enter or a letter on the item column opens the product lister; the chosen item
    ''' fills the row (quantities are never taken from the lister, a typed rate is kept).
    ''' </summary>
    Private Sub flxEntry_KeyPress(sender As Object, e As KeyPressEventArgs) Handles flxEntry.KeyPress
        With flxEntry
            If .Col <> .Cols("desc1").Index OrElse Val(TXT_SUPPLIER.Tag) = 0 Then Exit Sub
            Dim key As Integer = Asc(e.KeyChar.ToString.ToUpper)
            ' Digits open the lister here as well, unlike the supplier box. Enter or Space seeds
            ' it with the cell's text, and any other accepted key with that key.
            If Not (key = 13 OrElse key = 32 OrElse (key >= 65 AndAlso key <= 90) OrElse (key >= 48 AndAlso key <= 57)) Then Exit Sub
            e.Handled = True
            Using lister As New GARRETRA.Listers.xtraProLister(_CONN, _PARTYWISE_ITEMS)
                Dim dt As DataTable = lister.xShow(MdiParent, IIf(key = 13 OrElse key = 32, .GetDataDisplay(.Row, .Col), e.KeyChar.ToString), _COMPANYID, Val(TXT_SUPPLIER.Tag), Val(LAYOUT_ITM_SUPP.Tag), RateType.PURCHASE, "0")
                If IsNothing(dt) OrElse dt.Rows.Count = 0 Then Exit Sub
                For Each c As DataColumn In dt.Columns
                    If Not IsColumnExisted(c.ColumnName) Then Continue For
                    Select Case c.ColumnName.ToUpper
                        Case "PCS", "QTY"
                        Case "RATE" : If Val(.GetDataDisplay(.Row, c.ColumnName)) = 0 Then .Item(.Row, c.ColumnName) = dt.Rows(0)(c)
                        ' Only the first letter of the unit is kept, upper-cased, and only when
                        ' the cell is empty. For example, "kg" becomes "K".
                        Case "PER" : If .GetDataDisplay(.Row, c.ColumnName).Trim.Length = 0 Then .Item(.Row, c.ColumnName) = Mid(dt.Rows(0)(c).ToString, 1, 1).ToUpper
                        Case Else : .Item(.Row, c.ColumnName) = dt.Rows(0)(c)
                    End Select
                Next
            End Using
            Dim nextCol As Integer = MoveToNextCol(flxEntry, .Row, .Col)
            If nextCol > 0 Then .Col = nextCol
        End With
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' The form resets for a new order only after a successful save. A failed save leaves
    ''' everything on screen.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If SaveData() Then PrepareToNewBill()
    End Sub

    ''' <summary>
    ''' Only rows whose DESC1 has text are counted, and a column missing from the grid totals 0.
    ''' </summary>
    Private Function GetColumnTotal(ByVal colName As String) As Double
        Dim total As Double = 0
        If FindColumn(colName) < 0 Then Return 0
        For r As Integer = 1 To flxEntry.Rows.Count - 1
            If flxEntry.GetDataDisplay(r, "DESC1").Trim.Length > 0 Then total += Val(flxEntry.GetDataDisplay(r, colName))
        Next
        Return total
    End Function

    ''' <summary>
    ''' Saves the order on the screen; an edited order is written again under its own id and
    ''' voucher number. CHK_CLEARSTK marks the order cleared (takacleared), so purchases
    ''' no longer draw on it.
    ''' </summary>
    Private Function SaveData() As Boolean
        Try
            If Val(TXT_SUPPLIER.Tag) = 0 OrElse Val(TXT_CUSTOMER.Tag) = 0 Then
                XtraMessageBox.Show("Select a valid supplier and customer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If Not IsDate(TXT_BIL_DT.Value) Then
                XtraMessageBox.Show("Order date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim gross As Double = GetColumnTotal("amount")
            If gross <= 0 OrElse Not ValBillEntryRow() Then
                If gross <= 0 Then XtraMessageBox.Show("Enter the items of the order.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            CalculateNETAmount(True)
            Cursor = Cursors.WaitCursor
            Dim billid As Integer = CInt(Val(TXT_BILNO.Tag))
            Dim vhno As Integer = CInt(Val(TXT_VHNO.Text))
            Dim billDate As Date = CDate(TXT_BIL_DT.Value)
            ' An existing order has its status values taken out before the master is rewritten,
            ' and they are put back after it. Parts 3 and 0 also go into the master save. A new
            ' order is sent with voucher number 0, and the PrepareToNewBill that follows a
            ' successful save numbers the form again.
            Dim status() As String = {"0", "0", "", "0"}
            If billid > 0 Then
                status = AgPurchaseGrids.TakeOutBillMaster(billid, _CONN)
            Else
                vhno = 0
            End If
            ' The due date is the order date plus the pay days plus dhara times _TOTDAYS. For
            ' example, 30 pay days, dhara 2 and _TOTDAYS 15 give a due date 60 days after the
            ' order date.
            billid = _COMN_SAVER.SaveShortBillMaster(billid, vhno, _COMPANYID, _MENUTYPE, CInt(Val(TXT_SUPPLIER.Tag)), CInt(Val(TXT_CUSTOMER.Tag)), TXT_BILNO.Text.Trim, billDate, _
                                                   cmbTransp.Text, "", billDate, txtCases.Text, txtRemarks.Text, NET_AMOUNT, _USERID, Now.Date, txtDest.Text, CMBTerms.Text, _
                                                   CInt(GetColumnTotal("pcs")), GetColumnTotal("qty"), cmbItems.Text, gross, ACTUAL_NET_AMOUNT, TXT_DHARA.Text, CInt(Val(TXT_SDAYS.Text)), _
                                                   billDate.AddDays(Val(TXT_SDAYS.Text) + Val(TXT_DHARA.Text) * _TOTDAYS), 0, "", billDate, CInt(Val(TXT_BROKER.Tag)), status(3), status(0), 0, billDate, _EPTID, _CONN, ORTIME:=Now.ToString("HH:mm:ss"))
            If billid <= 0 Then Return False
            TXT_BILNO.Tag = billid
            TXT_VHNO.Text = vhno
            AgPurchaseGrids.PutBackBillStatus(billid, status, _CONN)
            ' takacleared is written on its own after the master save. LoadBillMaster shows any
            ' non-zero value as a ticked CHK_CLEARSTK.
            Using cmd As New MySqlCommand("UPDATE billmaster SET takacleared=@clr WHERE TrnasID=@id;", _CONN)
                cmd.Parameters.AddWithValue("@clr", IIf(CHK_CLEARSTK.Checked, "1", "0"))
                cmd.Parameters.AddWithValue("@id", billid)
                cmd.ExecuteNonQuery()
            End Using
            ' Items go to ctrans before the add/less rows. A failure at either step returns False,
            ' so btnSave_Click keeps the form as it is.
            If Not _COMN_SAVER.SaveBillTransactions(billid, flxEntry, _COMPANYID, _MENUTYPE, billDate, CInt(Val(TXT_SUPPLIER.Tag)), Val(TXT_DHARA.Text), True, _PARTYWISE_ITEMS, CInt(Val(LAYOUT_ITM_SUPP.Tag)), _CONN, "ctrans") Then Return False
            Return _COMN_SAVER.SaveBillAddLessTransactions(billid, FLXADDLESS, _COMPANYID, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            Cursor = Cursors.Default
        End Try
    End Function
#End Region

End Class
