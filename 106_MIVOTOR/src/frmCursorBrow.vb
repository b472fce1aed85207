' Shows oCursor's DataTable in a grid through a DataView limited to original row versions. oCursor
' must be set before the form loads.
Imports System.Data.SqlClient
Public Class frmCursorBrow
    Public oCursor As sqlCursor
    Private Sub frmCursorBrow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim bs As New BindingSource
        Dim dv As New DataView
        dv = New DataView(oCursor.DataTable, "", "", DataViewRowState.OriginalRows)
        bs.DataSource = dv
        DataGridView1.DataSource = bs
        DataGridView1.Focus()

    End Sub
End Class
