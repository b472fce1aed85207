' Maintains the godown table through an editable C1FlexGrid in which each row below the fixed
' header mirrors one table row, with its TrnasID in a hidden column and a hidden save flag that
' records whether its text passed validation. The constructor opens one MySqlConnection that all
' queries in the form share, and XShow must be called afterwards to lay out the grid and fill it.
' Editing a name cell runs validation, then a save that inserts or updates, then moves to the next
' row or appends a blank one. Typing in the search box reloads the grid with a prefix filter, and
' a delete also reloads it.
Imports MySql.Data.MySqlClient

Public Class frmGodown

#Region " Class Variables "
    ''' <summary>
    ''' Holds the grid column index for each role; InitializeCtrls assigns 0 to 3, and the other
    ''' methods reach columns only through _FlxCol.
    ''' </summary>
    Private Structure fcols
        Dim srno As Int32
        Dim godown As Int32
        Dim id As Int32
        Dim saveflg As Int32
    End Structure
    Private _FlxCol As fcols
#End Region

#Region " Class Property Variables "
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and passed to every Fetch call and MySqlCommand in the form;
    ''' CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
#End Region

#Region " Class Contructor "
    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form, so a
    ''' later XShow sees IsDisposed and returns without showing anything.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
            Exit Sub
        End Try
    End Sub
#End Region

