' Shows a per-product stock ledger inside an MDI parent. The form calls a stored procedure for the
' chosen companies, products and date range, then lays the returned movement rows out in a
' FlexGrid, grouped by item, with a running balance. Control flows from the load button into
' GenerateReport. GenerateReport calls SetData to rebuild the grid columns, then WriteToGrid to
' add a header, detail rows and a total row for each item, then SetReportTotal to sum those item
' totals into the separate one-row total grid. The stock-on combo decides whether the piece
' columns or the quantity columns are shown and summed. One MySQL connection is opened in the
' constructor, shared by every query, and closed by CloseMe.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Public Class xtraProdLedger
    Dim _SERVICES As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and used by the validator, the combo binders and the report
    ''' query, so it must stay open for the form's whole life.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _CMN As GARRETRA.Common.comfunc
    Dim _CMNCTRLBND As GARRETRA.Common.ControlBindings
    Dim _COMPANYID As Integer
    Dim _VALIDATOR As GARRETRA.Validators.verify
    Dim _USERID As Integer
    Dim _ITEMID As Integer
    Dim _FROMDT As Date
    Dim _TODT As Date
    ''' <summary>
    ''' Initial selected index for CMB_STKON. Index 0 works in pieces (INW_PCS/OUT_PCS); any other
    ''' index works in quantities (INW_QTY/OUT_QTY).
    ''' </summary>
    Dim _VALUEIN As Integer
    ''' <summary>
    ''' Reset and given typed columns in SetData, and disposed in CloseMe.
    ''' </summary>
    Dim _REPORTTBLE As DataTable
    ''' <summary>
    ''' Running balance shared by WriteToGrid, which zeroes it for each item, and SetDetail, which
    ''' adds each row's in-minus-out to it.
    ''' </summary>
    Dim _BALANCE As Double = 0
