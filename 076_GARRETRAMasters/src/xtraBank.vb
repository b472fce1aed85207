' Maintains the bankmst table of bank names. FLX lists the saved banks followed by one blank row
' for a new entry, and FLX_MER_GRD lists the same banks with checkboxes for merging. Editing a
' bank cell runs ValidateData, which sets the hidden saveflg column; Save then inserts or updates
' according to that flag and moves on to the next row or a fresh blank row. LoadBankMaster refills
' both grids from a single query so their row numbers match, and it runs again after a search,
' delete, generation or merge. All SQL goes through the one connection opened in the constructor
' and closed in CloseMe.
Imports GARRETRA.Listers
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports DevExpress.XtraEditors
Public Class xtraBank
    ''' <summary>
    ''' Column indexes of FLX. InitializeCtrls assigns them, so every field is 0 until it runs, and
    ''' any grid access before then would hit column 0.
    ''' </summary>
    Private Structure fcols
        Dim srno As Integer
        Dim bank As Integer
        Dim id As Integer
        Dim saveflg As Integer
    End Structure
    Private _FlxCol As fcols

    ''' <summary>
    ''' Column indexes of FLX_MER_GRD, where sel is the checkbox column read by the merge helpers.
    ''' </summary>
    Private Structure flxmCol
        Dim srno As Integer
        Dim sel As Integer
        Dim bank As Integer
        Dim id As Integer
    End Structure
    Private _flxmCol As flxmCol

    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection
    ''' <summary>
    ''' True only while GenerateMaster runs. Its loop calls DoEvents, so FormClosing and
    ''' BTN_GENERATE_Click check this flag to refuse closing or starting again partway through.
    ''' </summary>
    Dim _Generating As Boolean = False

    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form, so
    ''' XShow's IsDisposed check returns without showing it.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' After a successful load FLX has at least the header row and the blank entry row, so the Else
    ''' branch places the cursor on that blank row's bank cell. AddNew only runs if loading failed
    ''' before the grid was resized, leaving just the header row.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Bank"
        InitializeCtrls()
        Me.Show(parant)
        If FLX.Rows.Count = 1 Then
            AddNew()
        Else
            FLX.Row = FLX.Rows.Count - 1
            FLX.Col = _FlxCol.bank
            FLX.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The column layout must be set before LoadBankMaster, because loading writes through the
    ''' _FlxCol and _flxmCol indexes. Generate is shown only while bankmst is empty.
    ''' </summary>
    Private Sub InitializeCtrls()
        Dim totwidth As Integer = 0
        Try
            BTN_GENERATE.Visible = Not IsBankMasterGenerated()
            BTN_DELETE.Enabled = False

            With _FlxCol
                .srno = 0
                .bank = 1
                .id = 2
                .saveflg = 3
            End With

            With _flxmCol
                .srno = 0
                .sel = 1
                .bank = 2
                .id = 3
            End With

            With FLX_MER_GRD
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1

                .Cols(_flxmCol.srno).Caption = "SrNo"
                .Cols(_flxmCol.sel).Caption = "SEL"
                .Cols(_flxmCol.bank).Caption = "Bank"
                .Cols(_flxmCol.id).Caption = "ID"

                .Cols(_flxmCol.srno).Width = 45
                .Cols(_flxmCol.sel).Width = 40

                .Cols(_flxmCol.sel).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

                .Cols(_flxmCol.id).Visible = False

                ' The bank column takes the remaining width: every other visible column is summed
                ' and 20 more is held back. For example, a grid 500 wide gives Bank 500 - (45 +
                ' 40) - 20 = 395, because the id column is hidden and not counted.
                For lnCtr As Integer = 0 To .Cols.Count - 1
                    If .Cols(lnCtr).Visible Then
                        If lnCtr <> _flxmCol.bank Then
                            totwidth = totwidth + .Cols(lnCtr).Width
                        End If
                    End If
                Next

                .Cols(_flxmCol.bank).Width = .Width - totwidth - 20
            End With

            totwidth = 0

            With FLX
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1

                .Cols(_FlxCol.srno).Caption = "SrNo"
                .Cols(_FlxCol.bank).Caption = "Bank"
                .Cols(_FlxCol.id).Caption = "ID"
                .Cols(_FlxCol.saveflg).Caption = "saveflg"

                .Cols(_FlxCol.srno).Width = 45
                .Cols(_FlxCol.id).Visible = False
                .Cols(_FlxCol.saveflg).Visible = False

                ' FLX hides id and saveflg, so only SrNo counts here: a grid 500 wide gives Bank
                ' 500 - 45 - 20 = 435.
                For lnCtr As Integer = 0 To .Cols.Count - 1
                    If .Cols(lnCtr).Visible Then
                        If lnCtr <> _FlxCol.bank Then
                            totwidth = totwidth + .Cols(lnCtr).Width
                        End If
                    End If
                Next

                .Cols(_FlxCol.bank).Width = .Width - totwidth - 20
            End With

            LoadBankMaster()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Called both from a failed constructor and from FormClosing. Errors from Dispose are ignored,
    ''' but the Finally block still closes the connection, and the state check skips an already
    ''' closed one.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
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
    Private Sub frmsSalesMan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling here stops the form from being disposed, along with its connection, while
        ' GenerateMaster is still using them.
        If _Generating Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click_1(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds a blank row only when the grid holds just the header or the last row has saveflg 1,
    ''' meaning it passed validation. This keeps at most one unvalidated row at the end. A new row
    ''' gets id 0, which Save treats as an insert, and saveflg 0. Its SrNo is the row index in three
    ''' digits, so index 5 shows "005".
    ''' </summary>
    Private Sub AddNew()
        Dim lnNewRow As Integer = 0
        Try
            If FLX.Rows.Count = 1 Then
                lnNewRow = FLX.Rows.Add.Index
                FLX.Item(lnNewRow, _FlxCol.srno) = lnNewRow.ToString("000")
                FLX.Item(lnNewRow, _FlxCol.id) = 0
                FLX.Item(lnNewRow, _FlxCol.saveflg) = 0
                FLX.Row = lnNewRow
                FLX.Col = _FlxCol.bank
                BTN_DELETE.Enabled = False
            Else
                If Val(FLX.GetDataDisplay(FLX.Rows.Count - 1, _FlxCol.saveflg)) = 1 Then
                    lnNewRow = FLX.Rows.Add.Index
                    FLX.Item(lnNewRow, _FlxCol.srno) = lnNewRow.ToString("000")
                    FLX.Item(lnNewRow, _FlxCol.id) = 0
                    FLX.Item(lnNewRow, _FlxCol.saveflg) = 0
                    FLX.Row = lnNewRow
                    FLX.Col = _FlxCol.bank
                    BTN_DELETE.Enabled = False
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Cann't add new data. Previous data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            FLX.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddNew]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        ' Only edits to the bank column trigger a save. A successful save moves down one row, or
        ' calls AddNew on the last row; AddNew accepts that call because ValidateData has just set
        ' that row's saveflg to 1.
        If e.Col <> _FlxCol.bank Then Exit Sub
        If ValidateData(e.Row, e.Col, True) Then
            If Save(e.Row) Then
                If e.Row <> FLX.Rows.Count - 1 Then
                    FLX.Row = e.Row + 1
                    FLX.Col = _FlxCol.bank
                Else
                    AddNew()
                End If
            End If
        End If
    End Sub
    Private Sub FLX_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX.AfterRowColChange
        ' Row 0 is the header. Delete is enabled only for rows whose id is above 0, meaning saved
        ' rows; the blank entry row and unsaved rows keep id 0.
        If e.NewRange.r1 <= 0 Then Exit Sub
        BTN_DELETE.Enabled = Val(FLX.GetDataDisplay(e.NewRange.r1, _FlxCol.id)) > 0
    End Sub
    ''' <summary>
    ''' The name is compared trimmed and upper-cased, so " hdfc " and "HDFC" count as duplicates.
    ''' The rows in the grid are checked, then the table, as the search may hide a bank. The
    ''' result is stored in saveflg, and Save uses that flag.
    ''' </summary>
    Private Function ValidateData(ByVal iRow As Integer, ByVal iCol As Integer, ByVal bCheckDuplicate As Boolean) As Boolean
        ' The result is returned through the function name; GoTo EndFct leaves it at False. For
        ' example, an edit to "  " trims to empty, sets saveflg 0 and returns False. An edit to
        ' "sbi" while another row shows "SBI" matches in the grid loop, so the database is never
        ' queried. Blank rows compare as empty and never match a non-empty name.
        ValidateData = False
        Try
            Dim ssearchvalue
            With FLX
                ssearchvalue = .GetDataDisplay(iRow, iCol).Trim.ToUpper
                If ssearchvalue.ToString.Length = 0 Then
                    .Item(iRow, _FlxCol.saveflg) = 0
                    DevExpress.XtraEditors.XtraMessageBox.Show("Data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo EndFct
                Else
                    .Item(iRow, _FlxCol.saveflg) = 1
                    ValidateData = True
                    If bCheckDuplicate Then
                        For SrchIndex As Integer = 1 To .Rows.Count - 1
                            If SrchIndex <> iRow Then
                                If .GetDataDisplay(SrchIndex, iCol).Trim.ToUpper = ssearchvalue Then
                                    ValidateData = False
                                    .Item(iRow, _FlxCol.saveflg) = 0
                                    DevExpress.XtraEditors.XtraMessageBox.Show("Data [" & ssearchvalue.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Exit For
                                End If
                            End If
                        Next
                        If ValidateData Then
                            Using cmd As New MySqlCommand("select count(*) from bankmst where (bank=@name) and (TrnasID<>@id);", _CONN)
                                cmd.Parameters.AddWithValue("@name", ssearchvalue.ToString)
                                ' The row's own id is passed so that a saved row being renamed
                                ' does not count itself; a new row passes 0.
                                cmd.Parameters.AddWithValue("@id", Val(.GetDataDisplay(iRow, _FlxCol.id)))
                                If CInt(cmd.ExecuteScalar()) > 0 Then
                                    ValidateData = False
                                    .Item(iRow, _FlxCol.saveflg) = 0
                                    DevExpress.XtraEditors.XtraMessageBox.Show("Data [" & ssearchvalue.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End Using
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
EndFct:
    End Function
    ''' <summary>
    ''' Saves the current row using the saveflg from its last validation; no new validation happens
    ''' here, and the result is not used.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If Save(FLX.Row) Then
        End If
    End Sub
    ''' <summary>
    ''' Reads saveflg instead of validating again, so it relies on ValidateData having run first. An
    ''' id of 0 inserts a row with a new id from GetMaxNo; any other id updates that row. The name
    ''' is stored trimmed and upper-cased, the same form ValidateData compares against. For example,
    ''' " hdfc " is saved as HDFC, while the cell keeps the typed text until the next load.
    ''' </summary>
    Private Function Save(ByVal iRow As Integer) As Boolean
        Save = False
        Dim sqls As String = ""
        Dim bid As Long = 0

        Try
            Cursor = Cursors.WaitCursor

            With FLX
                If Val(.GetDataDisplay(iRow, _FlxCol.saveflg)) = 1 Then
                    bid = Val(.GetDataDisplay(iRow, _FlxCol.id))
                    If bid = 0 Then
                        bid = _Services.GetMaxNo("bankmst", "TrnasID", "", _CONN)
                        sqls = "insert into bankmst (TrnasID,bank) values (" & bid & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.bank).Trim.ToUpper) & "'); commit;"
                    Else
                        sqls = "update bankmst set bank='" & MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.bank).Trim.ToUpper) & "'  where (TrnasID=" & bid & "); commit;"
                    End If
                    Save = _Services.ExecuteQuery(sqls, True, _CONN)
                    ' Writing the new id back makes the next save of this row an update, and the
                    ' row's Delete button can now be enabled.
                    If Save Then
                        .Item(iRow, _FlxCol.id) = bid
                    End If
                    Application.DoEvents()
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Some entries are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    FLX.Focus()
                End If
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Save]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function
    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        If Delete(FLX.Row) Then
            LoadBankMaster()
        End If
    End Sub
    ''' <summary>
    ''' Returns False without a query when the row has no saved id or the user does not answer Yes,
    ''' so the caller reloads only after an actual delete. Yes is the default button.
    ''' </summary>
    Private Function Delete(ByVal iRow As Integer) As Boolean
        Delete = False
        Dim sqls As String = ""
        Dim bid As Integer = Val(FLX.GetDataDisplay(iRow, _FlxCol.id))
        Try
            If bid > 0 Then
                If MessageBox.Show("Are you sure you want to delete this Bank?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    sqls = "delete from bankmst where (TrnasID=" & bid & "); commit;"
                    Delete = _Services.ExecuteQuery(sqls, True, _CONN)
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Delete]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The search text is a name prefix (LIKE 'text%'), so an empty string lists every bank, in
    ''' bank order. Each data row uses the same index in both grids, so a row index means the same
    ''' bank in each. Every merge checkbox is reset to unchecked. Any typed but unsaved row in FLX
    ''' is replaced by the reload.
    ''' </summary>
    Private Sub LoadBankMaster(Optional ByVal sSearchText As String = "")
        Dim ldt As New DataTable
        Dim lnCtr As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            ldt = _Services.ExecuteQuery("select * from bankmst where (bank like '" & MySqlHelper.EscapeString(sSearchText) & "%') order by bank;", _CONN).Tables(0)
            With FLX
                .BeginUpdate()
                FLX_MER_GRD.BeginUpdate()
                ' FLX gets the header, one row per bank and the blank entry row; the merge grid
                ' has no blank row. For example, 3 banks give FLX 5 rows, with row 4 blank and
                ' numbered "004", and give FLX_MER_GRD 4 rows.
                .Rows.Count = ldt.Rows.Count + 2
                FLX_MER_GRD.Rows.Count = ldt.Rows.Count + 1
                For Each lrow As DataRow In ldt.Rows
                    lnCtr = lnCtr + 1
                    .Item(lnCtr, _FlxCol.srno) = lnCtr.ToString("000")
                    .Item(lnCtr, _FlxCol.bank) = lrow("bank")
                    .Item(lnCtr, _FlxCol.id) = Val(lrow("TrnasID"))
                    .Item(lnCtr, _FlxCol.saveflg) = 1

                    FLX_MER_GRD.Item(lnCtr, _flxmCol.srno) = lnCtr.ToString("000")
                    FLX_MER_GRD.SetCellCheck(lnCtr, _flxmCol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    FLX_MER_GRD.Item(lnCtr, _flxmCol.bank) = lrow("bank")
                    FLX_MER_GRD.Item(lnCtr, _flxmCol.id) = Val(lrow("TrnasID"))
                Next
                ' The blank row may be one that held a longer list before this load.
                .Clear(C1.Win.C1FlexGrid.ClearFlags.Content, .Rows.Count - 1, 0, .Rows.Count - 1, .Cols.Count - 1)
                .Item(.Rows.Count - 1, _FlxCol.srno) = (.Rows.Count - 1).ToString("000")
                .Item(.Rows.Count - 1, _FlxCol.id) = 0
                .Item(.Rows.Count - 1, _FlxCol.saveflg) = 0
                .EndUpdate()
                FLX_MER_GRD.EndUpdate()
            End With
            ' Every checkbox was just cleared, so after a successful load this disables Merge
            ' until a row is checked again.
            BTN_MERGE.Enabled = IsAnyItemSelected()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadBankMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ldt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' F9 closes and Ctrl+F moves to the search box on any tab. Ctrl+S and Ctrl+Delete act only on
    ''' tab page 0, the edit grid; Ctrl+M acts on any other page. Each shortcut goes through
    ''' PerformClick, so the button's own handler and enabled state apply.
    ''' </summary>
    Private Sub frmsSalesMan_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F Then
            TXT_SEARCH.Focus()
        End If
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then
                BTN_SAVE.PerformClick()
            End If
            If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then
                BTN_DELETE.PerformClick()
            End If
        Else
            If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.M Then
                BTN_MERGE.PerformClick()
            End If

        End If
    End Sub
    Private Sub TXT_SEARCH_Enter(sender As Object, e As EventArgs) Handles TXT_SEARCH.Enter, TXT_SEARCH.Click
        TXT_SEARCH.SelectAll()
    End Sub
    ''' <summary>
    ''' Every keystroke reloads both grids using the text as a prefix.
    ''' </summary>
    Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged
        LoadBankMaster(TXT_SEARCH.Text)
    End Sub
    ''' <summary>
    ''' After a successful run the button is hidden once bankmst has rows, and the grids are
    ''' reloaded to show the new banks.
    ''' </summary>
    Private Sub BTN_GENERATE_Click(sender As Object, e As EventArgs) Handles BTN_GENERATE.Click
        If _Generating Then Exit Sub
        If GenerateMaster() Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Master has been generated from Payment entries.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            BTN_GENERATE.Visible = Not IsBankMasterGenerated()
            LoadBankMaster()
        End If
    End Sub
    ''' <summary>
    ''' Inserts one bankmst row for each distinct ALExpression value in recdtrn_trans_ag, except
    ''' those matching the excluded prefix. Each insert gets its id from GetMaxNo after the previous
    ''' commit. After a successful insert, the matching transaction rows get bankid set to that id.
    ''' Names are stored as they appear, not upper-cased. If an insert fails, that name's update is
    ''' skipped and the loop goes on. Only an exception makes the result False.
    ''' </summary>
    Private Function GenerateMaster() As Boolean
        GenerateMaster = False
        Dim sqls As String = ""
        Dim ldt As New DataTable
        Dim nBankID As Long = 0
        Try
            _Generating = True
            PBAR.EditValue = 0
            Cursor = Cursors.WaitCursor
            sqls = "select DISTINCT recdtrn_trans_ag.`ALExpression` as bankname" _
                & " from `recdtrn_trans_ag`" _
                & " where (`recdtrn_trans_ag`.`ALExpression` not like 'onam%')" _
                & " order by bankname;"

            ldt = _Services.ExecuteQuery(sqls, _CONN).Tables(0)
            If ldt.Rows.Count > 0 Then
                ' The progress bar runs from 0 to the number of names, and DoEvents lets it
                ' repaint on each pass; the Finally block resets it to 0.
                PBAR.Properties.Maximum = ldt.Rows.Count
                For Each lRw As DataRow In ldt.Rows
                    nBankID = _Services.GetMaxNo("bankmst", "TrnasID", "", _CONN)
                    sqls = "insert into bankmst (TrnasID,bank) values (" & nBankID & ",'" & MySqlHelper.EscapeString(lRw("bankname").ToString) & "'); commit;"
                    If _Services.ExecuteQuery(sqls, True, _CONN) Then
                        sqls = "update recdtrn_trans_ag set bankid=" & nBankID & ",ALExpression='" & MySqlHelper.EscapeString(lRw("bankname").ToString) & "' where (ALExpression='" & MySqlHelper.EscapeString(lRw("bankname").ToString) & "'); commit;"
                        _Services.ExecuteQuery(sqls, True, _CONN)
                    End If
                    PBAR.EditValue += 1
                    Application.DoEvents()
                Next
            End If
            GenerateMaster = True
        Catch ex As Exception
            GenerateMaster = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ldt.Dispose()
            Cursor = Cursors.Default
            PBAR.EditValue = 0
            _Generating = False
        End Try
    End Function
    ''' <summary>
    ''' True when bankmst has at least one row. If the query fails, the error is shown and False is
    ''' returned, which leaves Generate visible.
    ''' </summary>
    Private Function IsBankMasterGenerated() As Boolean
        IsBankMasterGenerated = False
        Try
            IsBankMasterGenerated = (_Services.ExecuteQuery("select * from bankmst;", _CONN).Tables(0).Rows.Count > 0)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsBankMasterGenerated]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Up and Down move FLX's current row while focus stays in the search box, kept within rows 1
    ''' to Rows.Count - 1. Handled is set only when the row actually moves. Enter moves focus to the
    ''' grid.
    ''' </summary>
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Down Then
            If FLX.Row < FLX.Rows.Count - 1 Then
                FLX.Row = FLX.Row + 1
                e.Handled = True
            End If
        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Up Then
            If FLX.Row > 1 Then
                FLX.Row = FLX.Row - 1
                e.Handled = True
            End If
        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            FLX.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Merge needs both a non-empty new name and at least one checked row. A single checked row is
    ''' enough; the merge then only renames that bank.
    ''' </summary>
    Private Function IsAnyItemSelected() As Boolean
        IsAnyItemSelected = False
        Try
            With FLX_MER_GRD
                If TXT_BANK_NAME.Text.Trim.Length > 0 Then
                    For lnctr As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(lnctr, _flxmCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            IsAnyItemSelected = True
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAnyItemSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Only checkbox edits change the selection, so edits to other columns are ignored.
    ''' </summary>
    Private Sub FLX_MER_GRD_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_MER_GRD.AfterEdit
        If e.Col <> _flxmCol.sel Then Exit Sub
        BTN_MERGE.Enabled = IsAnyItemSelected()
    End Sub
    Private Sub TXT_BANK_NAME_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_BANK_NAME.EditValueChanged
        BTN_MERGE.Enabled = IsAnyItemSelected()
    End Sub
    ''' <summary>
    ''' No is the default button. After a successful merge, the name box is cleared, the grids are
    ''' reloaded (which also unchecks every row) and page 0 is shown again.
    ''' </summary>
    Private Sub BTN_MERGE_Click(sender As Object, e As EventArgs) Handles BTN_MERGE.Click
        If XtraMessageBox.Show("Are you sure you want to merge the selected banks?", My.Application.Info.Title & " - Confirm Merge", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If MergeBank() Then
                XtraMessageBox.Show("Banks have been merged successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TXT_BANK_NAME.Text = ""
                LoadBankMaster()
                TAB_CTRL.SelectedTabPageIndex = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' The bank kept is the first checked row from the top, so it is the alphabetically first of
    ''' the checked banks. For example, with checked ids shown in the order 4, 7, 9, the kept id is
    ''' 4 and sIDS is "4,7,9". Bank 4 is renamed, transactions with bankid 4, 7 or 9 get bankid 4
    ''' and the new name, and bankmst rows 7 and 9 are deleted. All three statements are sent in one
    ''' ExecuteQuery call.
    ''' </summary>
    Private Function MergeBank() As Boolean
        MergeBank = False
        Dim sqls As String = ""
        Dim nFirstSelID As Integer = GetFirstSelectedBank()
        Dim sIDS As String = GetSelectedBanks()
        Try
            ' The new name may not be that of a bank outside the merge.
            Using cmd As New MySqlCommand("select count(*) from bankmst where (bank=@name) and (TrnasID not in (" & sIDS & "));", _CONN)
                cmd.Parameters.AddWithValue("@name", TXT_BANK_NAME.Text.Trim.ToUpper)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    XtraMessageBox.Show("Data [" & TXT_BANK_NAME.Text.Trim.ToUpper & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End Using
            sqls = "update bankmst set bank='" & MySqlHelper.EscapeString(TXT_BANK_NAME.Text.Trim.ToUpper) & "' where (TrnasID=" & nFirstSelID & "); commit; "

            sqls = sqls & "update recdtrn_trans_ag set bankid=" & nFirstSelID & ",ALExpression='" & MySqlHelper.EscapeString(TXT_BANK_NAME.Text.Trim.ToUpper) & "' where (bankid in (" & sIDS & ")); commit; "

            sqls = sqls & "delete from bankmst where (TrnasID<>" & nFirstSelID & ") and (TrnasID in (" & sIDS & ")); commit; "

            MergeBank = _Services.ExecuteQuery(sqls, True, _CONN)

        Catch ex As Exception
            MergeBank = False
            XtraMessageBox.Show("[MergeBank]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 when no row is checked. Only the first checked row is read.
    ''' </summary>
    Private Function GetFirstSelectedBank() As Integer
        GetFirstSelectedBank = 0
        Try
            With FLX_MER_GRD
                For lnctr As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(lnctr, _flxmCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        GetFirstSelectedBank = Val(.GetDataDisplay(lnctr, _flxmCol.id))
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetFirstSelectedBank]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Joins the displayed ids of the checked rows with commas and cuts off the trailing comma. For
    ''' example, checked ids 4 and 7 build "4,7," and return "4,7". Returns an empty string when
    ''' nothing is checked.
    ''' </summary>
    Private Function GetSelectedBanks() As String
        GetSelectedBanks = ""
        Try
            With FLX_MER_GRD
                For lnctr As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(lnctr, _flxmCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        GetSelectedBanks = GetSelectedBanks & .GetDataDisplay(lnctr, _flxmCol.id) & ","
                    End If
                Next
                If GetSelectedBanks.Trim.Length > 0 Then
                    GetSelectedBanks = Mid(GetSelectedBanks, 1, GetSelectedBanks.Length - 1)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedBanks]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
