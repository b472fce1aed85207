' Maintains the dyeingmstr table of master names through two grids that are filled together. FLX
' is used for inline add, edit and delete. FLX_MER_GRD, on another tab, lets several masters be
' checked and merged under the name typed in TXT_BANK_NAME. Editing a name in FLX runs
' ValidateData, which sets the hidden saveflg column, and Save writes the row only when that flag
' is 1; Save then stores the TrnasID back in the hidden id column. Delete and merge both look at
' billmaster rows with MenuType between 3200 and 3299 that point at a master through BRKCHLNID. A
' single MySQL connection is opened in the constructor, shared by every query and closed in
' CloseMe; XShow sets the column indices that every other handler reads.
Imports DevExpress.XtraEditors

Public Class xtraDyeingMsters
#Region "Declarations"
    ''' <summary>
    ''' Column positions in FLX. They are set in InitializeCtrls and stay at zero until it runs.
    ''' </summary>
    Private Structure fcols
        Dim srno, master, id, saveflg As Integer
    End Structure

    ''' <summary>
    ''' Column positions in FLX_MER_GRD, where sel is the checkbox column that marks a master for
    ''' merging.
    ''' </summary>
    Private Structure flxmCol
        Dim srno, sel, master, id As Integer
    End Structure

    Private _FlxCol As fcols
    Private _flxmCol As flxmCol
    ''' <summary>
    ''' Supplies the connection string, GetMaxNo and ExecuteQuery. CloseMe sets it to Nothing.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The one connection passed to every command and ExecuteQuery call in the form.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
#End Region
#Region "Constructor"
    ''' <summary>
    ''' If the connection cannot open, the error is shown and CloseMe disposes the form, which is
    ''' why XShow first checks IsDisposed.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' InitializeCtrls runs before Show so that both grids are laid out and filled. AddNew runs
    ''' after Show so the blank row follows the loaded rows and focus can reach a visible grid.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Dyeing Master"
        Call InitializeCtrls()
        Me.Show(parant)
        Call AddNew()
    End Sub

    ''' <summary>
    ''' Each grid's master column takes the width left over. For example, if FLX_MER_GRD is 500
    ''' wide, the visible non-master columns are srno 45 and sel 40, totalling 85. The hidden ID
    ''' column is skipped, so the master column gets 500 - 85 - 20 = 395.
    ''' </summary>
    Private Sub InitializeCtrls()
        Dim fixwdt As Integer = 0
        Try
            BTN_DELETE.Enabled = False
            With _FlxCol
                .srno = 0
                .master = 1
                .id = 2
                .saveflg = 3
            End With
            With _flxmCol
                .srno = 0
                .sel = 1
                .master = 2
                .id = 3
            End With
            With FLX_MER_GRD
                ' Only the header row is left here; LoadMasters resizes the row count to fit the
                ' data.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(_flxmCol.srno).Caption = "SrNo"
                .Cols(_flxmCol.sel).Caption = "SEL"
                .Cols(_flxmCol.master).Caption = "Master Name"
                .Cols(_flxmCol.id).Caption = "ID"
                .Cols(_flxmCol.srno).Width = 45
                .Cols(_flxmCol.sel).Width = 40
                .Cols(_flxmCol.sel).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(_flxmCol.id).Visible = False
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _flxmCol.master Then fixwdt += .Cols(i).Width
                    End If
                Next
                .Cols(_flxmCol.master).Width = FLX_MER_GRD.Width - fixwdt - 20
            End With

            ' The width total is reset because the same accumulator is reused for the second grid.
            fixwdt = 0
            With FLX
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(_FlxCol.srno).Caption = "SrNo"
                .Cols(_FlxCol.master).Caption = "Master Name"
                .Cols(_FlxCol.id).Caption = "ID"
                .Cols(_FlxCol.saveflg).Caption = "saveflg"
                .Cols(_FlxCol.srno).Width = 45
                .Cols(_FlxCol.id).Visible = False
                .Cols(_FlxCol.saveflg).Visible = False

                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _FlxCol.master Then fixwdt += .Cols(i).Width
                    End If
                Next
                .Cols(_FlxCol.master).Width = FLX.Width - fixwdt - 20
            End With
            ' With no search text the LIKE pattern is just '%', so every master is loaded.
            LoadMasters()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reached both from a failed constructor and from FormClosing. Exceptions from Dispose are
    ''' swallowed, and the Finally block still closes the connection, but only when it is not
    ''' already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub frmsSalesMan_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends a blank row only when the grid has just the header, or when the last row's saveflg
    ''' is 1. This keeps at most one unsaved row, and it sits at the end. For example, with 3 loaded
    ''' masters the new row gets index 4 and srno "004". An id of 0 tells Save to insert rather than
    ''' update.
    ''' </summary>
    Private Sub AddNew()
        Dim iRow As Integer = 0
        Try
            If FLX.Rows.Count = 1 Then
                iRow = FLX.Rows.Add().Index
                FLX(iRow, _FlxCol.srno) = iRow.ToString("000")
                FLX(iRow, _FlxCol.id) = 0
                FLX(iRow, _FlxCol.saveflg) = 0
                FLX.Row = iRow
                FLX.Col = _FlxCol.master
                ' A new row has no stored id, so deleting is not offered for it.
                BTN_DELETE.Enabled = False
            Else
                ' A saveflg of 0 on the last row means it is blank, is a duplicate, or has not yet
                ' passed validation, so no further row is added.
                If Val(FLX.GetDataDisplay(FLX.Rows.Count - 1, _FlxCol.saveflg)) = 1 Then
                    iRow = FLX.Rows.Add().Index
                    FLX(iRow, _FlxCol.srno) = iRow.ToString("000")
                    FLX(iRow, _FlxCol.id) = 0
                    FLX(iRow, _FlxCol.saveflg) = 0
                    FLX.Row = iRow
                    FLX.Col = _FlxCol.master
                    BTN_DELETE.Enabled = False
                Else
                    XtraMessageBox.Show("Cann't add new data. Previous data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            FLX.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddNew]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only edits to the master column are handled. A valid, saved edit moves to the next row. When
    ''' the edited row is the last one, AddNew appends a fresh row instead, which lets names be
    ''' entered one after another.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = _FlxCol.master Then
            If ValidateData(e.Row, e.Col, True) Then
                If Save(e.Row) Then
                    If e.Row <> FLX.Rows.Count - 1 Then
                        FLX.Row = e.Row + 1
                        FLX.Col = _FlxCol.master
                    Else
                        AddNew()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete is enabled only for rows whose id is above 0, meaning rows already stored. Row 0 is
    ''' the header and is skipped.
    ''' </summary>
    Private Sub FLX_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX.AfterRowColChange
        If e.NewRange.r1 > 0 Then
            BTN_DELETE.Enabled = (Val(FLX.GetDataDisplay(e.NewRange.r1, _FlxCol.id)) > 0)
        End If
    End Sub

    ''' <summary>
    ''' Sets saveflg as a side effect. It is 0 for a blank value or a duplicate, and 1 otherwise.
    ''' Values are compared trimmed and upper-cased, so "abc " matches "ABC". The rows in the grid
    ''' are checked, then the table, as the search may hide a master.
    ''' </summary>
    Private Function ValidateData(ByVal iRow As Integer, ByVal iCol As Integer, ByVal bCheckDuplicate As Boolean) As Boolean
        ValidateData = False
        Try
            Dim sVal As Object = Nothing
            With FLX
                ' The trimmed, upper-cased text is used both for the grid comparison and for the
                ' database query.
                sVal = .GetDataDisplay(iRow, iCol).Trim.ToUpper
                If sVal.ToString.Length = 0 Then
                    .Item(iRow, _FlxCol.saveflg) = 0
                    XtraMessageBox.Show("Data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                Else
                    .Item(iRow, _FlxCol.saveflg) = 1
                End If
                ValidateData = True
                If bCheckDuplicate Then
                    ' The loop starts at 1 to skip the header and passes over the edited row
                    ' itself.
                    For i As Integer = 1 To .Rows.Count - 1
                        If i <> iRow Then
                            If .GetDataDisplay(i, iCol).Trim.ToUpper = sVal Then
                                ValidateData = False
                                .Item(iRow, _FlxCol.saveflg) = 0
                                XtraMessageBox.Show("Data [" & sVal.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit For
                            End If
                        End If
                    Next
                    If ValidateData Then
                        ' The TrnasID<>@id condition keeps an existing master from matching its
                        ' own record. A new row has id 0 and so is compared with every stored
                        ' master. Save stores names upper-cased, which is why the upper-cased sVal
                        ' is the value compared here.
                        Using cmd As New MySql.Data.MySqlClient.MySqlCommand("select count(*) from dyeingmstr where (mname=@name) and (TrnasID<>@id);", _CONN)
                            cmd.Parameters.AddWithValue("@name", sVal.ToString)
                            cmd.Parameters.AddWithValue("@id", Val(.GetDataDisplay(iRow, _FlxCol.id)))
                            If CInt(cmd.ExecuteScalar()) > 0 Then
                                ValidateData = False
                                .Item(iRow, _FlxCol.saveflg) = 0
                                XtraMessageBox.Show("Data [" & sVal.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End Using
                    End If
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves the current FLX row using whatever saveflg the last validation left; the result is not
    ''' used.
    ''' </summary>
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        If Save(FLX.Row) Then
        End If
    End Sub

    ''' <summary>
    ''' Writes only rows whose saveflg is 1. A row with id 0 gets a TrnasID from GetMaxNo on
    ''' dyeingmstr.TrnasID and is inserted; any other row is updated by its id. The name is stored
    ''' trimmed, upper-cased and escaped. On success the id is written back, so later saves of the
    ''' row update it instead of inserting again.
    ''' </summary>
    Private Function Save(ByVal iRow As Integer) As Boolean
        Save = False
        Dim sSQL As String = ""
        Dim lID As Long = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With FLX
                If Val(.GetDataDisplay(iRow, _FlxCol.saveflg)) = 1 Then
                    lID = Val(.GetDataDisplay(iRow, _FlxCol.id))
                    If lID = 0 Then
                        lID = _Services.GetMaxNo("dyeingmstr", "TrnasID", "", _CONN)
                        sSQL = "insert into dyeingmstr (TrnasID,mname) values (" & lID & ",'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.master).Trim.ToUpper) & "'); commit;"
                    Else
                        sSQL = "update dyeingmstr set mname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.master).Trim.ToUpper) & "' where (TrnasID=" & lID & "); commit;"
                    End If
                    Save = _Services.ExecuteQuery(sSQL, True, _CONN)
                    If Save Then .Item(iRow, _FlxCol.id) = lID
                    ' Lets pending window messages be processed before returning to the caller.
                    Application.DoEvents()
                Else
                    XtraMessageBox.Show("Some entries are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FLX.Focus()
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Save]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' After a successful delete the grids are reloaded with no search text, and a blank row is
    ''' appended for new entry.
    ''' </summary>
    Private Sub BTN_DELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DELETE.Click
        If Delete(FLX.Row) Then
            Call LoadMasters()
            Call AddNew()
        End If
    End Sub

    ''' <summary>
    ''' Only rows with a stored id can be deleted. A master referenced by billmaster is refused, and
    ''' the user must confirm. The result is True only when the delete query reports success.
    ''' </summary>
    Private Function Delete(ByVal iRow As Integer) As Boolean
        Delete = False
        Dim sSQL As String = ""
        Dim iID As Integer = Val(FLX.GetDataDisplay(iRow, _FlxCol.id))
        Try
            If iID > 0 Then
                If IsMasterUsed(iID) Then
                    XtraMessageBox.Show("Couldn't delete this master. It's alredy in use!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    If XtraMessageBox.Show("Are you sure you want to delete this Master?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        sSQL = "delete from dyeingmstr where (TrnasID=" & iID & "); commit;"
                        Delete = _Services.ExecuteQuery(sSQL, True, _CONN)
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Delete]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fills both grids in one pass, in the same row order, from masters whose name starts with the
    ''' search text, sorted by mname. For example, "RE" matches names beginning with RE. Resetting
    ''' the row counts drops any unsaved row in FLX and clears every merge checkbox. Loaded rows get
    ''' saveflg 1, so AddNew can append after them. A Nothing search text is treated as empty.
    ''' </summary>
    Private Sub LoadMasters(Optional ByVal sSearchText As String = "")
        Dim _dTable As New DataTable
        Dim i As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            _dTable = _Services.ExecuteQuery("select * from dyeingmstr where (mname like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(sSearchText, "")) & "%') order by mname;", _CONN).Tables(0)
            With FLX
                .BeginUpdate()
                FLX_MER_GRD.BeginUpdate()
                ' The extra row is the fixed header, so data rows run from 1 to the table's row
                ' count.
                .Rows.Count = _dTable.Rows.Count + 1
                FLX_MER_GRD.Rows.Count = _dTable.Rows.Count + 1
                For Each dr As DataRow In _dTable.Rows
                    i += 1
                    .Item(i, _FlxCol.srno) = i.ToString("000")
                    .Item(i, _FlxCol.master) = dr("mname")
                    .Item(i, _FlxCol.id) = Val(dr("TrnasID"))
                    .Item(i, _FlxCol.saveflg) = 1

                    FLX_MER_GRD.Item(i, _flxmCol.srno) = i.ToString("000")
                    FLX_MER_GRD.SetCellCheck(i, _flxmCol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    FLX_MER_GRD.Item(i, _flxmCol.master) = dr("mname")
                    FLX_MER_GRD.Item(i, _flxmCol.id) = Val(dr("TrnasID"))
                Next
                .EndUpdate()
                FLX_MER_GRD.EndUpdate()
            End With

            ' All checks are now cleared, so this recomputes the merge button state from the fresh
            ' grid.
            BTN_MERGE.Enabled = IsAnyItemSelected()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed and the cursor restored, even after a failed query.
            _dTable.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' F9 closes the form and Ctrl+F goes to the search box. On the first tab, Ctrl+S saves and
    ''' Ctrl+Delete deletes; on any other tab, Ctrl+M merges.
    ''' </summary>
    Private Sub frmsSalesMan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        End If

        If e.Control And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F Then TXT_SEARCH.Focus()
        End If

        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            If e.Control And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
                If e.KeyCode = Keys.Delete Then BTN_DELETE.PerformClick()
            End If
        Else
            If e.Control And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.M Then BTN_MERGE.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_SEARCH_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SEARCH.Enter, TXT_SEARCH.Click
        TXT_SEARCH.SelectAll()
    End Sub

    ''' <summary>
    ''' Every change to the search text queries the database again and refills both grids.
    ''' </summary>
    Private Sub TXT_SEARCH_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SEARCH.EditValueChanged
        Call LoadMasters(TXT_SEARCH.Text)
    End Sub

    ''' <summary>
    ''' True when any billmaster row with MenuType between 3200 and 3299 has BRKCHLNID equal to this
    ''' master. After a query error the message is shown and the result stays False.
    ''' </summary>
    Private Function IsMasterUsed(ByVal masterid As Integer) As Boolean
        IsMasterUsed = False
        Try
            IsMasterUsed = _Services.ExecuteQuery("select BRKCHLNID from billmaster where (BRKCHLNID=" & masterid & ") AND (MenuType between 3200 and 3299);", _CONN).Tables(0).Rows.Count > 0
        Catch ex As Exception
            XtraMessageBox.Show("[IsMasterUsed]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Up and Down move FLX's current row while focus stays in the search box. The limits of 1 and
    ''' the last row keep the selection off the header, and the key is marked handled only when the
    ''' row actually moved. Enter hands focus to the grid.
    ''' </summary>
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Down Then
                If FLX.Row < FLX.Rows.Count - 1 Then
                    With FLX
                        .Row += 1
                    End With
                    e.Handled = True
                End If
            ElseIf e.KeyCode = Keys.Up Then
                If FLX.Row > 1 Then
                    With FLX
                        .Row -= 1
                    End With
                    e.Handled = True
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                FLX.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' True only when a merge name has been typed and at least one row is checked. BTN_MERGE is
    ''' enabled from this result.
    ''' </summary>
    Private Function IsAnyItemSelected() As Boolean
        IsAnyItemSelected = False
        Try
            With FLX_MER_GRD
                If TXT_BANK_NAME.Text.Trim.Length > 0 Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(i, _flxmCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            IsAnyItemSelected = True
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAnyItemSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Only changes to the checkbox column can alter whether the merge button should be enabled.
    ''' </summary>
    Private Sub FLX_MER_GRD_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_MER_GRD.AfterEdit
        If e.Col = _flxmCol.sel Then BTN_MERGE.Enabled = IsAnyItemSelected()
    End Sub

    Private Sub TXT_BANK_NAME_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_BANK_NAME.EditValueChanged
        BTN_MERGE.Enabled = IsAnyItemSelected()
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. After a successful merge the name box is cleared, the grids
    ''' are reloaded, which unchecks everything, and the first tab is shown again.
    ''' </summary>
    Private Sub BTN_MERGE_Click(sender As Object, e As EventArgs) Handles BTN_MERGE.Click
        If XtraMessageBox.Show("Are you sure you want to merge the selected Masters?", My.Application.Info.Title & " - Confirm Merge", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If MergeMasters() Then
                XtraMessageBox.Show("Masters have been merged successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TXT_BANK_NAME.Text = ""
                Call LoadMasters()
                TAB_CTRL.SelectedTabPageIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first checked master is kept and every checked id is listed. The name check excludes all
    ''' the selected masters, so one of them may already hold the new name. The keeper is renamed,
    ''' billmaster rows pointing at any selected id are repointed to the keeper, and the other
    ''' selected masters are deleted. For example, with checked ids 5, 9 and 12, row 5 is renamed,
    ''' bills with 9 or 12 move to 5, and rows 9 and 12 are deleted.
    ''' </summary>
    Private Function MergeMasters() As Boolean
        MergeMasters = False
        Dim sSQL As String = ""
        Dim iMstID As Integer = GetFirstSelectedMaster()
        Dim sMutIDs As String = GetSelectedMasters()
        Try
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("select count(*) from dyeingmstr where (mname=@name) and (TrnasID not in (" & sMutIDs & "));", _CONN)
                cmd.Parameters.AddWithValue("@name", TXT_BANK_NAME.Text.Trim.ToUpper)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    XtraMessageBox.Show("Data [" & TXT_BANK_NAME.Text.Trim.ToUpper & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End Using
            sSQL = "update dyeingmstr set mname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_BANK_NAME.Text.Trim.ToUpper) & "' where (TrnasID=" & iMstID & "); commit; "
            ' The repointing comes before the delete so that bills move to the keeper before the
            ' old masters are removed.
            sSQL &= "update billmaster set BRKCHLNID=" & iMstID & " where (BRKCHLNID in (" & sMutIDs & ")) AND (MenuType between 3200 and 3299); commit; "
            ' The TrnasID<>iMstID condition keeps the surviving master out of the delete even
            ' though its id is in the list.
            sSQL &= "delete from dyeingmstr where (TrnasID<>" & iMstID & ") and (TrnasID in (" & sMutIDs & ")); commit; "
            MergeMasters = _Services.ExecuteQuery(sSQL, True, _CONN)
        Catch ex As Exception
            MergeMasters = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[MergeMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the id of the topmost checked row, or 0 when none is checked. Rows are loaded
    ''' ordered by mname, so this is the first selected name in that order.
    ''' </summary>
    Private Function GetFirstSelectedMaster() As Integer
        GetFirstSelectedMaster = 0
        Try
            With FLX_MER_GRD
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _flxmCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        GetFirstSelectedMaster = Val(.GetDataDisplay(i, _flxmCol.id))
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetFirstSelectedMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a comma-separated id list from checked rows, for example "5,9,12". Mid removes the
    ''' trailing comma, and the result is empty when nothing is checked.
    ''' </summary>
    Private Function GetSelectedMasters() As String
        GetSelectedMasters = ""
        Try
            With FLX_MER_GRD
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _flxmCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        GetSelectedMasters &= .GetDataDisplay(i, _flxmCol.id) & ","
                    End If
                Next
                If GetSelectedMasters.Trim.Length > 0 Then GetSelectedMasters = Mid(GetSelectedMasters, 1, GetSelectedMasters.Length - 1)
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSelectedMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Insert in the grid asks for a new row, subject to AddNew's check on the last row.
    ''' </summary>
    Private Sub FLX_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Insert Then Call AddNew()
        End If
    End Sub
#End Region

End Class
