''' <summary>
''' A master that is a list of names with a TrnasID (and maybe a short code), as the haste and the
''' salesman masters are: names are kept trimmed and upper-cased, an empty name or one already in
''' the table is refused, a new name takes the next TrnasID, and an entry that the entries still
''' use (usedSql counts them for @p0 = the TrnasID as text) is not deleted.
''' </summary>
Public MustInherit Class NameListMaster
    Inherits MasterGridBase

    Private ReadOnly _table As String
    Private ReadOnly _nameField As String
    Private ReadOnly _codeField As String
    Private ReadOnly _usedSql As String

    Protected Sub New(ByVal table As String, ByVal nameField As String, ByVal codeField As String, ByVal usedSql As String)
        _table = table
        _nameField = nameField
        _codeField = codeField
        _usedSql = usedSql
    End Sub

    Protected Overrides Function LoadTable() As DataTable
        Return Query("select trnasid," & If(_codeField.Length > 0, "`" & _codeField & "`,", "") & "`" & _nameField & "` from `" & _table & "` order by `" & _nameField & "`;")
    End Function

    Protected Overrides Sub SetColumns()
        GRID.Columns("trnasid").Visible = False
        GRID.Columns(_nameField).HeaderText = "Name"
        If _codeField.Length > 0 Then GRID.Columns(_codeField).HeaderText = "Code"
    End Sub

    ''' <summary>Only the rows whose name starts with the text.</summary>
    Protected Sub FilterNames(ByVal startText As String)
        DTBL.DefaultView.RowFilter = If(String.IsNullOrEmpty(startText), "", "[" & _nameField & "] LIKE '" & startText.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'")
    End Sub

    Protected Overrides Function SaveRow(ByVal row As DataRow) As Boolean
        Dim name As String = ("" & row(_nameField).ToString).Trim.ToUpper
        Dim id As Integer = If(IsDBNull(row("trnasid")), 0, CInt(row("trnasid")))
        If name.Length = 0 Then Return Refuse("Name not valid.")
        If CInt(Scalar("select count(*) from `" & _table & "` where (upper(trim(`" & _nameField & "`))=@p0) and (trnasid<>@p1);", name, id)) > 0 Then
            Return Refuse("[" & name & "] already exists.")
        End If
        Dim code As String = If(_codeField.Length > 0, ("" & row(_codeField).ToString).Trim.ToUpper, "")
        If id = 0 Then
            id = CInt(_Services.GetMaxNo(_table, "TrnasID", "", _CONN))
            Exec("insert into `" & _table & "` (trnasid,`" & _nameField & "`" & If(_codeField.Length > 0, ",`" & _codeField & "`", "") & ") values (@p0,@p1" & If(_codeField.Length > 0, ",@p2", "") & ");", id, name, code)
        Else
            Exec("update `" & _table & "` set `" & _nameField & "`=@p1" & If(_codeField.Length > 0, ",`" & _codeField & "`=@p2", "") & " where (trnasid=@p0);", id, name, code)
        End If
        row("trnasid") = id
        row(_nameField) = name
        If _codeField.Length > 0 Then row(_codeField) = code
        Return True
    End Function

    Protected Overrides Function DeleteRow(ByVal row As DataRow) As Boolean
        Dim id As Integer = CInt(row("trnasid", DataRowVersion.Original))
        If CInt(Scalar(_usedSql, id.ToString)) > 0 Then Return Refuse("[" & row(_nameField, DataRowVersion.Original).ToString & "] is used in the entries and cannot be deleted.")
        Return Exec("delete from `" & _table & "` where (trnasid=@p0);", id) > 0
    End Function
End Class
