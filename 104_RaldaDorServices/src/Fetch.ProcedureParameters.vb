Imports MySql.Data.MySqlClient

Partial Public Class Fetch

    ''' <summary>
    ''' Gives the stored procedure of cmd every parameter it declares (read from information_schema
    ''' on the command's own connection and transaction): the value from pValues under the same
    ''' name, else the empty value of the parameter's type. The entry windows that save through the
    ''' long Insert_* procedures (job work, mill, handwork and inventory outward) fill only what they hold.
    ''' </summary>
    Public Shared Sub AddProcedureParameters(ByVal cmd As MySqlCommand, ByVal pValues As Dictionary(Of String, Object))
        Dim pars As New DataTable
        Using da As New MySqlDataAdapter("SELECT PARAMETER_NAME, DATA_TYPE FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA=DATABASE() AND SPECIFIC_NAME=@p AND PARAMETER_NAME IS NOT NULL ORDER BY ORDINAL_POSITION", cmd.Connection)
            da.SelectCommand.Transaction = cmd.Transaction
            da.SelectCommand.Parameters.AddWithValue("@p", cmd.CommandText)
            da.Fill(pars)
        End Using
        For Each p As DataRow In pars.Rows
            Dim name As String = p("PARAMETER_NAME").ToString
            Dim v As Object = Nothing
            If pValues.TryGetValue(name, v) Then
                cmd.Parameters.AddWithValue(name, v)
            Else
                Select Case p("DATA_TYPE").ToString.ToLower
                    Case "date", "datetime", "timestamp" : cmd.Parameters.AddWithValue(name, Now.Date)
                    Case "varchar", "char", "text", "longtext", "mediumtext", "tinytext" : cmd.Parameters.AddWithValue(name, "")
                    Case Else : cmd.Parameters.AddWithValue(name, 0)
                End Select
            End If
        Next
    End Sub
End Class
