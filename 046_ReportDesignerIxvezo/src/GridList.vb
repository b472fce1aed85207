Imports C1.Win.C1FlexGrid

''' <summary>
''' The pick list the report screens show over their filter panel: a search box above a grid of
''' the rows of a table (first column the id, the next ones the text), each with a tick box in
''' front. The screens read the ticked ids back with GetValue when the list loses focus
''' (Validating) and keep them as a list like " ( 3, 9 ) " that LoadCursor takes again to show
''' the same ticks.
''' </summary>
Public Class GridList
    Inherits System.Windows.Forms.UserControl

    Public WithEvents txt_search As New TextBox With {.Dock = DockStyle.Top}
    Public WithEvents flx As New C1FlexGrid With {.Dock = DockStyle.Fill}
    Private mSelectColumn As String = "SELECTION"
    Private mTextColumn As String = "sFieldText"
    Private mAtLeastOne As Boolean

    Public Sub New()
        Controls.Add(flx)
        Controls.Add(txt_search)
        flx.AllowEditing = True
        flx.SelectionMode = SelectionModeEnum.Row
    End Sub

    ''' <summary>The ids of a selection list such as " ( 3, 9 ) " or "  3,9  ".</summary>
    Public Shared Function ParseList(ByVal strText As String) As List(Of String)
        Dim ids As New List(Of String)
        If strText Is Nothing Then Return ids
        For Each s As String In strText.Replace("(", "").Replace(")", "").Split(","c)
            If s.Trim <> "" Then ids.Add(s.Trim)
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Shows the rows of dt (only the columns named in strFields, comma-separated, when given)
    ''' behind a tick column named sSelectColumn. The ids of strText are ticked; when it is empty
    ''' and lSelectRecord is set, the row whose id is SelectedRecord is. With
    ''' IncludeAtLeastOneRecord, GetValue gives the current row when nothing is ticked.
    ''' </summary>
    Public Sub LoadCursor(ByVal dt As DataTable, Optional ByVal strFields As String = "", Optional ByVal lSelectRecord As Boolean = False, Optional ByVal SelectedRecord As Integer = 0,
                          Optional ByVal IncludeAtLeastOneRecord As Boolean = False, Optional ByVal strText As String = "",
                          Optional ByVal sSelectColumn As String = "SELECTION", Optional ByVal sTextColumn As String = "sFieldText")
        mSelectColumn = If(String.IsNullOrEmpty(sSelectColumn), "SELECTION", sSelectColumn)
        mTextColumn = sTextColumn
        mAtLeastOne = IncludeAtLeastOneRecord
        Dim view As DataTable = If(String.IsNullOrEmpty(strFields) OrElse strFields.Trim = "", dt.Copy, New DataView(dt).ToTable(False, strFields.Split(","c).Select(Function(f) f.Trim).ToArray))
        If view.Columns.Contains(mSelectColumn) Then view.Columns.Remove(mSelectColumn)
        Dim sel As DataColumn = view.Columns.Add(mSelectColumn, GetType(Boolean))
        sel.SetOrdinal(0)
        Dim ticked As List(Of String) = ParseList(strText)
        For Each r As DataRow In view.Rows
            Dim id As String = If(view.Columns.Count > 1, Convert.ToString(r(1)).Trim, "")
            r(0) = ticked.Contains(id) OrElse (ticked.Count = 0 AndAlso lSelectRecord AndAlso id = SelectedRecord.ToString)
        Next
        flx.DataSource = view
        If flx.Cols.Count > 1 Then flx.Cols(1).AllowEditing = True
        For c As Integer = 2 To flx.Cols.Count - 1
            flx.Cols(c).AllowEditing = False
        Next
        txt_search.Text = ""
    End Sub

    ''' <summary>The ids (first data column) of the ticked rows, in grid order.</summary>
    Public Function GetValue() As ArrayList
        Dim ids As New ArrayList
        Dim view As DataTable = TryCast(flx.DataSource, DataTable)
        If view Is Nothing OrElse view.Columns.Count < 2 Then Return ids
        For Each r As DataRow In view.Rows
            If Not IsDBNull(r(0)) AndAlso CBool(r(0)) Then ids.Add(r(1))
        Next
        If ids.Count = 0 AndAlso mAtLeastOne AndAlso flx.Row >= flx.Rows.Fixed Then ids.Add(flx(flx.Row, 2))
        Return ids
    End Function

    ''' <summary>Typing moves to the first row whose text (second data column) starts with the search.</summary>
    Private Sub txt_search_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_search.TextChanged
        If txt_search.Text = "" OrElse flx.Cols.Count < 4 Then Exit Sub
        For r As Integer = flx.Rows.Fixed To flx.Rows.Count - 1
            If Convert.ToString(flx(r, 3)).StartsWith(txt_search.Text, StringComparison.OrdinalIgnoreCase) Then flx.Row = r : Exit For
        Next
    End Sub

    ''' <summary>Down moves into the grid; Space there ticks or unticks the current row.</summary>
    Private Sub txt_search_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_search.KeyDown
        If e.KeyCode = Keys.Down Then flx.Focus()
        If e.KeyCode = Keys.Space AndAlso flx.Row >= flx.Rows.Fixed Then
            flx(flx.Row, 1) = Not (flx(flx.Row, 1) IsNot Nothing AndAlso Not IsDBNull(flx(flx.Row, 1)) AndAlso CBool(flx(flx.Row, 1)))
            e.SuppressKeyPress = True
        End If
    End Sub

End Class
