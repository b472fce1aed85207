Imports MySql.Data.MySqlClient

''' <summary>
''' The item browser of the invoice (Ctrl+F3 in the entry grid): lists the items of the screen's
''' item list (or, when that list is empty, the item master), filtered as the user types, with the
''' given item selected; ShowMeNow returns the chosen item as a one-row table, an empty table when
''' nothing was chosen. No part of the checkout declares it, so the invoice keeps its own.
''' </summary>
Friend Class itembrowse
    Inherits Form

    Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Private ReadOnly filterBox As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly view As New DataView

    Public Sub New()
        Text = "Item Browser"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(640, 420)
        KeyPreview = True
        Controls.Add(grid)
        Controls.Add(filterBox)
        AddHandler filterBox.TextChanged, AddressOf FilterChanged
        AddHandler grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then DialogResult = DialogResult.OK
        AddHandler KeyDown, AddressOf BrowserKeyDown
    End Sub

    ''' <summary>
    ''' Shows the browser over pParent on the items pItems (the item master of the open year when
    ''' pItems has no rows) with pItemCode selected, and returns the chosen row.
    ''' </summary>
    Public Function ShowMeNow(ByVal pParent As Form, ByVal pItems As DataTable, ByVal pItemCode As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        Dim items As DataTable = pItems
        If items Is Nothing OrElse items.Rows.Count = 0 Then
            items = New DataTable
            Using da As New MySqlDataAdapter("select trnasid as itemcode, itcode, itemdesc as desc1, itemsalerate as rate, hsncode, pack from itemmaster order by itemdesc;", mysqlConn)
                da.Fill(items)
            End Using
        End If
        view.Table = items
        grid.DataSource = view
        If pItemCode > 0 Then SelectItem(pItemCode)
        Dim result As DataTable = items.Clone()
        If ShowDialog(pParent) = DialogResult.OK AndAlso grid.CurrentRow IsNot Nothing Then
            result.ImportRow(CType(grid.CurrentRow.DataBoundItem, DataRowView).Row)
        End If
        Return result
    End Function

    Private Sub SelectItem(ByVal pItemCode As Integer)
        Dim key As String = If(view.Table.Columns.Contains("itemcode"), "itemcode", If(view.Table.Columns.Contains("trnasid"), "trnasid", ""))
        If key = "" Then Exit Sub
        For Each r As DataGridViewRow In grid.Rows
            If Val(CType(r.DataBoundItem, DataRowView)(key).ToString) = pItemCode Then
                grid.CurrentCell = r.Cells(0)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Keeps the rows whose text columns contain the typed text.</summary>
    Private Sub FilterChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim t As String = filterBox.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
        Dim parts As New List(Of String)
        For Each c As DataColumn In view.Table.Columns
            If c.DataType Is GetType(String) Then parts.Add("[" & c.ColumnName & "] LIKE '%" & t & "%'")
        Next
        view.RowFilter = If(t.Length = 0 OrElse parts.Count = 0, "", String.Join(" OR ", parts))
    End Sub

    Private Sub BrowserKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter : DialogResult = DialogResult.OK
            Case Keys.Escape : DialogResult = DialogResult.Cancel
        End Select
    End Sub

End Class
