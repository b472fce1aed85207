Imports MySql.Data.MySqlClient

Partial Public Class comfunc

    ''' <summary>
    ''' True when the company's row in the given database's companymaster has closed = "1" (the
    ''' flag the validators read); a closed company's vouchers may no longer be changed. A missing
    ''' row reads as open.
    ''' </summary>
    Public Function IsCompanyClosed(ByVal DatabaseName As String, ByVal CompanyID As Integer, ByVal conn As MySqlConnection) As Boolean
        Dim sql As String = "select closed from `" & DatabaseName.Replace("`", "``") & "`.companymaster where TrnasID=@coid"
        Using cmd As New MySqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@coid", CompanyID)
            Dim v As Object = cmd.ExecuteScalar()
            Return v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso v.ToString.Trim = "1"
        End Using
    End Function

End Class