#Region "----------------------------------------Start Up Functions----------------------------------------"
    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form before
    ''' the caller ever reaches xShow.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _REPORTTBLE = New DataTable
        _SERVICES = New RaldaDor.Services.Fetch(databasename)
        _CMN = New GARRETRA.Common.comfunc
        _CMNCTRLBND = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        _CONN = New MySqlConnection(_SERVICES.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Entry point after construction. When LoadFromStockReport is true, pCompanyID replaces
    ''' COMPANYID, and the item and dates are kept so InitializeCtrls can preselect them. Either way
    ''' the form is shown only if the controls initialise without error; otherwise it is disposed.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal COMPANYID As Integer, ByVal USERID As Integer, ByVal LoadFromStockReport As Boolean, Optional ByVal ItemID As Integer = 0, Optional ByVal FrmDate As Date = Nothing, Optional ByVal ToDate As Date = Nothing, Optional pCompanyID As Integer = 0, Optional ByVal VALUEIN As Integer = 0)
        Me.MdiParent = parant
        Me.Text = "Product Ledger"
        _COMPANYID = COMPANYID
        _USERID = USERID
        _VALUEIN = VALUEIN
        If LoadFromStockReport Then
            _COMPANYID = pCompanyID
            _ITEMID = ItemID
            _FROMDT = FrmDate
            _TODT = ToDate
            If InitializeCtrls(LoadFromStockReport) Then
                Me.Show()
            Else
                CloseMe()
            End If
        Else
            If InitializeCtrls(False) Then
                Me.Show()
            Else
                CloseMe()
            End If
        End If
    End Sub

#Region "---------------------------------------Sub Procedures--------------------------------------------"
    ''' <summary>
    ''' Fills the date boxes with the company period start and end and binds the company and product
    ''' checked combos. Only after that are the stock-report values applied, so they override the
    ''' defaults. Returns False, after showing the error, if any step throws.
    ''' </summary>
    Private Function InitializeCtrls(ByVal LoadfromStock As Boolean) As Boolean
        InitializeCtrls = False
        Try
            TABCTRL.TabStop = False
            TABCTRL.SelectedTabPageIndex = 0
            ' Both grids start empty; SetData builds their columns on the first load.
            FLX_TOTL.Rows.Count = 0
            FLX_LEDGR.Rows.Count = 0
            ' An out-of-range _VALUEIN makes this assignment throw, which makes InitializeCtrls
            ' fail and the form close.
            CMB_STKON.SelectedIndex = _VALUEIN
            TABCTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.True
            TABCTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
            TXT_DT_FROM.Value = _VALIDATOR.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
            TXT_DT_TO.Value = _VALIDATOR.GetCompanyPediodEnd(_COMPANYID, _CONN, 0, "")
            _CMNCTRLBND.SetCompanyCheckedCmbList(CMB_COMPANY, _COMPANYID, _CONN, _USERID, "", False, True, "")
            _CMNCTRLBND.SetItemCheckedCmbList(CMB_PRODUCT, _CONN, "")
            If LoadfromStock Then
                TXT_DT_FROM.Value = _FROMDT
                TXT_DT_TO.Value = _TODT
                CMB_PRODUCT.SetEditValue(_ITEMID)
            End If
            Return True
        Catch ex As Exception
            InitializeCtrls = False
            XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Shared teardown for a failed start and for FormClosing. The connection close sits in
    ''' Finally, so it runs even if disposing the table or the form throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _REPORTTBLE.Dispose()
            _VALIDATOR = Nothing
            _SERVICES = Nothing
            _CMN = Nothing
            _CMNCTRLBND = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
#End Region
    Private Sub xtraStkRepKLKTA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        ' Only moves back from the second tab page, then returns focus to the from-date box.
        If TABCTRL.SelectedTabPageIndex = 1 Then
            TABCTRL.SelectedTabPageIndex = 0
            TXT_DT_FROM.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The wait cursor covers the whole query and grid build. Focus moves to the ledger only when a
    ''' report was actually produced.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        Cursor = Cursors.WaitCursor
        If GenerateReport() Then
            FLX_LEDGR.Select()
            FLX_LEDGR.Focus()
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns True only when rows came back and SetData succeeded. The load, preview, back and
    ''' voucher buttons are disabled for the duration and re-enabled in Finally, whatever the
    ''' outcome.
    ''' </summary>
    Private Function GenerateReport() As Boolean
        GenerateReport = False
        Dim DtaTble As DataTable
        DtaTble = New DataTable
        Dim periodStart As Date
        Dim period As String
        Dim WHERE_STR As String
        periodStart = _VALIDATOR.GetCompanyPediodStart(_COMPANYID, _CONN, 0, "")
        ' The period text is sent to the procedure as a display string, for example 01/04/2023 to
        ' 31/03/2024. Date.Parse throws here, outside the Try, if a date box holds text that
        ' cannot be parsed.
        period = Date.Parse(TXT_DT_FROM.Text).ToString("dd/MM/yyyy") & " to " & Date.Parse(TXT_DT_TO.Text).ToString("dd/MM/yyyy")

        ' The always-true (0=0) lets GetWhere return nothing or a series of "and ..." clauses, and
        ' the result is still valid SQL.
        WHERE_STR = " where (0=0) " & GetWhere()
        Try
            BTN_LOAD.Enabled = False
            BTN_PREVIEW.Enabled = False
            BTN_BACK.Enabled = False
            BTN_LOD_VHER.Enabled = False
            FLX_LEDGR.Select()
            FLX_LEDGR.Focus()
            Me.Refresh()
            Using da As New MySqlDataAdapter("REP_PRO_LEDGER", _CONN)
                ' The command timeout is tied to the connection's own timeout setting.
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("pREPTILE", "PRODUCT LEDGER")
                da.SelectCommand.Parameters.AddWithValue("pPERIOD", period)
                da.SelectCommand.Parameters.AddWithValue("pWHERE", WHERE_STR)
                da.SelectCommand.Parameters.AddWithValue("pHAVING", "")
                da.SelectCommand.Parameters.AddWithValue("pGROUPBY", "")

                ' The procedure sorts rows by date and voucher number. WriteToGrid keeps this
                ' order within each item, so the running balance follows the date order.
                da.SelectCommand.Parameters.AddWithValue("pORDERBY", " order by BDT,VHNO ")

                da.SelectCommand.Parameters.AddWithValue("pFROMDT", Date.Parse(TXT_DT_FROM.Text))
                da.SelectCommand.Parameters.AddWithValue("pTODT", Date.Parse(TXT_DT_TO.Text))
                da.SelectCommand.Parameters.AddWithValue("pTABLE", "btrans")
                da.Fill(DtaTble)
            End Using
            ' An empty result leaves the previous grid contents in place and only shows a warning.
            If DtaTble.Rows.Count > 0 Then
                If SetData(DtaTble) Then
                    WriteToGrid(DtaTble)
                    SetReportTotal()
                    GenerateReport = True
                End If
            Else
                XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            GenerateReport = False
            XtraMessageBox.Show("[GenerateReport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DtaTble.Dispose()
            BTN_LOAD.Enabled = True
            BTN_PREVIEW.Enabled = True
            BTN_BACK.Enabled = True
            BTN_LOD_VHER.Enabled = True
            Me.Refresh()
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds both grids' columns from the result set. Known column names get a caption, a width
    ''' and a number format; any other column is added hidden. Two hidden marker columns, ETYPE and
    ''' MTYPE, are then appended. The piece columns are visible only when CMB_STKON index is 0, and
    ''' the quantity columns only otherwise, so exactly one in/out pair shows at a time.
    ''' </summary>
    Private Function SetData(ByVal daTble As DataTable) As Boolean
        SetData = False
        Dim ColIndex As Integer = 0
        Dim Width As Integer = 0
        ' "0" gives whole pieces and "0.000" gives quantities to three decimals; the format
        ' applies to the in, out and balance columns.
        Dim formate As String = IIf(CMB_STKON.SelectedIndex = 0, "0", "0.000")
        Try
            _REPORTTBLE.Reset()
            FLX_TOTL.AllowEditing = False
            With FLX_LEDGR
                .Styles.Normal.Border.Color = _CMN.GetVisualGridBoarderColour
                .AllowSorting = AllowSortingEnum.None
                .AllowEditing = False
                .AllowMerging = AllowMergingEnum.Free
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                ' Grid columns take the result's column names and order. SetDetail later looks
                ' values up by these names and computes BALANCE from the in/out cells of the same
                ' row. The in/out columns therefore need to come before BALANCE in the procedure's
                ' output.
                For Each DtaColum As DataColumn In daTble.Columns
                    ColIndex = .Cols.Add().Index
                    .Cols(ColIndex).Name = DtaColum.ColumnName
                    Select Case DtaColum.ColumnName.ToUpper
                        Case "COM_SHRT"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(String))
                            .Cols(ColIndex).Caption = "COM"
                            .Cols(ColIndex).Width = 40
                        Case "BDT"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Date))
                            .Cols(ColIndex).Caption = "DATE"
                            .Cols(ColIndex).Width = 75
                        Case "VHNO"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Integer))
                            .Cols(ColIndex).Caption = "VHNO"
                            .Cols(ColIndex).Width = 60
                            .Cols(ColIndex).Format = "0"
                        Case "BNO"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(String))
                            .Cols(ColIndex).Caption = "BILL"
                            .Cols(ColIndex).Width = 70
                        Case "MENU_TYPE"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(String))
                            .Cols(ColIndex).Caption = "TYPE"
                            .Cols(ColIndex).Width = 50
                        Case "PARTY_NAME"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(String))
                            .Cols(ColIndex).Caption = "PARTY"
                            .Cols(ColIndex).Width = 70
                        Case "INW_PCS"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Double))
                            .Cols(ColIndex).Caption = "INWARD"
                            .Cols(ColIndex).Width = 90
                            .Cols(ColIndex).DataType = GetType(Integer)
                            .Cols(ColIndex).Format = formate
                            .Cols(ColIndex).Visible = IIf(CMB_STKON.SelectedIndex = 0, True, False)
                        Case "OUT_PCS"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Double))
                            .Cols(ColIndex).Caption = "OUTWARD"
                            .Cols(ColIndex).Width = 90
                            .Cols(ColIndex).DataType = GetType(Integer)
                            .Cols(ColIndex).Format = formate
                            .Cols(ColIndex).Visible = IIf(CMB_STKON.SelectedIndex = 0, True, False)
                        Case "INW_QTY"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Double))
                            .Cols(ColIndex).Caption = "INWARD"
                            .Cols(ColIndex).Width = 90
                            .Cols(ColIndex).DataType = GetType(Double)
                            .Cols(ColIndex).Format = formate
                            .Cols(ColIndex).Visible = IIf(CMB_STKON.SelectedIndex <> 0, True, False)
                        Case "OUT_QTY"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Double))
                            .Cols(ColIndex).Caption = "OUTWARD"
                            .Cols(ColIndex).Width = 90
                            .Cols(ColIndex).DataType = GetType(Double)
                            .Cols(ColIndex).Format = formate
                            .Cols(ColIndex).Visible = IIf(CMB_STKON.SelectedIndex <> 0, True, False)
                        Case "BALANCE"
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Double))
                            .Cols(ColIndex).Caption = "BALANCE"
                            .Cols(ColIndex).Width = 90
                            If CMB_STKON.SelectedIndex = 0 Then
                                .Cols(ColIndex).DataType = GetType(Integer)
                            Else
                                .Cols(ColIndex).DataType = GetType(Double)
                            End If
                            .Cols(ColIndex).Format = formate
                        Case Else
                            _REPORTTBLE.Columns.Add(DtaColum.ColumnName, GetType(Object))
                            .Cols(ColIndex).Caption = DtaColum.ColumnName
                            .Cols(ColIndex).Width = 10
                            .Cols(ColIndex).Visible = False
                    End Select
                Next
                ' ETYPE marks each ledger row as a detail row ("D") or an item total row ("T").
                ' SetReportTotal relies on that marker to find the rows to add up.
                ColIndex = .Cols.Add().Index
                .Cols(ColIndex).Name = "ETYPE"
                .Cols(ColIndex).Caption = "ETYPE"
                .Cols(ColIndex).Name = "ETYPE"
                .Cols(ColIndex).Visible = False

                ' MTYPE keeps the numeric menu type, while the visible MENU_TYPE column shows a
                ' two-letter code.
                ColIndex = .Cols.Add().Index
                .Cols(ColIndex).Name = "MTYPE"
                .Cols(ColIndex).Caption = "MTYPE"
                .Cols(ColIndex).Name = "MTYPE"
                .Cols(ColIndex).Visible = False

                ' The total grid gets one unfixed row and mirrors every ledger column's
                ' visibility, width, name, type and format, so its figures line up under the
                ' ledger columns.
                FLX_TOTL.Rows.Count = 1
                FLX_TOTL.Rows.Fixed = 0
                FLX_TOTL.Cols.Count = .Cols.Count
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not .Cols(i).Name.ToUpper = "PARTY_NAME" Then
                            Width = Width + .Cols(i).Width
                        End If
                    End If
                    FLX_TOTL.Cols(i).Visible = .Cols(i).Visible
                    FLX_TOTL.Cols(i).Width = .Cols(i).Width
                    FLX_TOTL.Cols(i).Name = .Cols(i).Name
                    FLX_TOTL.Cols(i).DataType = .Cols(i).DataType
                    FLX_TOTL.Cols(i).Format = .Cols(i).Format
                Next
                ' PARTY_NAME fills the leftover width. With a grid 800 wide and the other visible
                ' columns summing to 565 (40+75+60+70+50+90+90+90), it gets 800-565-20 = 215. If
                ' the result has no PARTY_NAME column this throws, and SetData returns False.
                .Cols("PARTY_NAME").Width = .Width - Width - 20
                FLX_TOTL.Cols("PARTY_NAME").Width = .Cols("PARTY_NAME").Width
            End With
            Return True
        Catch ex As Exception
            SetData = False
            XtraMessageBox.Show("[SetData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Groups the rows by ITEM. Distinct item values are taken in sorted order, and each item gets
    ''' a header row, its detail rows and a total row. BeginUpdate and EndUpdate bracket the whole
    ''' loop so the grid repaints once.
    ''' </summary>
    Private Function WriteToGrid(ByVal daTble As DataTable) As Boolean
        WriteToGrid = False
        Dim iHeader As Integer = 0
        Dim selectedRws() As DataRow
        Dim distTable As DataTable
        distTable = New DataTable
        Try
            FLX_LEDGR.BeginUpdate()
            daTble.DefaultView.Sort = "ITEM"
            distTable = daTble.DefaultView.ToTable(True, "ITEM")
            For Each Rw As DataRow In distTable.Rows
                ' Zeroing here makes each item's running balance start from 0 rather than carrying
                ' on from the previous item.
                _BALANCE = 0
                ' Rows with a blank ITEM get no header or details.
                If Rw.Item("ITEM").ToString.Trim.Length > 0 Then
                    iHeader = SetItemHeader(Rw!ITEM)
                    ' Single quotes in the item name are doubled so the name can sit inside the
                    ' quoted Select filter. For example, O'Brien becomes 'O''Brien'.
                    selectedRws = daTble.Select("ITEM='" & Rw.Item("ITEM").ToString.Replace("'", "''") & "'")
                    If selectedRws.Length > 0 Then
                        SetDetail(selectedRws, iHeader)
                    End If
                End If
            Next
            WriteToGrid = True
        Catch ex As Exception
            WriteToGrid = False
            XtraMessageBox.Show("[WriteToGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            distTable.Dispose()
            selectedRws = Nothing
            FLX_LEDGR.EndUpdate()
        End Try
    End Function

    ''' <summary>
    ''' Appends a row carrying the item name in columns 0 to 8. With free merging at grid level and
    ''' merging allowed on this row, those equal cells show as one band. The whole row is shaded
    ''' grey in bold. Returns the new row index, or 0 if adding it failed.
    ''' </summary>
    Private Function SetItemHeader(ByVal ItemName As String) As Integer
        SetItemHeader = 0
        Try
            With FLX_LEDGR
                SetItemHeader = .Rows.Add().Index
                For j As Integer = 0 To 8
                    .Item(SetItemHeader, j) = ItemName
                Next
                .Rows(SetItemHeader).AllowMerging = True
                .GetCellRange(SetItemHeader, 0, SetItemHeader, .Cols.Count - 1).StyleNew.BackColor = Color.LightGray
                .GetCellRange(SetItemHeader, 0, SetItemHeader, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetItemHeader]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends one grid row for each data row straight after the header at iRowIndex. The first
    ''' detail row is therefore iRowIndex+1, which holds only because the header is the last row
    ''' added. The item total row is added once all columns are filled.
    ''' </summary>
    Private Sub SetDetail(ByVal dtaRow() As DataRow, ByVal iRowIndex As Integer)
        Dim RowIdeX As Integer = iRowIndex
        Dim StartRow As Integer = 0
        Dim EndRow As Integer = 0
        Try
            With FLX_LEDGR
                .Rows.Add(dtaRow.Length)
                For Row As Integer = 0 To dtaRow.Length - 1
                    RowIdeX = RowIdeX + 1
                    ' StartRow is captured once, at the first detail row, and together with EndRow
                    ' gives SetItemTotal its range.
                    If StartRow = 0 Then StartRow = RowIdeX
                    For Cols As Integer = 0 To .Cols.Count - 1
                        Select Case .Cols(Cols).Name.ToUpper
                            Case "BALANCE"
                                If CMB_STKON.SelectedIndex = 0 Then
                                    ' Reads this row's in and out cells as already written to the
                                    ' grid. With inward 10 then outward 4 on the next row, the
                                    ' balance shows 10 and then 6.
                                    _BALANCE += Val(.GetDataDisplay(RowIdeX, "inw_pcs")) - Val(.GetDataDisplay(RowIdeX, "out_pcs"))
                                    .Item(RowIdeX, Cols) = _BALANCE.ToString("0")
                                Else
                                    _BALANCE += Val(.GetDataDisplay(RowIdeX, "inw_qty")) - Val(.GetDataDisplay(RowIdeX, "out_qty"))
                                    .Item(RowIdeX, Cols) = _BALANCE.ToString("0.000")
                                End If

                            Case "ETYPE"
                                .Item(RowIdeX, Cols) = "D"
                            Case "MTYPE"
                                ' MTYPE is filled from the data row's MENU_TYPE value directly. It
                                ' does not depend on the MENU_TYPE grid cell, so column order does
                                ' not matter for it.
                                .Item(RowIdeX, Cols) = Val(dtaRow(Row)!MENU_TYPE)
                            Case "MENU_TYPE"
                                Dim mCode As Double
                                ' Maps the numeric menu type to a two-letter code by range. For
                                ' example, 150 gives PU, 250 gives SA, 601 alone gives PR, 1150
                                ' gives GP, and a value in no listed range (such as 500) gives OT.
                                mCode = Val(dtaRow(Row).Item(.Cols(Cols).Name))
                                If mCode >= 100 And mCode <= 199 Then
                                    .Item(RowIdeX, Cols) = "PU"
                                ElseIf mCode >= 200 And mCode <= 299 Then
                                    .Item(RowIdeX, Cols) = "SA"
                                ElseIf mCode >= 601 And mCode <= 601 Then
                                    .Item(RowIdeX, Cols) = "PR"
                                ElseIf mCode >= 700 And mCode <= 799 Then
                                    .Item(RowIdeX, Cols) = "SR"
                                ElseIf mCode >= 800 And mCode <= 899 Then
                                    .Item(RowIdeX, Cols) = "DN"
                                ElseIf mCode >= 900 And mCode <= 999 Then
                                    .Item(RowIdeX, Cols) = "CN"
                                ElseIf mCode >= 1100 And mCode <= 1199 Then
                                    .Item(RowIdeX, Cols) = "GP"
                                ElseIf mCode >= 3200 And mCode <= 3299 Then
                                    .Item(RowIdeX, Cols) = "MO"
                                ElseIf mCode >= 4100 And mCode <= 4199 Then
                                    .Item(RowIdeX, Cols) = "MI"
                                ElseIf mCode >= 5200 And mCode <= 5299 Then
                                    .Item(RowIdeX, Cols) = "JI"
                                ElseIf mCode >= 6100 And mCode <= 6199 Then
                                    .Item(RowIdeX, Cols) = "JR"
                                Else
                                    .Item(RowIdeX, Cols) = "OT"
                                End If

                            Case Else
                                ' All other grid columns come from the result set, so the lookup
                                ' by column name finds them. ETYPE and MTYPE are handled by the
                                ' cases above.
                                .Item(RowIdeX, Cols) = dtaRow(Row).Item(.Cols(Cols).Name)
                        End Select
                    Next
                Next
                EndRow = RowIdeX
                SetItemTotal(StartRow, EndRow)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetDetail]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a total row under the item's details. The in/out columns hold the sum over
    ''' StartRow..EndRow, and BALANCE takes the closing balance from EndRow rather than a sum. For
    ''' example, rows with inward 10 and outward 4 give totals of 10, 4 and 6. The row is marked "T"
    ''' and styled grey and bold.
    ''' </summary>
    Private Function SetItemTotal(ByVal StartRow As Integer, ByVal EndRow As Integer) As Integer
        SetItemTotal = 0
        Dim CellValue As Double = 0
        Try
            With FLX_LEDGR
                SetItemTotal = .Rows.Add().Index
                For Cols As Integer = 0 To .Cols.Count - 1
                    CellValue = 0
                    For Rw As Integer = StartRow To EndRow
                        Select Case .Cols(Cols).Name.ToUpper
                            Case "INW_PCS", "OUT_PCS", "INW_QTY", "OUT_QTY"
                                CellValue = CellValue + Val(.GetDataDisplay(Rw, Cols))
                            Case "BALANCE"
                                CellValue = Val(.GetDataDisplay(EndRow, Cols))
                                ' The balance needs only the last row, so the row loop is left
                                ' after the first pass for this column.
                                GoTo ItemTotal
                        End Select
                    Next
