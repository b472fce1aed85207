Imports System.Runtime.CompilerServices
Imports MySql.Data.MySqlClient

''' <summary>
''' GetTagText, as the configuration forms read their tags: the stored text of a tag within a module.
''' </summary>
Friend Module ConfigReaderText

    ''' <summary>
    ''' The tagvalue the module holds for the tag (the rows these forms write, company 0), or
    ''' pDefault when the module holds none.
    ''' </summary>
    <Extension()>
    Friend Function GetTagText(ByVal pReader As ConfigReader, ByVal pTag As Object, ByVal pModule As Object, ByVal pDefault As String, ByVal pConn As MySqlConnection) As String
        Using cmd As New MySqlCommand("SELECT tagvalue FROM " & ConfigReader.ConfigTable() & " WHERE (tagid = @tagid) AND (module = @module) AND (coid = 0);", pConn)
            cmd.Parameters.AddWithValue("@tagid", Convert.ToInt32(pTag))
            cmd.Parameters.AddWithValue("@module", pModule.ToString)
            Dim value As Object = cmd.ExecuteScalar()
            If IsNothing(value) OrElse IsDBNull(value) Then Return pDefault
            Return value.ToString
        End Using
    End Function

End Module
