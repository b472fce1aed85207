Imports MySql.Data.MySqlClient

' Members of comfunc that the add/less master (026) calls.
Partial Public Class comfunc

    ''' <summary>
    ''' The id (trnasid) of the account that an account combo shows as "NAME [CODE]" (the text that
    ''' ControlBindings.SetAccountComboBox lists); 0 when the text names no account. Text without a
    ''' bracketed code is looked up by name alone.
    ''' </summary>
    Public Function GetAccountIDWithCode(ByVal pAccountText As String, ByVal mySqlConn As MySqlConnection) As Integer
        Dim acName As String = If(pAccountText, "").Trim
        Dim acCode As String = Nothing
        Dim open As Integer = acName.LastIndexOf("["c)
        If open >= 0 AndAlso acName.EndsWith("]") Then
            acCode = acName.Substring(open + 1, acName.Length - open - 2).Trim
            acName = acName.Substring(0, open).Trim
        End If
        If acName.Length = 0 Then Return 0
        Try
            Dim sql As String = "select trnasid from accountmaster where acname=@name" & If(acCode Is Nothing, "", " and accode=@code") & " limit 1;"
            Using cmd As New MySqlCommand(sql, mySqlConn)
                cmd.Parameters.AddWithValue("@name", acName)
                If acCode IsNot Nothing Then cmd.Parameters.AddWithValue("@code", acCode)
                Dim r As Object = cmd.ExecuteScalar()
                If r IsNot Nothing AndAlso Not IsDBNull(r) Then Return CInt(r)
            End Using
        Catch ex As Exception
            ShowError("GetAccountIDWithCode", ex)
        End Try
        Return 0
    End Function

End Class
