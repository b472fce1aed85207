' Maintains the areamaster table from a form with two grids. In FLX, each Area cell is checked and
' then inserted or updated as soon as its edit ends. FLX_MER_GRD lists the same rows with check
' boxes, so several areas can be merged into one under a new name. One MySQL connection is opened
' in the constructor, used by every query here and by the _Services calls, and closed in CloseMe.
' XShow must follow construction: it sets up the columns and runs LoadAreaMaster, which refills
' both grids from one query so that their row numbers match.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Public Class xtraAreaMst
    ''' <summary>
    ''' Column indexes for FLX, assigned in InitializeCtrls; FLX cells are addressed through _FlxCol
    ''' rather than literal numbers.
    ''' </summary>
    Private Structure fcols
        Dim srno As Integer
        Dim area As Integer

        Dim id As Integer
        ''' <summary>
        ''' Hidden flag column: 1 once the row's name passed ValidateData or came from the table, 0
        ''' for a blank or rejected row; Save and AddNew read it to decide whether to proceed.
        ''' </summary>
        Dim saveflg As Integer
    End Structure
    ''' <summary>
    ''' Column indexes for FLX_MER_GRD: sel holds the merge check box and id holds the hidden
    ''' TrnasID.
    ''' </summary>
    Private Structure flxmCol
        Dim srno As Integer
        Dim sel As Integer
        Dim area As Integer
        Dim id As Integer
    End Structure

    ''' <summary>
    ''' Until InitializeCtrls runs, every index in both structures is 0.
    ''' </summary>
    Private _FlxCol As fcols
    Private _flxmCol As flxmCol

    ''' <summary>
    ''' Built from the database name passed to the constructor; supplies the connection string, new
    ''' ids and query execution.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection shared by the commands built here and the _Services calls that take it as an
    ''' argument.
    ''' </summary>
    Private _CONN As MySqlConnection

    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' If opening fails, the error is shown and CloseMe disposes the form, so XShow then
        ' returns at its IsDisposed check without showing anything.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Grids are set up and loaded before the form is shown; the load ends with the blank entry
    ''' row. Focus goes to that row after showing, when FLX can take it.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Area"
        ' InitializeCtrls must run before Show, because it assigns the column indexes and loads
        ' the rows that the code below reads.
        InitializeCtrls()
        Me.Show(parant)

        ' InitializeCtrls leaves FLX with one row, and LoadAreaMaster resizes it to at least two,
        ' so a count of 1 means the load stopped before resizing; AddNew then creates the entry
        ' row.
        If FLX.Rows.Count = 1 Then
            AddNew()
        Else
            ' Otherwise the last row is the blank entry row left by LoadAreaMaster, so the cursor
            ' starts there in the Area column.
            FLX.Row = FLX.Rows.Count - 1
            FLX.Col = _FlxCol.area
            FLX.Focus()
        End If
    End Sub

    Private Sub InitializeCtrls()
        ' Sum of the widths of visible columns other than Area, used to give Area the rest of the
        ' grid width.
        Dim wCanUsedWidth As Integer = 0

        Try
            ' Delete stays off until FLX_AfterRowColChange finds the cursor on a row whose id is
            ' positive.
            BTN_DELETE.Enabled = False

            With _FlxCol
                .srno = 0
                .area = 1

                .id = 2
                .saveflg = 3
            End With

            With _flxmCol
                .srno = 0
                .sel = 1
                .area = 2
                .id = 3
            End With

            With FLX_MER_GRD
                ' One fixed header row and one fixed column, the SrNo column.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 1

                .Cols(_flxmCol.srno).Caption = "SrNo"
                .Cols(_flxmCol.sel).Caption = "SEL"
                .Cols(_flxmCol.area).Caption = "Area"
                .Cols(_flxmCol.id).Caption = "ID"

                .Cols(_flxmCol.srno).Width = 45
                .Cols(_flxmCol.sel).Width = 40

                .Cols(_flxmCol.sel).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter

                .Cols(_flxmCol.id).Visible = False

                ' With a grid width of 400, SrNo 45 and SEL 40 are counted and ID is skipped as
                ' hidden, so Area gets 400 - 85 - 20 = 295.
                For wCtr As Integer = 0 To .Cols.Count - 1
                    If .Cols(wCtr).Visible Then
                        If wCtr <> _flxmCol.area Then
                            wCanUsedWidth += .Cols(wCtr).Width
                        End If
                    End If
                Next

                .Cols(_flxmCol.area).Width = .Width - wCanUsedWidth - 20
            End With

            ' Reset so that FLX's Area width is not reduced by FLX_MER_GRD's column widths as
            ' well.
            wCanUsedWidth = 0
            With FLX
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 1

                .Cols(_FlxCol.srno).Caption = "SrNo"
                .Cols(_FlxCol.area).Caption = "Area"
                .Cols(_FlxCol.id).Caption = "ID"
                .Cols(_FlxCol.saveflg).Caption = "saveflg"

                .Cols(_FlxCol.srno).Width = 45
                .Cols(_FlxCol.id).Visible = False
                .Cols(_FlxCol.saveflg).Visible = False

                ' Only SrNo is counted here because ID and saveflg are hidden; a width of 400
                ' gives Area 400 - 45 - 20 = 335.
                For wCtr As Integer = 0 To .Cols.Count - 1
                    If .Cols(wCtr).Visible Then
                        If wCtr <> _FlxCol.area Then
                            wCanUsedWidth += .Cols(wCtr).Width
                        End If
                    End If
                Next

                .Cols(_FlxCol.area).Width = .Width - wCanUsedWidth - 20
            End With

            ' Loaded last, so the column counts and indexes set above exist before any row is
            ' filled.
            LoadAreaMaster()
        Catch ex As Exception
            XtraMessageBox.Show("[InitializeCtrls]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the constructor on failure and from FormClosing; any exception from Dispose is
    ''' swallowed, and the connection is still closed in Finally.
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

    ''' <summary>
    ''' Every way of closing the form, whether the Close button, F9 or the window itself, passes
    ''' through here and releases the connection.
    ''' </summary>
    Private Sub frmsSalesMan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click_1(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends a blank entry row only when the grid has no data rows or the last row's saveflg is
    ''' 1; otherwise it warns and adds nothing, so no new row goes below an unvalidated last row.
    ''' </summary>
    Private Sub AddNew()
        Dim iNewRow As Integer = 0

        Try
            With FLX
                If .Rows.Count = 1 Then
                    'Add New
                    iNewRow = .Rows.Add.Index
                    ' SrNo is the row index padded to three digits, so row 7 shows "007"; id 0
                    ' marks the row as not yet stored, which makes Save insert it.
                    .Item(iNewRow, _FlxCol.srno) = iNewRow.ToString("000")
                    .Item(iNewRow, _FlxCol.id) = 0
                    .Item(iNewRow, _FlxCol.saveflg) = 0

                    .Row = iNewRow
                    .Col = _FlxCol.area
                    BTN_DELETE.Enabled = False
                Else
                    ' Val of an empty cell is 0, so a blank flag counts as not valid.
                    If Val(.GetDataDisplay(.Rows.Count - 1, _FlxCol.saveflg)) = 1 Then
                        'Add New
                        iNewRow = .Rows.Add.Index
                        .Item(iNewRow, _FlxCol.srno) = iNewRow.ToString("000")
                        .Item(iNewRow, _FlxCol.id) = 0
                        .Item(iNewRow, _FlxCol.saveflg) = 0

                        .Row = iNewRow
                        .Col = _FlxCol.area
                        BTN_DELETE.Enabled = False
                    Else
                        XtraMessageBox.Show("Cann't add new data. Previous data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                FLX.Focus()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[AddNew]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' An edited Area cell is validated, including the duplicate check, and saved at once. On
    ''' success the cursor moves to the next row, or from the last row AddNew opens a new entry row;
    ''' on failure the cursor stays put.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = _FlxCol.area Then
            If ValidateData(e.Row, e.Col, True) Then
                If Save(e.Row) Then
                    If e.Row <> FLX.Rows.Count - 1 Then
                        FLX.Row = e.Row + 1
                        FLX.Col = _FlxCol.area
                    Else
                        AddNew()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub FLX_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX.AfterRowColChange
        If e.NewRange.r1 > 0 Then
            ' Only stored rows (id > 0) can be deleted; the entry row carries id 0, so Delete is
            ' off there.
            BTN_DELETE.Enabled = Val(FLX.GetDataDisplay(e.NewRange.r1, _FlxCol.id)) > 0
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the trimmed, upper-cased cell text is non-blank and, if
    ''' bCheckDuplicate is set, is absent from other FLX rows and from other table rows. It sets
    ''' saveflg to 1 or 0 to match, which Save reads later; an exception gives False.
    ''' </summary>
    Private Function ValidateData(ByVal iRow As Integer, ByVal iCol As Integer, ByVal bCheckDuplicate As Boolean) As Boolean
        Dim wRtnVal As Boolean = False
        Dim wValue As Object
        Dim wCtr As Integer

        Try
            With FLX
                ' Both sides of each comparison are trimmed and upper-cased, so " north " matches
                ' "NORTH".
                wValue = .GetDataDisplay(iRow, iCol).Trim.ToUpper
                If wValue.ToString.Length = 0 Then
                    .Item(iRow, _FlxCol.saveflg) = 0
                    XtraMessageBox.Show("Data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Leaving here skips the duplicate checks with wRtnVal still False.
                    Exit Try
                Else
                    .Item(iRow, _FlxCol.saveflg) = 1
                    wRtnVal = True
                End If

                If bCheckDuplicate Then
                    'Check if the area exists in another row
                    For wCtr = 1 To .Rows.Count - 1
                        If wCtr <> iRow Then
                            If .GetDataDisplay(wCtr, iCol).Trim.ToUpper = wValue Then
                                wRtnVal = False
                                .Item(iRow, _FlxCol.saveflg) = 0
                                XtraMessageBox.Show("Data [" & wValue.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit For
                            End If
                        End If
                    Next
                    If wRtnVal Then
                        ' The grid holds only the rows the search shows, so the table is asked too.
                        Using wCmd As New MySqlCommand("select count(*) from areamaster where (AreaName=@name) and (TrnasID<>@id);", _CONN)
                            wCmd.Parameters.AddWithValue("@name", wValue.ToString)
                            ' A new row passes id 0, so it is compared with every stored row whose
                            ' TrnasID is not 0; a stored row excludes its own record, so re-saving
                            ' an unchanged name passes.
                            wCmd.Parameters.AddWithValue("@id", Val(.GetDataDisplay(iRow, _FlxCol.id)))
                            If CInt(wCmd.ExecuteScalar()) > 0 Then
                                wRtnVal = False
                                .Item(iRow, _FlxCol.saveflg) = 0
                                XtraMessageBox.Show("Data [" & wValue.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End Using
                    End If
                End If

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateData]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return wRtnVal
    End Function

    ''' <summary>
    ''' Saves the row under the cursor; the result is not used further.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If Save(FLX.Row) Then

        End If
    End Sub

    ''' <summary>
    ''' Writes one FLX row to areamaster, inserting when the id cell is 0 and updating otherwise,
    ''' with the name trimmed, upper-cased and escaped. A row whose saveflg is not 1 is refused with
    ''' a warning, and the method returns False.
    ''' </summary>
    Private Function Save(iRow As Integer) As Boolean
        Dim wRtnVal As Boolean = False
        Dim wStr As String = ""
        Dim wId As Long = 0

        Try
            Cursor = Cursors.WaitCursor

            With FLX
                If Val(.GetDataDisplay(iRow, _FlxCol.saveflg)) = 1 Then
                    wId = Val(.GetDataDisplay(iRow, _FlxCol.id))

                    If wId = 0 Then
                        'New Data
                        wId = _Services.GetMaxNo("areamaster", "TrnasID", "", _CONN)

                        wStr = "insert into areamaster (TrnasID,AreaName) values (" & wId & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.area).Trim.ToUpper) & "'); commit;"
                    Else
                        'Old Data
                        wStr = "update areamaster set AreaName='" & MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.area).Trim.ToUpper) & "' " & _
                                " where (TrnasID=" & wId & "); commit;"
                    End If

                    wRtnVal = _Services.ExecuteQuery(wStr, True, _CONN)
                    If wRtnVal Then
                        .Item(iRow, _FlxCol.id) = wId
                    End If

                    ' Processes pending window messages before Finally restores the cursor.
                    Application.DoEvents()
                Else
                    XtraMessageBox.Show("Some entries are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FLX.Focus()
                    Exit Try
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Save]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try

        Return wRtnVal
    End Function

    ''' <summary>
    ''' After a successful delete the grids are reloaded with no search text, which renumbers SrNo
    ''' and refills the merge grid.
    ''' </summary>
    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        If Delete(FLX.Row) Then
            LoadAreaMaster()
        End If
    End Sub

    ''' <summary>
    ''' Acts only on rows with a positive id and only after the user answers Yes. It returns False
    ''' for the entry row, for No and for a failed query, and in those cases the caller does not
    ''' reload.
    ''' </summary>
    Private Function Delete(iRow As Integer) As Boolean
        Dim wRtnVal As Boolean = False
        Dim wStr As String = ""
        Dim wId As Integer = Val(FLX.GetDataDisplay(iRow, _FlxCol.id))

        Try
            If wId > 0 Then
                If MessageBox.Show("Are you sure you want to delete this Area?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    wStr = "delete from areamaster where (TrnasID=" & wId & "); commit;"
                    wRtnVal = _Services.ExecuteQuery(wStr, True, _CONN)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Delete]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return wRtnVal
    End Function


    ''' <summary>
    ''' sSearchText is a name prefix, so "NO" lists the areas whose names start with NO, ordered by
    ''' name. Both grids get one row per record in the same order, so row n of FLX and row n of
    ''' FLX_MER_GRD describe the same area.
    ''' </summary>
    Private Sub LoadAreaMaster(Optional ByVal sSearchText As String = "")
        Dim wTbl As New DataTable
        Dim wRCtr As Integer = 0

        Try
            Cursor = Cursors.WaitCursor

            wTbl = _Services.ExecuteQuery("select * from areamaster where (AreaName like '" & MySqlHelper.EscapeString(sSearchText) & "%') order by AreaName;", _CONN).Tables(0)

            With FLX
                .BeginUpdate()
                FLX_MER_GRD.BeginUpdate()

                ' Sizing to the result count plus the header and a blank entry row drops any
                ' unsaved row and clears every merge check.
                .Rows.Count = wTbl.Rows.Count + 2
                ' The merge grid gets the header plus one row per record and no entry row: 5
                ' records give FLX 7 rows (blank entry at row 6) and FLX_MER_GRD 6 rows.
                FLX_MER_GRD.Rows.Count = wTbl.Rows.Count + 1

                For Each wDataRow As DataRow In wTbl.Rows
                    wRCtr += 1

                    ' wRCtr runs from 1 to the record count, matching the grid rows below the
                    ' header.
                    .Item(wRCtr, _FlxCol.srno) = wRCtr.ToString("000")
                    .Item(wRCtr, _FlxCol.area) = wDataRow("AreaName")
                    .Item(wRCtr, _FlxCol.id) = Val(wDataRow("TrnasID"))
                    ' Loaded rows are marked valid, so they can be updated and AddNew accepts them
                    ' as the last row.
                    .Item(wRCtr, _FlxCol.saveflg) = 1


                    FLX_MER_GRD.Item(wRCtr, _flxmCol.srno) = wRCtr.ToString("000")
                    ' Every merge check starts unchecked after each load.
                    FLX_MER_GRD.SetCellCheck(wRCtr, _flxmCol.sel, CheckEnum.Unchecked)
                    FLX_MER_GRD.Item(wRCtr, _flxmCol.area) = wDataRow("AreaName")
                    FLX_MER_GRD.Item(wRCtr, _flxmCol.id) = Val(wDataRow("TrnasID"))

                Next
                ' The blank row may be one that held a longer list before this load.
                .Clear(C1.Win.C1FlexGrid.ClearFlags.Content, .Rows.Count - 1, 0, .Rows.Count - 1, .Cols.Count - 1)
                ' The entry row gets SrNo of its own index, id 0 and saveflg 0; with 5 records,
                ' row 6 shows "006".
                .Item(.Rows.Count - 1, _FlxCol.srno) = (.Rows.Count - 1).ToString("000")
                .Item(.Rows.Count - 1, _FlxCol.id) = 0
                .Item(.Rows.Count - 1, _FlxCol.saveflg) = 0

                .EndUpdate()
                FLX_MER_GRD.EndUpdate()
            End With

            ' Rechecked because the reload cleared every merge check.
            BTN_MERGE.Enabled = IsAnyItemSelected
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAreaMaster]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed in Finally, also when the query throws.
            wTbl.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' F9 closes the form and Ctrl+F jumps to the search box on any tab. Ctrl+S and Ctrl+Delete act
    ''' only on tab 0, and Ctrl+M acts on any other tab, each through its button's PerformClick.
    ''' </summary>
    Private Sub frmsSalesMan_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F Then
                TXT_SEARCH.Focus()
            End If
        End If

        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            If e.Control = True And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.S Then
                    BTN_SAVE.PerformClick()
                End If

                If e.KeyCode = Keys.Delete Then
                    BTN_DELETE.PerformClick()
                End If
            End If
        Else
            If e.Control = True And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.M Then
                    BTN_MERGE.PerformClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting the whole text means typing replaces the previous search.
    ''' </summary>
    Private Sub TXT_SEARCH_Enter(sender As Object, e As EventArgs) Handles TXT_SEARCH.Enter, TXT_SEARCH.Click
        TXT_SEARCH.SelectAll()
    End Sub

    ''' <summary>
    ''' Each change reruns the prefix query, which drops any unsaved entry row and every merge
    ''' check.
    ''' </summary>
    Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged
        LoadAreaMaster(TXT_SEARCH.Text)
    End Sub

    ''' <summary>
    ''' Up and Down move FLX's cursor while focus stays in the search box, within rows 1 to the
    ''' last, entry row; Enter hands focus to the grid.
    ''' </summary>
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Down Then
                If FLX.Row < FLX.Rows.Count - 1 Then
                    With FLX
                        .Row = .Row + 1
                        e.Handled = True
                    End With
                End If
            ElseIf e.KeyCode = Keys.Up Then
                If FLX.Row > 1 Then
                    With FLX
                        .Row = .Row - 1
                        e.Handled = True
                    End With
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                FLX.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' True only when TXT_AREA_NAME holds non-blank text and at least one row is checked, so Merge
    ''' needs both a new name and a selection; a single checked row is enough.
    ''' </summary>
    Private Function IsAnyItemSelected() As Boolean
        Dim wRtnVal As Boolean = False
        Try
            With FLX_MER_GRD
                If TXT_AREA_NAME.Text.Trim.Length > 0 Then
                    For wCtr As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(wCtr, _flxmCol.sel) = CheckEnum.Checked Then
                            wRtnVal = True
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyItemSelected]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return wRtnVal
    End Function

    ''' <summary>
    ''' Only edits to the check-box column change whether a merge is possible.
    ''' </summary>
    Private Sub FLX_MER_GRD_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_MER_GRD.AfterEdit
        If e.Col = _flxmCol.sel Then
            BTN_MERGE.Enabled = IsAnyItemSelected()
        End If
    End Sub

    ''' <summary>
    ''' Typing or clearing the new name rechecks whether Merge can be enabled.
    ''' </summary>
    Private Sub TXT_BANK_NAME_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_AREA_NAME.EditValueChanged
        BTN_MERGE.Enabled = IsAnyItemSelected()
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. After a successful merge the name is cleared, both grids
    ''' are reloaded and the first tab is shown again.
    ''' </summary>
    Private Sub BTN_MERGE_Click(sender As Object, e As EventArgs) Handles BTN_MERGE.Click
        If XtraMessageBox.Show("Are you sure you want to merge the selected areas?", My.Application.Info.Title & " - Confirm Merge", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If MergeArea() Then
                XtraMessageBox.Show("Areas have been merged successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TXT_AREA_NAME.Text = ""
                LoadAreaMaster()
                TAB_CTRL.SelectedTabPageIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the top-most checked area, renames it, repoints accounts and deletes the other checked
    ''' areas. For example, with ids 4, 9 and 12 checked in that grid order, wFirstId is 4 and
    ''' wIdList is "4,9,12". Accounts with AreaCode 4, 9 or 12 get '4', and areas 9 and 12 are
    ''' deleted.
    ''' </summary>
    Private Function MergeArea() As Boolean
        Dim wRtnVal As Boolean = False
        Dim wStr As String = ""
        ' Both values are read from FLX_MER_GRD's checks before any query runs.
        Dim wFirstId As Integer = GetFirstSelectedArea()
        Dim wIdList As String = GetSelectedAreas()

        Try
            ' The new name may not be that of an area outside the merge.
            Using wCmd As New MySqlCommand("select count(*) from areamaster where (AreaName=@name) and (TrnasID not in (" & wIdList & "));", _CONN)
                wCmd.Parameters.AddWithValue("@name", TXT_AREA_NAME.Text.Trim.ToUpper)
                If CInt(wCmd.ExecuteScalar()) > 0 Then
                    XtraMessageBox.Show("Data [" & TXT_AREA_NAME.Text.Trim.ToUpper & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End Using

            'Assign first selected area with new name.
            wStr = "update areamaster set AreaName='" & MySqlHelper.EscapeString(TXT_AREA_NAME.Text.Trim.ToUpper) & "' where (TrnasID=" & wFirstId & "); commit; "

            'Set area code in merge to first selected area code
            wStr &= "update accountmaster set AreaCode='" & wFirstId & "' where (AreaCode in (" & wIdList & ")); commit; "

            'Delete area except first ID
            wStr &= "delete from areamaster where (TrnasID<>" & wFirstId & ") and (TrnasID in (" & wIdList & ")); commit; "

            ' The three statements go to the server in one call, each followed by commit. Accounts
            ' are repointed before the other areas are deleted, and only the combined result is
            ' returned.
            wRtnVal = _Services.ExecuteQuery(wStr, True, _CONN)
        Catch ex As Exception
            wRtnVal = False
            XtraMessageBox.Show("[MergeArea]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return wRtnVal
    End Function

    ''' <summary>
    ''' Returns the id of the top-most checked row, or 0 when none is checked.
    ''' </summary>
    Private Function GetFirstSelectedArea() As Integer
        Dim wRtnVal As Integer = 0

        Try
            With FLX_MER_GRD
                For wCtr As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(wCtr, _flxmCol.sel) = CheckEnum.Checked Then
                        wRtnVal = Val(.GetDataDisplay(wCtr, _flxmCol.id))
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetFirstSelectedArea]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return wRtnVal
    End Function

    ''' <summary>
    ''' Joins the ids of checked rows in grid order with commas; checks on ids 4 and 9 give "4,9",
    ''' and no checks give "".
    ''' </summary>
    Private Function GetSelectedAreas() As String
        Dim wRtnVal As String = ""

        Try
            With FLX_MER_GRD
                For wCtr As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(wCtr, _flxmCol.sel) = CheckEnum.Checked Then
                        wRtnVal &= .GetDataDisplay(wCtr, _flxmCol.id) & ","
                    End If
                Next
            End With

            If wRtnVal.Trim.Length > 0 Then
                ' Mid keeps everything except the last character, the trailing comma.
                wRtnVal = Mid(wRtnVal, 1, wRtnVal.Length - 1)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedAreas]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return wRtnVal
    End Function

End Class
