Imports MySql.Data.MySqlClient

''' <summary>
''' Members of comfunc that the year-change windows of 103 (GARRETRA.Win: stock, balances and
''' pending bills brought from the previous year) call: the accounting year of a year database
''' and a company's total sales.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The accounting year of a year database as the company master writes it (coayear, e.g.
    ''' "2024-2025"), read from the database's name (garretra20242025); "" when the name carries no
    ''' years.
    ''' </summary>
    Public Function GetAccountingYear(ByVal pDatabase As String) As String
        Dim m = System.Text.RegularExpressions.Regex.Match(If(pDatabase, ""), "(\d{4})(\d{4})$")
        If Not m.Success Then Return ""
        Return m.Groups(1).Value & "-" & m.Groups(2).Value
    End Function

    ''' <summary>The year the accounting year of pDatabase ends in ("2025" for garretra20242025); "" without one.</summary>
    Public Function GetAccountingEndingYear(ByVal pDatabase As String) As String
        Dim m = System.Text.RegularExpressions.Regex.Match(If(pDatabase, ""), "(\d{4})(\d{4})$")
        If Not m.Success Then Return ""
        Return m.Groups(2).Value
    End Function

    ''' <summary>
    ''' The net amount of the sales bills (menu types 200 to 299) of the companies pCompanyIDs (one
    ''' id or a comma list; all when empty), in pDatabase when one is given, else on the
    ''' connection's database; 0 when there are none.
    ''' </summary>
    Public Function GetCompanyTotalSales(ByVal pCompanyIDs As Object, ByVal mySqlConn As MySqlConnection, ByVal pDatabase As String) As Double
        Try
            Dim table As String = If(("" & pDatabase).Trim.Length > 0, "`" & pDatabase.Replace("`", "") & "`.billmaster", "billmaster")
            Using cmd As New MySqlCommand("", mySqlConn)
                Dim sql As String = "SELECT IFNULL(SUM(netamount),0) FROM " & table & " WHERE (menutype BETWEEN 200 AND 299)"
                Dim names As New List(Of String)
                For Each part As String In Convert.ToString(pCompanyIDs).Split(","c)
                    If part.Trim.Length = 0 Then Continue For
                    names.Add("@c" & names.Count)
                    cmd.Parameters.AddWithValue(names(names.Count - 1), CInt(Val(part.Trim)))
                Next
                If names.Count > 0 Then sql &= " AND (coid IN (" & String.Join(",", names) & "))"
                cmd.CommandText = sql & ";"
                Return CDbl(cmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            ShowError("GetCompanyTotalSales", ex)
        End Try
        Return 0
    End Function

End Class
