''' <summary>
''' Receives events from a data grid, its detail template and a sort column, and every handler body
''' is empty, so raising any of these events changes no rows, sorting or styles.
''' </summary>
Public Class Form1

    Private Sub dataRowStyle1_BackColorChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub oGrid_AddingDataRow(sender As Object, e As Xceed.Grid.AddingDataRowEventArgs)

    End Sub

    Private Sub detailGridTemplate1_AddingDataRow(sender As Object, e As Xceed.Grid.AddingDataRowEventArgs)

    End Sub

    ''' <summary>
    ''' Runs as each data row is added to oGrid and leaves the row as the grid built it.
    ''' </summary>
    Private Sub oGrid_AddingDataRow_1(sender As Object, e As Xceed.Grid.AddingDataRowEventArgs) Handles oGrid.AddingDataRow

    End Sub

    Private Sub Column2_SortDirectionChanged(sender As Object, e As EventArgs) Handles Column2.SortDirectionChanged

    End Sub

    Private Sub detailGridTemplate1_AddingDataRow_1(sender As Object, e As Xceed.Grid.AddingDataRowEventArgs) Handles detailGridTemplate1.AddingDataRow

    End Sub
End Class
