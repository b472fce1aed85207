' Lists documents in the previous accounting year's database that still have an unpaid balance or
' unconsumed pieces and quantity, and copies the ones the user ticks into the current year's
' database. xShow first finds the previous-year database, then builds the grid, and only then
' shows the form. Loading fills the grid through GetDocumentMasterData and tags each row through
' IsVoucherAdjustedInCurrentYear. Importing walks the ticked rows and calls
' RemoveUnadjustedVoucher, SaveDataBillMaster and SaveTransactionData, in that order, for each
' one. All work runs on the one connection opened in the constructor: previous-year tables are
' read by prefixing them with previousDb, and unprefixed tables address the connection's current
' database.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class xtraimport_pending
    ''' <summary>
    ''' Single connection opened in the constructor and shared by every read, delete and insert in
    ''' this form; CloseMe disposes it.
    ''' </summary>
    Private mysqlConn As MySqlConnection
    Private garretraDataSaver As Common.DataSaver
    Private garretraComon As Common.comfunc
    Private garretraCtrlBind As Common.ControlBindings
    Private garretraService As RaldaDor.Services.Fetch
    Private garretraValidator As Validators.verify
    Private _companyId As Integer
    Private _userId As Integer
    ''' <summary>
    ''' Name of the previous-year database, set by SetPreviousYearDB before anything else reads it.
    ''' Queries prefix table names with it to read old documents, while unprefixed names address the
    ''' connection's current database.
    ''' </summary>
    Private previousDb As String
    ''' <summary>
    ''' Accounting year of previousDb; SaveDataBillMaster writes it into the OLD_YEAR column of each
    ''' imported bill header.
    ''' </summary>
    Private previousYear As String
    ''' <summary>
    ''' Grid column index for each field. Every field is zero until SetCtrls assigns 0 to 20, so the
    ''' grid layout follows those assignments and not the declaration order here (party sits at 3,
    ''' before dt at 4).
    ''' </summary>
    Private Structure fcol
        Dim srno As Integer
        Dim sel As Integer
        Dim com As Integer
        Dim dt As Integer
        Dim vhno As Integer
        Dim bno As Integer
        Dim party As Integer
        Dim amt As Integer
        Dim rg As Integer
        Dim tds As Integer
        Dim toal As Integer
        Dim rcdamt As Integer
        Dim bamt As Integer
        Dim bpcs As Integer
        Dim bqty As Integer
        Dim coid As Integer
        Dim bookid As Integer
        Dim pid As Integer
        Dim bid As Integer
        Dim mnutype As Integer
        Dim adjnewbillid As Integer
    End Structure
    Private _fcol As fcol

    ''' <summary>
    ''' Helpers are created after InitializeComponent, so designer events that fire earlier find
    ''' them as Nothing; cmbImportWhat_SelectedIndexChanged checks for that. If the connection
    ''' cannot open, the error is shown and the form disposes itself through CloseMe.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        garretraService = New RaldaDor.Services.Fetch(databasename)
        garretraDataSaver = New Common.DataSaver()
        garretraComon = New Common.comfunc()
        garretraCtrlBind = New Common.ControlBindings()
        garretraValidator = New Validators.verify()
        Try
            mysqlConn = New MySqlConnection(garretraService.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. The previous-year database must be resolved first because SetCtrls binds
    ''' the company list and selects an import type against it. SetGridWidth runs after Show so the
    ''' party column is sized from the displayed grid. A failure at either step closes the form
    ''' instead of showing it.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal userid As Integer)
        Me.MdiParent = parant
        Me.Text = "Import Pending from Previous Year"
        _companyId = CompanyID
        _userId = userid
        PBAR.Position = 0
        If SetPreviousYearDB() Then
            If SetCtrls() Then
                Me.Show()
                SetGridWidth()
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when a previous-year name is found, is not blank and exists on the server;
    ''' in that case it also records that database's accounting year. An exception shows a message
    ''' and leaves the result False.
    ''' </summary>
    Private Function SetPreviousYearDB() As Boolean
        SetPreviousYearDB = False
        Try
            previousDb = garretraComon.GetPreviousYearDatabase(mysqlConn.Database, mysqlConn)
            If previousDb.Trim.Length > 0 Then
                If garretraComon.IsDatabaseExisted(previousDb, mysqlConn) Then
                    previousYear = garretraComon.GetAccountingYear(previousDb)
                    SetPreviousYearDB = True
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetPreviousYearDB]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Binds the company list to previousDb, picks the first import type, assigns the column
    ''' indexes and configures FLX's 21 columns. Returns False on any exception so that xShow closes
    ''' the form.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try
            'drop down value list
            garretraCtrlBind.SetCompanyCheckedCmbList(CMB_COMPANY, _companyId, mysqlConn, _userId, , , , previousDb)
            ' cmbImportWhat_SelectedIndexChanged reacts to this selection and reads previousDb and
            ' CMB_COMPANY.EditValue, so both are set before this line.
            cmbImportWhat.SelectedIndex = 0
            ' Import stays disabled until a load succeeds or a row is ticked.
            BTN_IMPORT.Enabled = False
            ' These indexes fix each field's physical grid column. Cols.Count below must stay one
            ' more than the highest index, which is 20.
            With _fcol
                .srno = 0
                .sel = 1
                .com = 2
                .party = 3
                .dt = 4
                .vhno = 5
                .bno = 6
                .amt = 7
                .rg = 8
                .tds = 9
                .toal = 10
                .rcdamt = 11
                .bamt = 12
                .bpcs = 13
                .bqty = 14
                .coid = 15
                .bookid = 16
                .pid = 17
                .bid = 18
                .mnutype = 19
                .adjnewbillid = 20
            End With
            With FLX
                .AllowFiltering = True
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .Styles.Fixed.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Styles.Normal.Border.Color = garretraComon.GetVisualGridBoarderColour
                .ShowCursor = False
                ' One fixed header row; data rows start at index 1, and every row loop in this
                ' form depends on that.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 21
                .Cols.Fixed = 1

                .Cols(_fcol.srno).Caption = "SL"
                .Cols(_fcol.sel).Caption = IIf(cmbImportWhat.SelectedIndex < 3, "", "")
                .Cols(_fcol.com).Caption = "COM"
                .Cols(_fcol.dt).Caption = "DATE"
                .Cols(_fcol.vhno).Caption = "VHNO"
                .Cols(_fcol.bno).Caption = "BILL"
                .Cols(_fcol.party).Caption = "PARTICULARS"
                .Cols(_fcol.amt).Caption = "AMOUNT"
                .Cols(_fcol.rg).Caption = "RG"
                .Cols(_fcol.tds).Caption = "TDS"
                .Cols(_fcol.toal).Caption = "OTHERS"
                .Cols(_fcol.rcdamt).Caption = "RECD AMT"
                .Cols(_fcol.bamt).Caption = "BAL.AMT"
                .Cols(_fcol.bpcs).Caption = "BAL.PCS"
                .Cols(_fcol.bqty).Caption = "BAL.QTY"
                .Cols(_fcol.coid).Caption = "coid"
                .Cols(_fcol.bookid).Caption = "bookid"
                .Cols(_fcol.pid).Caption = "pid"
                .Cols(_fcol.bid).Caption = "bid"
                .Cols(_fcol.mnutype).Caption = "mnutype"
                .Cols(_fcol.adjnewbillid).Caption = "adj"

                .Cols(_fcol.srno).Width = 47
                .Cols(_fcol.sel).Width = 40
                .Cols(_fcol.com).Width = 50
                .Cols(_fcol.dt).Width = 80
                .Cols(_fcol.vhno).Width = 75
                .Cols(_fcol.bno).Width = 75
                .Cols(_fcol.party).Width = 100
                .Cols(_fcol.amt).Width = 85
                .Cols(_fcol.rg).Width = 80
                .Cols(_fcol.tds).Width = 80
                .Cols(_fcol.toal).Width = 80
                .Cols(_fcol.rcdamt).Width = 80
                .Cols(_fcol.bamt).Width = 80
                .Cols(_fcol.bpcs).Width = 75
                .Cols(_fcol.bqty).Width = 80

                ' The hidden columns carry the keys that ImportData passes to the save routines,
                ' and the adjustment status that controls whether a row can be ticked.
                .Cols(_fcol.coid).Visible = False
                .Cols(_fcol.bookid).Visible = False
                .Cols(_fcol.pid).Visible = False
                .Cols(_fcol.bid).Visible = False
                .Cols(_fcol.mnutype).Visible = False
                .Cols(_fcol.adjnewbillid).Visible = False

                ' The Boolean type makes sel a checkbox column. The header cell gets its own
                ' checkbox, which FLX_AfterEdit treats as select-all.
                .Cols(_fcol.sel).DataType = GetType(Boolean)
                .SetCellCheck(0, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                .Cols(_fcol.amt).DataType = GetType(Double)
                .Cols(_fcol.amt).Format = "0.00"
                .Cols(_fcol.rg).DataType = GetType(Double)
                .Cols(_fcol.rg).Format = "0.00"
                .Cols(_fcol.tds).DataType = GetType(Double)
                .Cols(_fcol.tds).Format = "0.00"
                .Cols(_fcol.toal).DataType = GetType(Double)
                .Cols(_fcol.toal).Format = "0.00"
                .Cols(_fcol.rcdamt).DataType = GetType(Double)
                .Cols(_fcol.rcdamt).Format = "0.00"
                .Cols(_fcol.bamt).DataType = GetType(Double)
                .Cols(_fcol.bamt).Format = "0.00"
                .Cols(_fcol.bpcs).DataType = GetType(Integer)
                .Cols(_fcol.bpcs).Format = "0"
                .Cols(_fcol.bqty).DataType = GetType(Double)
                .Cols(_fcol.bqty).Format = "0.000"

                .Cols(_fcol.sel).StyleFixedNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(_fcol.bno).StyleFixedNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
            End With
            garretraService.SetFlexGridAppearance(Me, Nothing, , C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter)
            SetCtrls = True
        Catch ex As Exception
            SetCtrls = False
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Copies FLX's column layout onto the one-row totals grid FLX_TOTL and stretches the party
    ''' column to fill the width left over, so each total stays under its column. With the widths
    ''' set in SetCtrls, the other visible columns add up to 1007; a grid 1200 wide therefore gives
    ''' party 1200 - 1007 - 20 = 173.
    ''' </summary>
    Private Sub SetGridWidth()
        Dim width As Integer = 0
        Try
            With FLX
                FLX_TOTL.Cols.Count = .Cols.Count
                For i As Integer = 0 To .Cols.Count - 1
                    FLX_TOTL.Cols(i).Width = .Cols(i).Width
                    FLX_TOTL.Cols(i).Visible = .Cols(i).Visible
                    ' The checkbox column is skipped so the totals row does not take Boolean
                    ' formatting. Every other column gets the source column's type and format and
                    ' is aligned right, ready for the sums that SetTotal writes.
                    If i <> _fcol.sel Then
                        FLX_TOTL.Cols(i).StyleFixedNew.DataType = .Cols(i).DataType
                        FLX_TOTL.Cols(i).StyleFixedNew.Format = .Cols(i).Format
                        FLX_TOTL.Cols(i).StyleFixedNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    If .Cols(i).Visible Then
                        If i <> _fcol.party Then width += .Cols(i).Width
                    End If
                Next

                ' Party takes what remains after the other visible columns and a 20-unit margin;
                ' hidden key columns add nothing. The totals grid is then set to the same width.
                .Cols(_fcol.party).Width = .Width - width - 20
                FLX_TOTL.Cols(_fcol.party).Width = .Cols(_fcol.party).Width
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGridWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Releases the helpers and disposes the form. The Finally block disposes the connection even
    ''' if disposing the form throws, and any error here is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            garretraService = Nothing : garretraDataSaver = Nothing : garretraComon = Nothing : garretraValidator = Nothing : garretraCtrlBind = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysqlConn) Then mysqlConn.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Every way of closing the form, including BTN_CLOSE and F9, ends in CloseMe.
    ''' </summary>
    Private Sub import_pending_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each shortcut acts only on the bare key, with no Ctrl, Shift or Alt held. Each one goes
    ''' through its button, so the button's Click handler and its checks run.
    ''' </summary>
    Private Sub xtraimport_pending_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'F9 for close
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        'F6 for import
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F6 Then BTN_IMPORT.PerformClick()
        'F5 for load
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then BTN_LOAD.PerformClick()
    End Sub
    ''' <summary>
    ''' Fits the party column again whenever the form is resized.
    ''' </summary>
    Private Sub xtraimport_pending_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetGridWidth()
    End Sub
    ''' <summary>
    ''' A tick in the header row is applied to all rows through SelectRows. A tick in a data row
    ''' only works out again whether the import button can be used.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        If e.Row = 0 Then
            If e.Col = _fcol.sel Then
                If FLX.GetCellCheck(0, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SelectRows(True)
                Else
                    SelectRows(False)
                End If
            End If
        Else
            If e.Col = _fcol.sel Then
                BTN_IMPORT.Enabled = IsAnyRowSelected()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the matching FLX_TOTL column the same width as the resized FLX column.
    ''' </summary>
    Private Sub FLX_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterResizeColumn
        FLX_TOTL.Cols(e.Col).Width = FLX.Cols(e.Col).Width
    End Sub
    ''' <summary>
    ''' Fills FLX with the previous-year documents from GetDocumentMasterData, tags each row with
    ''' IsVoucherAdjustedInCurrentYear, then writes the totals. Returns True only when rows were
    ''' found and all of them were added. Inputs are disabled while it runs and enabled again in
    ''' Finally, except the import button, which BTN_LOAD_Click sets from the return value.
    ''' </summary>
    Private Function LoadPendingVouchers() As Boolean
        LoadPendingVouchers = False
        Dim menu_ids As String = CMB_MENUS.EditValue.ToString()
        Dim dt As DataTable = New DataTable()
        Dim nr As Integer = 0
        Dim isadjusted As Integer
        Try
            Cursor = Cursors.WaitCursor
            BTN_LOAD.Enabled = False
            BTN_IMPORT.Enabled = False
            CMB_COMPANY.Enabled = False
            CMB_MENUS.Enabled = False
            PBAR.EditValue = 0
            ' DoEvents lets the disabled controls and the wait cursor paint before the query
            ' blocks the thread.
            Application.DoEvents()

            dt = GetDocumentMasterData()

            If dt.Rows.Count > 0 Then

                PBAR.Properties.Maximum = dt.Rows.Count

                With FLX
                    ' Clears rows from any earlier load and keeps only the header.
                    .Rows.Count = 1
                    ' Painting is suspended while rows are added; the inner Finally resumes it
                    ' even if a row throws.
                    .BeginUpdate()
                    Try
                    For Each r As DataRow In dt.Rows
                        nr = .Rows.Add.Index
                        .Item(nr, _fcol.srno) = nr
                        .Item(nr, _fcol.com) = r.Item("com")
                        ' The date is parsed from the source value and stored in the grid as
                        ' day/month/year text.
                        .Item(nr, _fcol.dt) = Date.Parse(r.Item("dt")).ToString("dd/MM/yyyy")
                        .Item(nr, _fcol.vhno) = r.Item("vhno")
                        .Item(nr, _fcol.bno) = r.Item("bno")
                        .Item(nr, _fcol.party) = r.Item("party")
                        .Item(nr, _fcol.amt) = r.Item("amt")
                        .Item(nr, _fcol.rg) = r.Item("rg")
                        .Item(nr, _fcol.tds) = r.Item("tds")
                        .Item(nr, _fcol.toal) = r.Item("toal")
                        .Item(nr, _fcol.rcdamt) = r.Item("rcdamt")
                        .Item(nr, _fcol.bamt) = r.Item("bamt")
                        .Item(nr, _fcol.bpcs) = r.Item("bpcs")
                        .Item(nr, _fcol.bqty) = r.Item("bqty")
                        .Item(nr, _fcol.coid) = r.Item("coid")
                        .Item(nr, _fcol.bookid) = r.Item("bookid")
                        .Item(nr, _fcol.pid) = r.Item("pid")
                        .Item(nr, _fcol.bid) = r.Item("bid")
                        .Item(nr, _fcol.mnutype) = r.Item("mnutype")
                        ' This result controls selection. A value of 0 means the current-year copy
                        ' is already referenced by another document: the row is shaded yellow on
                        ' purple and cannot be ticked. A value of -1 (not imported yet) or a
                        ' positive current-year bill id means the row can be imported again, and
                        ' it starts ticked.
                        isadjusted = IsVoucherAdjustedInCurrentYear(r.Item("mnutype"), r.Item("bid"))
                        .Item(nr, _fcol.adjnewbillid) = isadjusted
                        If isadjusted = 0 Then
                            ' The header checkbox is set from each row in turn, so after the loop
                            ' it matches the last row loaded.
                            .SetCellCheck(0, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            .SetCellCheck(nr, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            ' Colouring covers sel through bqty, which are all the visible columns
                            ' except the serial number.
                            .GetCellRange(nr, _fcol.sel, nr, _fcol.bqty).StyleNew.BackColor = Color.Purple
                            .GetCellRange(nr, _fcol.sel, nr, _fcol.bqty).StyleNew.ForeColor = Color.Yellow
                        Else
                            .SetCellCheck(0, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            .SetCellCheck(nr, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            .GetCellRange(nr, _fcol.sel, nr, _fcol.bqty).StyleNew.BackColor = Color.White
                            .GetCellRange(nr, _fcol.sel, nr, _fcol.bqty).StyleNew.ForeColor = Color.Black
                        End If
                        PBAR.EditValue += 1
                        Application.DoEvents()
                    Next
                    LoadPendingVouchers = True
                    Finally
                        .EndUpdate()
                    End Try
                    ' Totals are computed after EndUpdate, from the displayed values of the new
                    ' rows.
                    SetTotal()
                End With
            Else
                ' Also reached when the chosen import type builds no query, because
                ' GetDocumentMasterData then returns an empty table.
                XtraMessageBox.Show("There are no " + cmbImportWhat.Text.ToLower + " documents available.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPendingVouchers]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBAR.EditValue = 0
            BTN_LOAD.Enabled = True
            CMB_COMPANY.Enabled = True
            CMB_MENUS.Enabled = True
            Application.DoEvents()
            Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Writes the sum of each amount, piece and quantity column into FLX_TOTL's single row, and a
    ''' blank into every other column. Sums use Val on the display text, so an empty cell adds 0.
    ''' For example, BAL.AMT cells 4050.00 and 950.50 give 5000.5, shown with the format that
    ''' SetGridWidth copied.
    ''' </summary>
    Private Sub SetTotal()
        Dim dSum As Double = 0
        Try
            With FLX
                For c As Integer = 0 To .Cols.Count - 1
                    Select Case c
                        Case _fcol.amt, _fcol.rg, _fcol.tds, _fcol.rcdamt, _fcol.bpcs, _fcol.bqty, _fcol.toal, _fcol.bamt
                            dSum = 0
                            For r As Integer = 1 To .Rows.Count - 1
                                dSum += Val(.GetDataDisplay(r, c))
                            Next
                            FLX_TOTL.Item(0, c) = dSum
                        Case Else
                            FLX_TOTL.Item(0, c) = " "
                    End Select
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' A row whose adjustment value is 0 is always unticked, whatever sel says; every other row
    ''' follows sel. The import button is then checked again.
    ''' </summary>
    Private Sub SelectRows(ByVal sel As Boolean)
        Try
            With FLX
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(FLX.GetDataDisplay(r, _fcol.adjnewbillid)) = 0 Then
                        .SetCellCheck(r, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    Else
                        If sel Then
                            .SetCellCheck(r, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        Else
                            .SetCellCheck(r, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If
                    End If
                Next
            End With
            BTN_IMPORT.Enabled = IsAnyRowSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[SetTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stops at the first ticked data row. The header row's checkbox is not counted.
    ''' </summary>
    Private Function IsAnyRowSelected() As Boolean
        IsAnyRowSelected = False
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then IsAnyRowSelected = True : Exit For
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyRowSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Number of ticked data rows, used by ImportData as the progress bar maximum.
    ''' </summary>
    Private Function CountCheckedRows() As Integer
        CountCheckedRows = 0
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then CountCheckedRows += 1
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CountCheckedRows]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds one grouped query over the previous-year tables for the chosen import type and
    ''' returns its rows; the column aliases match the names LoadPendingVouchers reads. Company and
    ''' menu filters come from the checked combos' EditValue. A selection that builds no statement
    ''' shows a warning and returns the empty table created at the top.
    ''' </summary>
    Private Function GetDocumentMasterData() As DataTable
        GetDocumentMasterData = New DataTable()
        Dim stmt As String = ""
        Dim menutypes As String = CMB_MENUS.EditValue.ToString()
        Try
            Select Case cmbImportWhat.SelectedIndex
                Case 0
                Case 1
                    ' Stock type. Lines come from btrans. bpcs and bqty are the summed line pieces
                    ' and quantity minus what later documents have consumed, meaning the conpcs
                    ' and conqty of btrans rows that point back through pur_bill_id and have a
                    ' uid. bamt is netamount + tot_al + dcnote - recpayamount - tds - rg_paid; for
                    ' example, 10000 + 200 + 0 - 6000 - 100 - 50 = 4050. Only headers with
                    ' takacleared '0' qualify.
                    stmt = "select c.coshtname as com,billmaster.mnuactransid as bookid,ifnull(p.acname,space(1)) as party,billmaster.actrnasid as pid,billmaster.voucherno as vhno,billmaster.bill as bno,billmaster.billdate as dt,billmaster.netamount as amt,abs(billmaster.rg_amt-billmaster.rg_paid) as rg,ifnull(al.amount,0) as tds,billmaster.tot_al as toal,billmaster.recpayamount as rcdamt,((billmaster.netamount+billmaster.tot_al+billmaster.dcnote)-billmaster.recpayamount-ifnull(al.amount,0)-billmaster.rg_paid) as bamt,sum(btrans.pcs)-ifnull(tble.conpcs,0) as bpcs,sum(btrans.qty)-ifnull(tble.conqty,0) as bqty,billmaster.coid,billmaster.trnasid as bid,billmaster.menutype as mnutype,menumaster.menudesc as menu from " & previousDb & ".billmaster left join " & previousDb & ".btrans on (btrans.billtransid=billmaster.trnasid) left join " & previousDb & ".menumaster on (menumaster.menutype=billmaster.menutype) left join " & previousDb & ".accountmaster p on (p.trnasid=billmaster.actrnasid) left join " & previousDb & ".companymaster c on (c.trnasid=billmaster.coid) left join " & previousDb & ".bill_add_less_trans al on (al.billtransid=billmaster.trnasid and al.behavior='TDS') left join (select sum(btrans.conpcs) as conpcs,sum(btrans.conqty) as conqty,btrans.pur_bill_id as id,btrans.uid from " & previousDb & ".btrans where (trim(length(btrans.uid))>0) group by btrans.pur_bill_id) tble on (tble.id=billmaster.trnasid) where (billmaster.menutype in (" & menutypes & ")) and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) and (billmaster.takacleared='0') group by billmaster.trnasid " & IIf(chkStockOnPcs.Checked, "having (bpcs>0)", "having ((bpcs+bqty)>0)") & " order by com,dt,lpad(bno,20,'0');"
                Case 2
                    ' Order type. Lines come from ctrans, consumption is the plain pcs and qty of
                    ' btrans rows that point back through pur_bill_id, and takacleared is not
                    ' filtered. HAVING keeps bills with pieces left, or with pieces plus quantity
                    ' left when chkStockOnPcs is unticked. Ordering by lpad(bno,20,'0') pads bill
                    ' numbers to 20 characters, so bill 9 sorts before bill 10.
                    stmt = "select c.coshtname as com,billmaster.mnuactransid as bookid,ifnull(p.acname,space(1)) as party,billmaster.actrnasid as pid,billmaster.voucherno as vhno,billmaster.bill as bno,billmaster.billdate as dt,billmaster.netamount as amt,abs(billmaster.rg_amt-billmaster.rg_paid) as rg,ifnull(al.amount,0) as tds,billmaster.tot_al as toal,billmaster.recpayamount as rcdamt,((billmaster.netamount+billmaster.tot_al+billmaster.dcnote)-billmaster.recpayamount-ifnull(al.amount,0)-billmaster.rg_paid) as bamt,sum(ctrans.pcs)-ifnull(tble.pcs,0) as bpcs,sum(ctrans.qty)-ifnull(tble.qty,0) as bqty,billmaster.coid,billmaster.trnasid as bid,billmaster.menutype as mnutype,menumaster.menudesc as menu from " & previousDb & ".billmaster left join " & previousDb & ".ctrans on (ctrans.billtransid=billmaster.trnasid) left join " & previousDb & ".menumaster on (menumaster.menutype=billmaster.menutype) left join " & previousDb & ".accountmaster p on (p.trnasid=billmaster.actrnasid) left join " & previousDb & ".companymaster c on (c.trnasid=billmaster.coid) left join " & previousDb & ".bill_add_less_trans al on (al.billtransid=billmaster.trnasid and al.behavior='tds') left join (select sum(btrans.pcs) as pcs,sum(btrans.qty) as qty,btrans.pur_bill_id as id,btrans.uid from " & previousDb & ".btrans where (trim(length(btrans.uid))>0) group by btrans.pur_bill_id) tble on (tble.id=billmaster.trnasid) where (billmaster.menutype in (" & menutypes & ")) and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) group by billmaster.trnasid " & IIf(chkStockOnPcs.Checked, "having (bpcs>0)", "having ((bpcs+bqty)>0)") & " order by com,dt,lpad(bno,20,'0');"
                Case 3
                    ' Sale challan type uses the same query as the order type.
                    stmt = "select c.coshtname as com,billmaster.mnuactransid as bookid,ifnull(p.acname,space(1)) as party,billmaster.actrnasid as pid,billmaster.voucherno as vhno,billmaster.bill as bno,billmaster.billdate as dt,billmaster.netamount as amt,abs(billmaster.rg_amt-billmaster.rg_paid) as rg,ifnull(al.amount,0) as tds,billmaster.tot_al as toal,billmaster.recpayamount as rcdamt,((billmaster.netamount+billmaster.tot_al+billmaster.dcnote)-billmaster.recpayamount-ifnull(al.amount,0)-billmaster.rg_paid) as bamt,sum(ctrans.pcs)-ifnull(tble.pcs,0) as bpcs,sum(ctrans.qty)-ifnull(tble.qty,0) as bqty,billmaster.coid,billmaster.trnasid as bid,billmaster.menutype as mnutype,menumaster.menudesc as menu from " & previousDb & ".billmaster left join " & previousDb & ".ctrans on (ctrans.billtransid=billmaster.trnasid) left join " & previousDb & ".menumaster on (menumaster.menutype=billmaster.menutype) left join " & previousDb & ".accountmaster p on (p.trnasid=billmaster.actrnasid) left join " & previousDb & ".companymaster c on (c.trnasid=billmaster.coid) left join " & previousDb & ".bill_add_less_trans al on (al.billtransid=billmaster.trnasid and al.behavior='tds') left join (select sum(btrans.pcs) as pcs,sum(btrans.qty) as qty,btrans.pur_bill_id as id,btrans.uid from " & previousDb & ".btrans where (trim(length(btrans.uid))>0) group by btrans.pur_bill_id) tble on (tble.id=billmaster.trnasid) where (billmaster.menutype in (" & menutypes & ")) and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) group by billmaster.trnasid " & IIf(chkStockOnPcs.Checked, "having (bpcs>0)", "having ((bpcs+bqty)>0)") & " order by com,dt,lpad(bno,20,'0');"
                Case 4
                    ' Inward challan type measures consumption from ctrans rows, where the other
                    ' ctrans-based types use btrans.
                    stmt = "select c.coshtname as com,billmaster.mnuactransid as bookid,ifnull(p.acname,space(1)) as party,billmaster.actrnasid as pid,billmaster.voucherno as vhno,billmaster.bill as bno,billmaster.billdate as dt,billmaster.netamount as amt,abs(billmaster.rg_amt-billmaster.rg_paid) as rg,ifnull(al.amount,0) as tds,billmaster.tot_al as toal,billmaster.recpayamount as rcdamt,((billmaster.netamount+billmaster.tot_al+billmaster.dcnote)-billmaster.recpayamount-ifnull(al.amount,0)-billmaster.rg_paid) as bamt,sum(ctrans.pcs)-ifnull(tble.pcs,0) as bpcs,sum(ctrans.qty)-ifnull(tble.qty,0) as bqty,billmaster.coid,billmaster.trnasid as bid,billmaster.menutype as mnutype,menumaster.menudesc as menu from " & previousDb & ".billmaster left join " & previousDb & ".ctrans on (ctrans.billtransid=billmaster.trnasid) left join " & previousDb & ".menumaster on (menumaster.menutype=billmaster.menutype) left join " & previousDb & ".accountmaster p on (p.trnasid=billmaster.actrnasid) left join " & previousDb & ".companymaster c on (c.trnasid=billmaster.coid) left join " & previousDb & ".bill_add_less_trans al on (al.billtransid=billmaster.trnasid and al.behavior='tds') left join (select sum(ctrans.pcs) as pcs,sum(ctrans.qty) as qty,ctrans.pur_bill_id as id,ctrans.uid from " & previousDb & ".ctrans where (trim(length(ctrans.uid))>0) group by ctrans.pur_bill_id) tble on (tble.id=billmaster.trnasid) where (billmaster.menutype in (" & menutypes & ")) and (billmaster.coid in (" & CMB_COMPANY.EditValue & ")) group by billmaster.trnasid " & IIf(chkStockOnPcs.Checked, "having (bpcs>0)", "having ((bpcs+bqty)>0)") & " order by com,dt,lpad(bno,20,'0');"
            End Select
            If stmt.Trim.Length = 0 Then
                XtraMessageBox.Show("This option is under maintenance.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                GetDocumentMasterData = garretraComon.GetData(stmt, mysqlConn, False)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetDocumentMasterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks in the current-year database for a bill copied from oldbillid with the same menu type.
    ''' Returns -1 when the type is not one of these ranges or no copy exists, 0 when the copy is
    ''' referenced by another document, and otherwise the copy's id. LoadPendingVouchers stores the
    ''' value in the hidden adjnewbillid column: 0 blocks ticking, and RemoveUnadjustedVoucher uses
    ''' a positive id.
    ''' </summary>
    Private Function IsVoucherAdjustedInCurrentYear(ByVal menutype As Integer, ByVal oldbillid As Integer) As Integer
        IsVoucherAdjustedInCurrentYear = -1
        Dim stmt As String = ""
        Dim dt As New DataTable
        Try
            Select Case menutype
                Case 200001 To 200099
                    ' The LEFT JOIN keeps the copy even when nothing references it. id is 0 only
                    ' when no other document's btrans line points at the copy, and billid is then
                    ' returned so the copy can be replaced.
                    stmt = "select billmaster.trnasid as billid,ifnull(btrans.pur_bill_id,0) as id from billmaster left join btrans on (btrans.pur_bill_id=billmaster.trnasid and btrans.billtransid<>billmaster.trnasid) where (billmaster.old_billid=" & oldbillid & ") and (billmaster.menutype=" & menutype & ");"
                Case 2201 To 2299
                    stmt = "select billmaster.trnasid as billid,ifnull(btrans.pur_bill_id,0) as id from billmaster left join btrans on (btrans.pur_bill_id=billmaster.trnasid and btrans.billtransid<>billmaster.trnasid) where (billmaster.old_billid=" & oldbillid & ") and (billmaster.menutype=" & menutype & ");"
                Case 5200 To 5299
                    ' The INNER JOIN returns rows only when some btrans line points at the copy.
                    ' Any row found therefore has a non-zero id and gives 0; with no reference, no
                    ' row comes back and -1 stands.
                    stmt = "select ifnull(billmaster.trnasid,0) as id from billmaster inner join btrans on (btrans.pur_bill_id=billmaster.trnasid) where (billmaster.old_billid=" & oldbillid & ") And (billmaster.menutype=" & menutype & ");"
                Case 8200 To 8299
                    stmt = "select ifnull(billmaster.trnasid,0) as id from billmaster inner join btrans on (btrans.pur_bill_id=billmaster.trnasid) where (billmaster.old_billid=" & oldbillid & ") And (billmaster.menutype=" & menutype & ");"
            End Select
            If stmt.Trim.Length > 0 Then
                dt = garretraComon.GetData(stmt, mysqlConn, False)
                If dt.Rows.Count > 0 Then
                    ' Only the first row is read; several referencing lines repeat the same copy.
                    If dt.Rows(0).Item("id") = 0 Then
                        IsVoucherAdjustedInCurrentYear = dt.Rows(0).Item("billid")
                    Else
                        IsVoucherAdjustedInCurrentYear = 0
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[IsVoucherAdjustedInCurrentYear]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Both combos must show some text before loading. Import is enabled exactly when the load
    ''' returns True.
    ''' </summary>
    Private Sub BTN_LOAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        If CMB_COMPANY.Text.Trim.Length <= 0 Then
            XtraMessageBox.Show("Select at least one company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub
        End If
        If CMB_MENUS.Text.Trim.Length <= 0 Then
            XtraMessageBox.Show("Select at least one transaction menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub
        End If
        BTN_IMPORT.Enabled = LoadPendingVouchers()
    End Sub
    ''' <summary>
    ''' In data rows only the checkbox column can be edited, and not at all when adjnewbillid is 0.
    ''' The header row stays editable so its checkbox can drive SelectRows.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        If e.Row > 0 Then
            If e.Col = _fcol.sel Then
                If Val(FLX.GetDataDisplay(e.Row, _fcol.adjnewbillid)) = 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each ticked row, in grid order, it clears any earlier current-year copy, inserts a new
    ''' header, then copies the lines that still have a balance. The first failure stops the loop
    ''' and returns False, and rows already imported stay in place. Finally enables the controls
    ''' again on every path, including Exit Function.
    ''' </summary>
    Private Function ImportData() As Boolean
        ImportData = False
        Dim newbillid As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            If IsAnyRowSelected() Then
                BTN_IMPORT.Enabled = False
                BTN_LOAD.Enabled = False
                CMB_COMPANY.Enabled = False
                CMB_MENUS.Enabled = False
                Application.DoEvents()

                PBAR.EditValue = 0
                PBAR.Properties.Maximum = CountCheckedRows()
                With FLX
                    For r As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(r, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            ' The id of the removed copy, or 0 or -1 when there is none, is passed
                            ' on so the new header reuses it. SaveDataBillMaster allocates a new
                            ' id for any value of 0 or below.
                            newbillid = RemoveUnadjustedVoucher(r, .Item(r, _fcol.mnutype), .Item(r, _fcol.bid))
                            newbillid = SaveDataBillMaster(newbillid, .Item(r, _fcol.bid), .Item(r, _fcol.mnutype), r)
                            ' 0 signals that the header failed, so lines are written only against
                            ' a header that was saved.
                            If newbillid <> 0 Then
                                If SaveTransactionData(newbillid, .Item(r, _fcol.bid), .Item(r, _fcol.mnutype)) Then
                                Else
                                    Exit Function
                                End If
                            Else
                                Exit Function
                            End If
                            PBAR.EditValue += 1
                            Application.DoEvents()
                        End If
                    Next
                End With
                ImportData = True
            Else
                XtraMessageBox.Show("There Is no voucher selected to import.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ImportData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            BTN_IMPORT.Enabled = True
            BTN_LOAD.Enabled = True
            CMB_COMPANY.Enabled = True
            CMB_MENUS.Enabled = True
            Application.DoEvents()
            Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Copies one previous-year billmaster row into the current database, rewriting the columns
    ''' that mark it as carried forward, and returns the id used, or 0 on failure. GetValueToSave
    ''' formats each value against the previous-year schema. If no source row matches, both lists
    ''' stay empty, trimming them throws, and the catch returns 0.
    ''' </summary>
    Private Function SaveDataBillMaster(ByVal newbillid As Integer, ByVal oldbillid As Integer, ByVal menutype As Integer, ByVal rowindex As Integer) As Integer
        Dim retval As Integer = 0
        Dim stmt As String = ""
        Dim dt As DataTable = New DataTable()
        Dim headamt As Integer = 0
        Dim bno As String = ""
        Dim columnheads As String = ""
        Dim columnvalues As String = ""
        Dim schema As DataTable = New DataTable

        Try
            schema = garretraService.GetSchema("billmaster", previousDb, mysqlConn).Tables(0)
            stmt = "select * from " & previousDb & ".billmaster where (trnasid=" & oldbillid & ") And (menutype=" & menutype & ");"
            dt = garretraComon.GetData(stmt, mysqlConn, False)
            For Each r As DataRow In dt.Rows
                For Each c As DataColumn In dt.Columns
                    columnheads += c.ColumnName.ToLower + ","
                    Select Case c.ColumnName.ToUpper
                        Case "TRNASID"
                            ' Reuses the removed copy's id when one is given; otherwise takes the
                            ' next id from GetMaxNo on billmaster.trnasid.
                            If newbillid <= 0 Then
                                newbillid = garretraComon.GetMaxNo("billmaster", "trnasid", mysqlConn, "")
                            End If
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, newbillid, schema) & ","
                            retval = newbillid
                        Case "VOUCHERNO"
                            ' Voucher numbers of carried-forward bills are stored as negative
                            ' numbers: 15 becomes -15, while -15 or 0 stays as it is.
                            headamt = r.Item(c.ColumnName)
                            If headamt > 0 Then headamt = headamt * -1
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, headamt, schema) & ","
                        Case "BILL"
                            ' Bill and lot numbers get an O prefix; for example, 123 becomes O123.
                            bno = "O" & r.Item(c.ColumnName)
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, bno, schema) & ","
                        Case "LOTNO"
                            bno = "O" & r.Item(c.ColumnName)
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, bno, schema) & ","
                        ' DB, OLD_BILLID, PY_MENU and OLD_YEAR record where the copy came from.
                        ' IsVoucherAdjustedInCurrentYear and RemoveUnadjustedVoucher find copies
                        ' through old_billid and menutype.
                        Case "DB"
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, previousDb, schema) & ","
                        Case "OLD_BILLID"
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, oldbillid, schema) & ","
                        Case "PY_MENU"
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, menutype, schema) & ","
                        Case "OLD_YEAR"
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, previousYear, schema) & ","
                        Case "SYNC_ID"
                            ' SYNC_ID is reset to 0 on the copy.
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, 0, schema) & ","
                        Case Else
                            columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, r.Item(c.ColumnName), schema) & ","
                    End Select
                Next
            Next
            ' Drops the trailing comma from each list.
            columnheads = Mid(columnheads, 1, columnheads.Length - 1)
            columnvalues = Mid(columnvalues, 1, columnvalues.Length - 1)
            stmt = "insert into billmaster (" & columnheads & ") values (" & columnvalues & "); commit;"
            ' A failed insert sets the result to 0, which makes ImportData stop.
            If Not garretraService.ExecuteQuery(stmt, True, mysqlConn) Then retval = 0
        Catch ex As Exception
            retval = 0
            XtraMessageBox.Show("[SaveDataBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            If Not IsNothing(schema) Then schema.Dispose()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Copies the lines of one previous-year bill under newbillid and keeps only the balance of
    ''' each line that has not been consumed. Which line table is used, and how consumption is
    ''' measured, depend on the menu type and, for 2201-2299, on the import type. Returns True when
    ''' every insert succeeds or when no line has a balance left.
    ''' </summary>
    Private Function SaveTransactionData(ByVal newbillid As Integer, ByVal oldbillid As Integer, ByVal menutype As Integer) As Boolean
        SaveTransactionData = False
        Dim stmt As String = ""
        Dim columnheads As String = ""
        Dim columnvalues As String = ""
        Dim schema As DataTable = New DataTable
        Dim dt As DataTable = New DataTable
        Dim vpcs As Integer = 0
        Dim vqty As Double = 0
        Dim lotn As String = ""
        Dim srno As Integer = 0
        Dim _bno As String = ""

        Try
            Select Case menutype
                Case 2201 To 2299
                    Select Case cmbImportWhat.SelectedIndex
                        Case 3
                            schema = garretraService.GetSchema("ctrans", previousDb, mysqlConn).Tables(0)
                            ' A line's balance is its pcs and qty minus the btrans pieces and
                            ' quantity whose uid points at that line's trnasid. bpcs_1 and bqty_1
                            ' are selected before ctrans.*, so they are read before the PPCS and
                            ' PQTY columns reuse them. HAVING drops lines with no balance,
                            ' counting pieces only when chkStockOnPcs is ticked.
                            stmt = "select ctrans.pcs-ifnull(tbl.pcs,0) as bpcs_1,ctrans.qty-ifnull(tbl.qty,0) as bqty_1,ctrans.* from " & previousDb & ".billmaster left join " & previousDb & ".ctrans on (ctrans.billtransid=billmaster.trnasid) left join (select sum(btrans.pcs) as pcs,sum(btrans.qty) as qty,btrans.uid from " & previousDb & ".btrans where (btrans.uid<>'') group by btrans.uid) tbl on (tbl.uid=ctrans.trnasid) where (billmaster.menutype=" & menutype & ") and (billmaster.trnasid=" & oldbillid & ") " & IIf(chkStockOnPcs.Checked, "having (bpcs_1>0)", "having ((bpcs_1+bqty_1)>0)") & ";"
                            dt = garretraComon.GetData(stmt, mysqlConn, False)
                            If dt.Rows.Count > 0 Then
                                For Each r As DataRow In dt.Rows
                                    columnheads = "" : columnvalues = ""
                                    srno += 1
                                    For Each c As DataColumn In dt.Columns
                                        Select Case c.ColumnName.ToUpper
                                            Case "TRNASID"
                                                _bno = Format(newbillid, Replace(Space(12), " ", "0")) + "." + Format(srno, Replace(Space(3), " ", "0"))
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += "'" & _bno & "',"
                                            Case "BILLTRANSID"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += newbillid.ToString + ","
                                            ' The copy points at no source document.
                                            Case "PUR_BILL_ID"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += 0 & ","
                                            Case "SRNO"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += srno.ToString + ","
                                            ' The original pcs and qty are skipped, and the
                                            ' balance columns are written under those names
                                            ' instead. For example, pcs 10 with 4 consumed gives
                                            ' bpcs_1 6, stored as pcs 6 and ppcs 6.
                                            Case "PCS"
                                                'pcs
                                                Continue For
                                            Case "QTY"
                                                'qty
                                                Continue For
                                            Case "BPCS_1"
                                                columnheads += "pcs,"
                                                vpcs = r.Item(c.ColumnName)
                                                columnvalues += vpcs.ToString + ","
                                            Case "BQTY_1"
                                                columnheads += "qty,"
                                                vqty = r.Item(c.ColumnName)
                                                columnvalues += vqty.ToString + ","
                                            Case "PPCS"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += vpcs.ToString + ","
                                            Case "PQTY"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += vqty.ToString + ","
                                            Case "LOTNO"
                                                ' The lot number gets the same O prefix as the bill
                                                ' header.
                                                lotn = "O" & r.Item(c.ColumnName)
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += "'" & lotn & "',"
                                            Case Else
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, r.Item(c.ColumnName), schema) & ","
                                        End Select
                                    Next
                                    columnheads = Mid(columnheads, 1, columnheads.Length - 1)
                                    columnvalues = Mid(columnvalues, 1, columnvalues.Length - 1)
                                    stmt = "insert into ctrans (" & columnheads & ") values (" & columnvalues & "); commit;"
                                    SaveTransactionData = garretraService.ExecuteQuery(stmt, True, mysqlConn)
                                    ' Stops at the first failed insert, with the result left
                                    ' False.
                                    If Not SaveTransactionData Then Exit For
                                Next
                            Else
                                ' A bill with no line that has a balance still counts as a
                                ' success.
                                SaveTransactionData = True
                            End If
                        Case 4
                            schema = garretraService.GetSchema("ctrans", previousDb, mysqlConn).Tables(0)
                            ' Inward challan type: consumption is measured from ctrans rows whose
                            ' uid points at the line; otherwise this matches the sale challan
                            ' branch.
                            stmt = "select ctrans.pcs-ifnull(tbl.pcs,0) as bpcs_1,ctrans.qty-ifnull(tbl.qty,0) as bqty_1,ctrans.* from " & previousDb & ".billmaster left join " & previousDb & ".ctrans on (ctrans.billtransid=billmaster.trnasid) left join (select sum(ctrans.pcs) as pcs,sum(ctrans.qty) as qty,ctrans.uid from " & previousDb & ".ctrans where (ctrans.uid<>'') group by ctrans.uid) tbl on (tbl.uid=ctrans.trnasid) where (billmaster.menutype=" & menutype & ") and (billmaster.trnasid=" & oldbillid & ") " & IIf(chkStockOnPcs.Checked, "having (bpcs_1>0)", "having ((bpcs_1+bqty_1)>0)") & ";"
                            dt = garretraComon.GetData(stmt, mysqlConn, False)
                            If dt.Rows.Count > 0 Then
                                For Each r As DataRow In dt.Rows
                                    columnheads = "" : columnvalues = ""
                                    srno += 1
                                    For Each c As DataColumn In dt.Columns
                                        Select Case c.ColumnName.ToUpper
                                            Case "TRNASID"
                                                _bno = Format(newbillid, Replace(Space(12), " ", "0")) + "." + Format(srno, Replace(Space(3), " ", "0"))
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += "'" & _bno & "',"
                                            Case "BILLTRANSID"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += newbillid.ToString + ","
                                            Case "PUR_BILL_ID"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += 0 & ","
                                            Case "SRNO"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += srno.ToString + ","
                                            Case "PCS"
                                                'pcs
                                                Continue For
                                            Case "QTY"
                                                'qty
                                                Continue For
                                            Case "BPCS_1"
                                                columnheads += "pcs,"
                                                vpcs = r.Item(c.ColumnName)
                                                columnvalues += vpcs.ToString + ","
                                            Case "BQTY_1"
                                                columnheads += "qty,"
                                                vqty = r.Item(c.ColumnName)
                                                columnvalues += vqty.ToString + ","
                                            Case "PPCS"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += vpcs.ToString + ","
                                            Case "PQTY"
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += vqty.ToString + ","
                                            Case "LOTNO"
                                                lotn = "O" & r.Item(c.ColumnName)
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += "'" & lotn & "',"
                                            Case Else
                                                columnheads += c.ColumnName.ToLower + ","
                                                columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, r.Item(c.ColumnName), schema) & ","
                                        End Select
                                    Next
                                    columnheads = Mid(columnheads, 1, columnheads.Length - 1)
                                    columnvalues = Mid(columnvalues, 1, columnvalues.Length - 1)
                                    stmt = "insert into ctrans (" & columnheads & ") values (" & columnvalues & "); commit;"
                                    SaveTransactionData = garretraService.ExecuteQuery(stmt, True, mysqlConn)
                                    If Not SaveTransactionData Then Exit For
                                Next
                            Else
                                SaveTransactionData = True
                            End If
                    End Select
                Case 5200 To 5299
                    schema = garretraService.GetSchema("btrans", previousDb, mysqlConn).Tables(0)
                    ' Lines come from btrans, and consumption is the conpcs and conqty of btrans
                    ' rows whose uid points at the line. Only headers with takacleared '0'
                    ' qualify, and the balance filter always uses pieces plus quantity. SPCS and
                    ' SQTY receive the balance, as PPCS and PQTY do for ctrans.
                    stmt = "select btrans.pcs-ifnull(tbl.pcs,0) as bpcs_1,btrans.qty-ifnull(tbl.qty,0) as bqty_1,btrans.* from " & previousDb & ".billmaster left join " & previousDb & ".btrans on (btrans.billtransid=billmaster.trnasid) Left Join (select sum(btrans.conpcs) as pcs,sum(btrans.conqty) as qty,btrans.uid from " & previousDb & ".btrans where (btrans.uid<>'') group by btrans.uid) tbl on (tbl.uid=btrans.trnasid) where (billmaster.MenuType=" & menutype & ") and (billmaster.trnasid=" & oldbillid & ") and (billmaster.takacleared='0') having ((bpcs_1+bqty_1)>0);"
                    dt = garretraComon.GetData(stmt, mysqlConn, False)
                    If dt.Rows.Count > 0 Then
                        For Each r As DataRow In dt.Rows
                            columnheads = "" : columnvalues = ""
                            srno += 1
                            For Each c As DataColumn In dt.Columns
                                Select Case c.ColumnName.ToUpper
                                    Case "TRNASID"
                                        _bno = Format(newbillid, Replace(Space(12), " ", "0")) + "." + Format(srno, Replace(Space(3), " ", "0"))
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += "'" & _bno & "',"
                                    Case "BILLTRANSID"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += newbillid.ToString + ","
                                    Case "PUR_BILL_ID"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += 0 & ","
                                    Case "SRNO"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += srno.ToString + ","
                                    Case "PCS"
                                        'pcs
                                        Continue For
                                    Case "QTY"
                                        'qty
                                        Continue For
                                    Case "BPCS_1"
                                        columnheads += "pcs,"
                                        vpcs = r.Item(c.ColumnName)
                                        columnvalues += vpcs.ToString + ","
                                    Case "BQTY_1"
                                        columnheads += "qty,"
                                        vqty = r.Item(c.ColumnName)
                                        columnvalues += vqty.ToString + ","
                                    Case "SPCS"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += vpcs.ToString + ","
                                    Case "SQTY"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += vqty.ToString + ","
                                    Case "LOTNO"
                                        lotn = "O" & r.Item(c.ColumnName)
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += "'" & lotn & "',"
                                    Case Else
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, r.Item(c.ColumnName), schema) & ","
                                End Select
                            Next
                            columnheads = Mid(columnheads, 1, columnheads.Length - 1)
                            columnvalues = Mid(columnvalues, 1, columnvalues.Length - 1)
                            stmt = "insert into btrans (" & columnheads & ") values (" & columnvalues & "); commit;"
                            SaveTransactionData = garretraService.ExecuteQuery(stmt, True, mysqlConn)
                            If Not SaveTransactionData Then Exit For
                        Next
                    Else
                        SaveTransactionData = True
                    End If
                Case 8200 To 8299
                    schema = garretraService.GetSchema("btrans", previousDb, mysqlConn).Tables(0)
                    ' Only lines with srno 1, and only consumption rows with srno 1, are counted,
                    ' so at most one line per bill is carried forward. Lot numbers keep their old
                    ' value here because this branch has no LOTNO case.
                    stmt = "select btrans.pcs-ifnull(tbl.pcs,0) as bpcs_1,btrans.qty-ifnull(tbl.qty,0) as bqty_1,btrans.* from " & previousDb & ".billmaster left join " & previousDb & ".btrans on (btrans.billtransid=billmaster.trnasid and btrans.srno=1) Left Join (select sum(btrans.conpcs) as pcs,sum(btrans.conqty) as qty,btrans.uid from " & previousDb & ".btrans where (btrans.srno=1) and (btrans.uid<>'') group by btrans.uid) tbl on (tbl.uid=btrans.trnasid) where (billmaster.MenuType=" & menutype & ") and (billmaster.trnasid=" & oldbillid & ") and (billmaster.takacleared='0') having(bpcs_1+bqty_1>0);"
                    dt = garretraComon.GetData(stmt, mysqlConn, False)
                    If dt.Rows.Count > 0 Then
                        For Each r As DataRow In dt.Rows
                            columnheads = "" : columnvalues = ""
                            srno += 1
                            For Each c As DataColumn In dt.Columns
                                Select Case c.ColumnName.ToUpper
                                    Case "TRNASID"
                                        _bno = Format(newbillid, Replace(Space(12), " ", "0")) + "." + Format(srno, Replace(Space(3), " ", "0"))
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += "'" & _bno & "',"
                                    Case "BILLTRANSID"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += newbillid.ToString + ","
                                    Case "PUR_BILL_ID"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += 0 & ","
                                    Case "SRNO"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += srno.ToString + ","
                                    Case "PCS"
                                        'pcs
                                        Continue For
                                    Case "QTY"
                                        'qty
                                        Continue For
                                    Case "BPCS_1"
                                        columnheads += "pcs,"
                                        vpcs = r.Item(c.ColumnName)
                                        columnvalues += vpcs.ToString + ","
                                    Case "BQTY_1"
                                        columnheads += "qty,"
                                        vqty = r.Item(c.ColumnName)
                                        columnvalues += vqty.ToString + ","
                                    Case "SPCS"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += vpcs.ToString + ","
                                    Case "SQTY"
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += vqty.ToString + ","
                                    Case Else
                                        columnheads += c.ColumnName.ToLower + ","
                                        columnvalues += garretraDataSaver.GetValueToSave(c.ColumnName, r.Item(c.ColumnName), schema) & ","
                                End Select
                            Next
                            columnheads = Mid(columnheads, 1, columnheads.Length - 1)
                            columnvalues = Mid(columnvalues, 1, columnvalues.Length - 1)
                            stmt = "insert into btrans (" & columnheads & ") values (" & columnvalues & "); commit;"
                            SaveTransactionData = garretraService.ExecuteQuery(stmt, True, mysqlConn)
                            If Not SaveTransactionData Then Exit For
                        Next
                    Else
                        SaveTransactionData = True
                    End If
            End Select
        Catch ex As Exception
            SaveTransactionData = False
            XtraMessageBox.Show("[SaveTransactionData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            If Not IsNothing(schema) Then schema.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Deletes the current-year copy of a previous-year bill (its header, lines and takas) before
    ''' the bill is imported again, and returns the copy's id so SaveDataBillMaster can reuse it.
    ''' For 2201-2299 the id comes from the grid's adjnewbillid; for 5200-5299 and 8200-8299 it is
    ''' looked up by old_billid and menutype. Returns 0, or the -1 copied from the grid, when there
    ''' is nothing to delete.
    ''' </summary>
    Private Function RemoveUnadjustedVoucher(ByVal rowindex As Integer, ByVal menutype As Integer, ByVal oldbillid As Integer) As Integer
        RemoveUnadjustedVoucher = 0
        Dim stmt As String = ""
        Dim dt As DataTable = New DataTable()
        Try
            Select Case menutype
                Case 2201 To 2299
                    ' Positive only when IsVoucherAdjustedInCurrentYear found a copy that nothing
                    ' references. A value of -1 falls through with no statement and is returned
                    ' unchanged.
                    RemoveUnadjustedVoucher = FLX.Item(rowindex, _fcol.adjnewbillid)
                    If RemoveUnadjustedVoucher > 0 Then
                        stmt = "delete from billmaster where (trnasid=" & RemoveUnadjustedVoucher & ");"
                        stmt += "delete from btrans where (billtransid=" & RemoveUnadjustedVoucher & ");"
                        stmt += "delete from ctrans where (billtransid=" & RemoveUnadjustedVoucher & ");"
                        stmt += "delete from takas where (billid=" & RemoveUnadjustedVoucher & ");commit;"
                        garretraComon.ExecuteQry(stmt, mysqlConn)
                        Exit Function
                    End If
                Case 5200 To 5299
                    stmt = "select ifnull(billmaster.trnasid,0) as id from billmaster where (billmaster.old_billid=" & oldbillid & ") and (billmaster.menutype=" & menutype & ");"
                Case 8200 To 8299
                    stmt = "select ifnull(billmaster.trnasid,0) as id from billmaster where (billmaster.old_billid=" & oldbillid & ") and (billmaster.menutype=" & menutype & ");"
            End Select
            If stmt.Trim.Length > 0 Then
                dt = garretraComon.GetData(stmt, mysqlConn, False)
                If dt.Rows.Count > 0 Then
                    ' The first row's id is returned. When the query finds nothing, the result
                    ' stays 0 and nothing is deleted.
                    RemoveUnadjustedVoucher = dt.Rows(0).Item("id")
                    Select Case menutype
                        Case 5200 To 5299
                            ' Lines for these types are written to btrans by SaveTransactionData,
                            ' so ctrans is not touched here.
                            stmt = "delete from billmaster where (trnasid=" & RemoveUnadjustedVoucher & "); commit;"
                            stmt += "delete from btrans where (billtransid=" & RemoveUnadjustedVoucher & "); commit;"
                            stmt += "delete from takas where (billid=" & RemoveUnadjustedVoucher & "); commit;"
                        Case 8200 To 8299
                            stmt = "delete from billmaster where (trnasid=" & RemoveUnadjustedVoucher & "); commit;"
                            stmt += "delete from btrans where (billtransid=" & RemoveUnadjustedVoucher & "); commit;"
                            stmt += "delete from takas where (billid=" & RemoveUnadjustedVoucher & "); commit;"
                    End Select
                    If stmt.Trim.Length > 0 Then
                        garretraService.ExecuteQuery(stmt, True, mysqlConn)
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveUnadjustedVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The confirmation defaults to No. After a successful import SetDefault clears the grids, so
    ''' the user has to load again to see the new state.
    ''' </summary>
    Private Sub BTN_IMPORT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_IMPORT.Click
        If XtraMessageBox.Show("Are you sure you want to import previous year " & cmbImportWhat.Text.ToLower + " data?", My.Application.Info.Title & " - Confirm Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        If ImportData() Then XtraMessageBox.Show("Data imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : SetDefault()
    End Sub
    ''' <summary>
    ''' Empties both grids down to their header rows. FLX_TOTL is cut to zero rows first, which
    ''' drops its old totals row before one fixed row is restored.
    ''' </summary>
    Private Sub SetDefault()
        Try
            PBAR.Position = 0
            BTN_IMPORT.Enabled = False
            FLX.Rows.Fixed = 1
            FLX.Rows.Count = 1
            FLX_TOTL.Rows.Count = 0
            FLX_TOTL.Rows.Fixed = 1
            FLX_TOTL.Rows.Count = 1
            cmbImportWhat.Select()
        Catch ex As Exception
            XtraMessageBox.Show("[SetDefault]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills CMB_MENUS with the previous-year menu types of the chosen import kind for the selected
    ''' companies. Skipped while the helpers are Nothing, which is during InitializeComponent and
    ''' after CloseMe. When no types match, it warns and binds the list with 0.
    ''' </summary>
    Private Sub cmbImportWhat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbImportWhat.SelectedIndexChanged
        If IsNothing(garretraComon) Then Exit Sub
        Dim mnutypes As String = ""
        Select Case cmbImportWhat.SelectedIndex
            Case 0
                mnutypes = garretraComon.GetMenusTypes(Common.Enumerations.MenuTypeFor.CashBankFromPrevYear, CMB_COMPANY.EditValue, mysqlConn, previousDb)
            Case 1
                mnutypes = garretraComon.GetMenusTypes(Common.Enumerations.MenuTypeFor.StockFromPrevYear, CMB_COMPANY.EditValue, mysqlConn, previousDb)
            Case 2
                mnutypes = garretraComon.GetMenusTypes(Common.Enumerations.MenuTypeFor.OrderFromPrevYear, CMB_COMPANY.EditValue, mysqlConn, previousDb)
            Case 3
                mnutypes = garretraComon.GetMenusTypes(Common.Enumerations.MenuTypeFor.SaleChallanFromPrevYear, CMB_COMPANY.EditValue, mysqlConn, previousDb)
            Case 4
                mnutypes = garretraComon.GetMenusTypes(Common.Enumerations.MenuTypeFor.InwardChallanFromPrevYear, CMB_COMPANY.EditValue, mysqlConn, previousDb)
        End Select
        If mnutypes.Trim.Length = 0 Then
            XtraMessageBox.Show("There are no " + cmbImportWhat.Text.ToLower + " documents to import from previous year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            garretraCtrlBind.SetMenuCheckedComboList(CMB_MENUS, mysqlConn, 0, previousDb)
            Exit Sub
        End If
        garretraCtrlBind.SetMenuCheckedComboList(CMB_MENUS, mysqlConn, mnutypes, previousDb)
    End Sub
End Class
