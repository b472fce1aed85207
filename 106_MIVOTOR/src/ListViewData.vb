' Copies every remaining row of a sqlCursor into a ListView, with one column per cursor column and
' one item per row, and shades every second row.
Imports System.Data.SqlClient

Public Class ListViewData
  Public Sub FillListView(ByRef MyListView As ListView, ByRef oCursor As sqlCursor)
    MyListView.Clear()
    Dim lvwColumn As ColumnHeader
    Dim lvwItem As ListViewItem
    Dim i As Short
    Dim cItem As String

    For i = 0 To oCursor.ColCount - 1
      lvwColumn = New ColumnHeader()
      lvwColumn.Text = oCursor.ColName(i)
      lvwColumn.Width = oCursor.ColumnWidth(i) * 8
      MyListView.Columns.Add(lvwColumn)
    Next
    Dim Count = 0
    While Not oCursor.Eof
      lvwItem = New ListViewItem()
      cItem = oCursor.Item(0)
      ' While sSelected stays empty, it takes the CompanyId of the first row whose Selected column
      ' is "Y". The cursor therefore needs both columns.
      If sSelected.Equals("") Then
        sSelected = IIf(oCursor.Item("Selected").ToString.ToUpper = "Y", oCursor.Item("CompanyId"), "")
      End If
      lvwItem.Text = cItem
      For i = 1 To oCursor.ColCount - 1
        lvwItem.SubItems.Add(oCursor.Item(i))
      Next
      MyListView.Items.Add(lvwItem)

      ' Count is zero-based, so items 1, 3 and 5 (the 2nd, 4th and 6th rows) turn grey.
      If (Count + 1) Mod 2 = 0 Then
        MyListView.Items(Count).BackColor = Color.LightGray
      End If
      Count += 1
      oCursor.MoveNext()
    End While
  End Sub
End Class
