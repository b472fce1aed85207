Imports C1.Win.C1FlexGrid

''' <summary>
''' A note kept on a grid cell (CellRange.UserData), e.g. the DD return remark of a ledger row; the
''' grid's CellNoteManager shows it while the mouse is over the cell.
''' </summary>
Public Class xtraCellNote
    Public Property NoteText As String

    Public Sub New(ByVal pNote As String)
        NoteText = pNote
    End Sub

    Public Overrides Function ToString() As String
        Return NoteText
    End Function
End Class

''' <summary>
''' Shows the xtraCellNote of the grid cell under the mouse as a tool tip, and hides it when the
''' mouse leaves the cell or the grid.
''' </summary>
Public Class CellNoteManager
    Private WithEvents _grid As C1FlexGrid
    Private ReadOnly _tip As New ToolTip With {.ShowAlways = True}
    Private _row As Integer = -1
    Private _col As Integer = -1

    Public Sub New(ByVal pGrid As C1FlexGrid)
        _grid = pGrid
    End Sub

    ''' <summary>
    ''' The note of the cell, or Nothing when it has none.
    ''' </summary>
    Public Function GetNote(ByVal pRow As Integer, ByVal pCol As Integer) As xtraCellNote
        If pRow < 0 OrElse pCol < 0 OrElse pRow >= _grid.Rows.Count OrElse pCol >= _grid.Cols.Count Then Return Nothing
        Return TryCast(_grid.GetCellRange(pRow, pCol).UserData, xtraCellNote)
    End Function

    Private Sub Grid_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _grid.MouseMove
        Dim r As Integer = _grid.MouseRow, c As Integer = _grid.MouseCol
        If r = _row AndAlso c = _col Then Exit Sub
        _row = r : _col = c
        Dim note As xtraCellNote = GetNote(r, c)
        If IsNothing(note) Then
            _tip.Hide(_grid)
        Else
            _tip.Show(note.NoteText, _grid, e.X + 12, e.Y + 12)
        End If
    End Sub

    Private Sub Grid_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _grid.MouseLeave
        _row = -1 : _col = -1
        _tip.Hide(_grid)
    End Sub
End Class
