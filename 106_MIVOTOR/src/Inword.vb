''' <summary>
''' Holds the selected company id, filled by ListViewData.FillListView.
''' </summary>
Module Inword
  Public sSelected As String = ""
End Module