ItemTotal:

                    Select Case .Cols(Cols).Name.ToUpper
                        Case "INW_PCS", "OUT_PCS", "INW_QTY", "OUT_QTY", "BALANCE"
                            .Item(SetItemTotal, Cols) = CellValue
                        Case Else
                            .Item(SetItemTotal, Cols) = ""
                    End Select
                Next
                .Item(SetItemTotal, "ETYPE") = "T"
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Horizontal
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.Border.Color = Color.Black
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.BackColor = Color.LightGray
                .GetCellRange(SetItemTotal, 0, SetItemTotal, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetItemTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fills row 0 of the total grid with the sum, over every row marked "T", of the in, out and
    ''' balance columns. For two items closing at 6 and 3, the balance total is 9. Returns 0, the
    ''' row index it writes to.
    ''' </summary>
    Private Function SetReportTotal() As Integer
        SetReportTotal = 0
        Dim CellValue As Double = 0
        Dim qtyTotal As Double = 0
        Dim pcsTotal As Double = 0
        Try
            With FLX_LEDGR
                For Cols As Integer = 0 To .Cols.Count - 1
                    CellValue = 0
                    For Rw As Integer = 0 To .Rows.Count - 1
                        If .GetDataDisplay(Rw, "ETYPE") = "T" Then
                            Select Case .Cols(Cols).Name.ToUpper
                                Case "INW_PCS", "OUT_PCS", "INW_QTY", "OUT_QTY", "BALANCE"
                                    CellValue = CellValue + Val(.GetDataDisplay(Rw, Cols))
                            End Select
                        End If
                    Next

                    Select Case .Cols(Cols).Name.ToUpper
                        Case "INW_PCS", "OUT_PCS", "INW_QTY", "OUT_QTY", "BALANCE"
                            FLX_TOTL.Item(SetReportTotal, Cols) = CellValue
                        Case Else
                            FLX_TOTL.Item(SetReportTotal, Cols) = " "
                    End Select
                Next
                FLX_TOTL.GetCellRange(0, 0, 0, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetReportTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region
#Region "-------------------------------------All Functions-----------------------------------------------"

    ''' <summary>
    ''' Builds "and ..." clauses for GenerateReport's WHERE string. A clause is added only when the
    ''' combo shows some text, and the combo's EditValue is placed inside an IN list. With nothing
    ''' checked in either combo the string is empty, so no company or item filter is applied.
    ''' </summary>
    Private Function GetWhere() As String
        GetWhere = ""
        Dim mstr As String = ""
        Try
            If CMB_COMPANY.Text.Trim.Length > 0 Then mstr = mstr & "and (btrans.companyid in (" & CMB_COMPANY.EditValue & ")) "
            If CMB_PRODUCT.Text.Trim.Length > 0 Then mstr = mstr & "and (btrans.itemcode in (" & CMB_PRODUCT.EditValue & ")) "
            GetWhere = mstr
        Catch ex As Exception
            GetWhere = ""
            XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Keyboard shortcuts for the buttons. Plain F6 loads, Ctrl+Enter triggers the voucher button,
    ''' plain F5 previews and plain F9 closes. Each requires the other modifier keys to be released.
    ''' </summary>
    Private Sub xtraStkRepKLKTA_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False AndAlso e.KeyCode = Keys.F6 Then
            BTN_LOAD.PerformClick()
        ElseIf e.Control = True And e.Shift = False And e.Alt = False AndAlso e.KeyCode = Keys.Return Then
            BTN_LOD_VHER.PerformClick()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False AndAlso e.KeyCode = Keys.F5 Then
            BTN_PREVIEW.PerformClick()
        ElseIf e.Control = False And e.Shift = False And e.Alt = False AndAlso e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub
End Class