#Region " Class Public Methond "
    ''' <summary>
    ''' Must follow the constructor; it lays out the grid and loads the data before the form is
    ''' shown as owned by parant.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Godown"
        InitializeCtrls()
        Me.Show(parant)
    End Sub
#End Region

#Region " Class Private Methond "
    Private Sub InitializeCtrls()
        Dim iCnt, iWidth As Integer
        iWidth = 0
        Try
            BTN_DELETE.Enabled = False
            With _FlxCol
                .srno = 0
                .godown = 1
                .id = 2
                .saveflg = 3
            End With
            With FLX
                ' One row leaves only the header, clearing rows from any earlier load before
                ' LoadGodown refills the grid.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 1
                .Cols(_FlxCol.srno).Caption = "SrNo" : .Cols(_FlxCol.godown).Caption = "Godown" : .Cols(_FlxCol.id).Caption = "ID" : .Cols(_FlxCol.saveflg).Caption = "saveflg"
                .Cols(_FlxCol.srno).Width = 45 : .Cols(_FlxCol.id).Visible = False : .Cols(_FlxCol.saveflg).Visible = False
                For iCnt = 0 To .Cols.Count - 1
                    If .Cols(iCnt).Visible Then
                        If iCnt <> _FlxCol.godown Then iWidth = iWidth + .Cols(iCnt).Width
                    End If
                Next
                ' The name column takes the width left over by the other visible columns; with id
                ' and saveflg hidden and a grid 400 wide, it gets 400 - 45 - 20 = 335.
                .Cols(_FlxCol.godown).Width = .Width - iWidth - 20
            End With
            ' With no search text the filter is LIKE '%', so every godown is loaded and a blank
            ' entry row is appended.
            LoadGodown()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the form and closes the connection in Finally, so the close still runs if disposal
    ''' throws; reached from both a failed constructor and FormClosing.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Closes only a connection that exists and is not already closed, since CloseMe can be
            ' reached more than once.
            If IsNothing(_CONN) = False Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub
    Private Sub frmsSalesMan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click_1(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Appends a blank row only when the grid holds just the header or the last row has save flag
    ''' 1, so at most one unvalidated row sits at the end. The new row's serial is its index in
    ''' three digits, e.g. row 7 gives "007", and id 0 makes Save insert rather than update.
    ''' </summary>
    Private Sub AddNew()
        Dim iRow As Integer = 0
        Try
            If FLX.Rows.Count = 1 Then
                iRow = FLX.Rows.Add.Index
                FLX.Item(iRow, _FlxCol.srno) = iRow.ToString("000")
                FLX.Item(iRow, _FlxCol.id) = 0
                FLX.Item(iRow, _FlxCol.saveflg) = 0
                FLX.Row = iRow
                FLX.Col = _FlxCol.godown
                BTN_DELETE.Enabled = False
            Else
                ' Loaded rows and rows that passed validation carry flag 1; empty or duplicate
                ' entries carry 0.
                If Val(FLX.GetDataDisplay(FLX.Rows.Count - 1, _FlxCol.saveflg)) = 1 Then
                    iRow = FLX.Rows.Add.Index
                    FLX.Item(iRow, _FlxCol.srno) = iRow.ToString("000")
                    FLX.Item(iRow, _FlxCol.id) = 0
                    FLX.Item(iRow, _FlxCol.saveflg) = 0
                    FLX.Row = iRow
                    FLX.Col = _FlxCol.godown
                    BTN_DELETE.Enabled = False
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Cann't add new data. Previous data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            FLX.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddNew]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Only edits to the name column trigger this chain; a save on the last row appends a new blank
    ''' row, otherwise focus moves to the name cell one row down.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = _FlxCol.godown Then
            If ValidateData(e.Row, e.Col, True) Then
                If Save(e.Row) Then
                    If e.Row <> FLX.Rows.Count - 1 Then
                        FLX.Row = e.Row + 1 : FLX.Col = _FlxCol.godown : FLX.Focus()
                    Else
                        AddNew()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub FLX_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX.AfterRowColChange
        ' Row 0 is the header; Delete is enabled only for rows that already have a stored TrnasID.
        If e.NewRange.r1 > 0 Then
            BTN_DELETE.Enabled = Val(FLX.GetDataDisplay(e.NewRange.r1, _FlxCol.id)) > 0
        End If
    End Sub
    ''' <summary>
    ''' Compares the trimmed, uppercased cell text, the same form Save writes, so case or spacing
    ''' differences still count as duplicates. Sets the save flag to 1 on success and 0 on empty or
    ''' duplicate text; Save acts only on that flag.
    ''' </summary>
    Private Function ValidateData(ByVal iRow As Integer, ByVal iCol As Integer, ByVal bCheckDuplicate As Boolean) As Boolean
        ValidateData = False
        Dim dataval As Object
        Try
            With FLX
                dataval = .GetDataDisplay(iRow, iCol).Trim.ToUpper
                If dataval.ToString.Length = 0 Then
                    .Item(iRow, _FlxCol.saveflg) = 0
                    DevExpress.XtraEditors.XtraMessageBox.Show("Data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                Else
                    .Item(iRow, _FlxCol.saveflg) = 1
                    Dim iTempRow As Integer = 0
                    ValidateData = True
                    If bCheckDuplicate Then
                        ' Checks every other grid row; with rows "MAIN" and " main " the second is
                        ' rejected.
                        For iTempRow = 1 To .Rows.Count - 1
                            If iTempRow <> iRow Then
                                If .GetDataDisplay(iTempRow, iCol).Trim.ToUpper = dataval Then
                                    ValidateData = False
                                    .Item(iRow, _FlxCol.saveflg) = 0
                                    DevExpress.XtraEditors.XtraMessageBox.Show("Data [" & dataval.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit For
                                End If
                            End If
                        Next
                        ' The search may hide a godown, so the table is asked too.
                        If ValidateData Then
                            ' Excludes the row's own TrnasID, so saving an existing godown under
                            ' its unchanged name is not reported as a duplicate.
                            Using cmd As New MySqlCommand("select count(*) from godown where (`godown`=@name) and (TrnasID<>@id);", _CONN)
                                cmd.Parameters.AddWithValue("@name", dataval.ToString)
                                cmd.Parameters.AddWithValue("@id", Val(.GetDataDisplay(iRow, _FlxCol.id)))
                                If CInt(cmd.ExecuteScalar()) > 0 Then
                                    ValidateData = False
                                    .Item(iRow, _FlxCol.saveflg) = 0
                                    DevExpress.XtraEditors.XtraMessageBox.Show("Data [" & dataval.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                            End Using
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Saves the current row on its existing flag without validating again, so a row with flag 0
    ''' gets Save's warning.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If Save(FLX.Row) Then

        End If
    End Sub
    ''' <summary>
    ''' Inserts when the row's id is 0 and updates by TrnasID otherwise, storing the name trimmed,
    ''' uppercased and escaped with MySqlHelper.EscapeString; returns whether ExecuteQuery reported
    ''' success.
    ''' </summary>
    Private Function Save(ByVal iRow As Integer) As Boolean
        Save = False
        Dim smyquery As String = ""
        Dim lnewID As Int64 = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With FLX
                If Val(.GetDataDisplay(iRow, _FlxCol.saveflg)) = 1 Then
                    lnewID = Val(.GetDataDisplay(iRow, _FlxCol.id))
                    If lnewID = 0 Then
                        ' The value GetMaxNo returns for godown.TrnasID is used directly as the
                        ' new row's key.
                        lnewID = _Services.GetMaxNo("godown", "TrnasID", "", _CONN)
                        sMyQuery = "insert into godown (TrnasID,godown) values (" & lnewID & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.godown).Trim.ToUpper) & "'); commit;"
                    Else
                        sMyQuery = "update godown set godown='" & MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.godown).Trim.ToUpper) & "' where (TrnasID=" & lnewID & "); commit;"
                    End If
                    Save = _Services.ExecuteQuery(sMyQuery, True, _CONN)
                    If Save Then
                        ' Writing the id back makes later edits of this row update instead of
                        ' insert, and lets Delete act on it.
                        .Item(iRow, _FlxCol.id) = lnewID

                    End If
                    Application.DoEvents()
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Some entries are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FLX.Focus()
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Save]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' The reload passes no search text, so all godowns return whatever the search box holds.
    ''' </summary>
    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        If Delete(FLX.Row) Then LoadGodown()
    End Sub
    ''' <summary>
    ''' Rows with id 0, such as the blank entry row, and a No answer both leave the table untouched
    ''' and return False.
    ''' </summary>
    Private Function Delete(ByVal iRow As Integer) As Boolean
        Delete = False
        Dim sMyQuery As String = ""
        Dim irecid As Integer = Val(FLX.GetDataDisplay(iRow, _FlxCol.id))
        Try
            If irecid > 0 Then
                If MessageBox.Show("Are you sure you want to delete this Godown?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    sMyQuery = "delete from godown where (TrnasID=" & irecid & "); commit;"
                    Delete = _Services.ExecuteQuery(sMyQuery, True, _CONN)
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Delete]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Matches names by prefix, e.g. "MA" becomes LIKE 'MA%', sorted by name. Rows are sized to the
    ''' result count plus the header, each gets flag 1 so AddNew accepts it, and a blank entry row
    ''' follows a successful load.
    ''' </summary>
    Private Sub LoadGodown(Optional ByVal sSearchText As String = "")
        Dim Mytbl As New DataTable
        Dim iRowNO As Integer = 0
        Try

            Me.Cursor = Cursors.WaitCursor
            Mytbl = _Services.ExecuteQuery("select * from godown where (`godown` like '" & MySqlHelper.EscapeString(If(sSearchText, "")) & "%') order by `godown`;", _CONN).Tables(0)
            With FLX
                ' BeginUpdate and EndUpdate hold back grid redraws while every row is filled.
                .BeginUpdate()
                .Rows.Count = Mytbl.Rows.Count + 1
                For Each drow As DataRow In Mytbl.Rows
                    iRowNO = iRowNO + 1
                    .Item(iRowNO, _FlxCol.srno) = iRowNO.ToString("000")
                    .Item(iRowNO, _FlxCol.godown) = drow("godown")
                    .Item(iRowNO, _FlxCol.id) = Val(drow("TrnasID"))
                    .Item(iRowNO, _FlxCol.saveflg) = 1
                Next
                .EndUpdate()
            End With

            AddNew()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadGodown]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs even when the query fails, so the table is always disposed and the cursor
            ' restored.
            Mytbl.Dispose() : Mytbl = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' F9 closes; Ctrl+S, Ctrl+Delete and Ctrl+F save, delete and focus the search box; any extra
    ''' Shift or Alt cancels a shortcut.
    ''' </summary>
    Private Sub frmsSalesMan_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
        If e.Control And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then BTN_DELETE.PerformClick()
        If e.Control And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F Then TXT_SEARCH.Focus()
    End Sub
#End Region

    Private Sub TXT_SEARCH_Enter(sender As Object, e As EventArgs) Handles TXT_SEARCH.Enter, TXT_SEARCH.Click
        TXT_SEARCH.SelectAll()
    End Sub
    Private Sub TXT_SEARCH_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_SEARCH.KeyPress
        ' Enter, character code 13, moves focus from the search box to the grid.
        If Asc(e.KeyChar) = 13 Then FLX.Focus()
    End Sub
    ''' <summary>
    ''' Every change to the search text re-queries the table, so an unsaved blank row is replaced by
    ''' a fresh one.
    ''' </summary>
    Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged
        LoadGodown(TXT_SEARCH.Text)
    End Sub
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown

    End Sub
End Class
