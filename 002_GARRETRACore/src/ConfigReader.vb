Imports MySql.Data.MySqlClient

''' <summary>
''' Reads and writes the program's configuration tags in defaultsas.config (behind the server's
''' database prefix), where the configuration windows keep them, whatever database the caller's
''' connection is on; one row per tag and company: module, tagid, tagname, tagvalue, tagcaption,
''' coid. Tags and modules come from GARRETRA.Common.Enumerations (ConfigTags, SASMODULES),
''' which this part cannot name, so they are taken as Object: a tag is keyed by its number (an
''' enum member or a plain number, as the callers pass either) and a module by its name.
''' </summary>
Public Class ConfigReader : Inherits ObjectDisposeClass

    ''' <summary>
    ''' The value returned for a tag that has no row: the tags are switches and numbers whose
    ''' default is 0.
    ''' </summary>
    Public Const DEFAULT_VALUE As String = "0"

    ''' <summary>
    ''' The config table qualified with its schema, the server's database prefix plus defaultsas.
    ''' </summary>
    Public Shared Function ConfigTable() As String
        Using srv As New serverconfigurationreader
            Return srv.GetDBPrefix.Trim & "defaultsas.config"
        End Using
    End Function

    ''' <summary>
    ''' The stored value of the tag for the company, or DEFAULT_VALUE when none is stored.
    ''' </summary>
    Public Function GetTagValue(ByVal pTag As Object, ByVal pConn As MySqlConnection, Optional ByVal pCompanyID As Integer = 0) As String
        Dim result As String = DEFAULT_VALUE
        Try
            Using cmd As New MySqlCommand("SELECT tagvalue FROM " & ConfigTable() & " WHERE (tagid = @tagid) AND (coid = @coid);", pConn)
                cmd.Parameters.AddWithValue("@tagid", Convert.ToInt32(pTag))
                cmd.Parameters.AddWithValue("@coid", pCompanyID)
                Dim value As Object = cmd.ExecuteScalar()
                If Not IsNothing(value) AndAlso Not IsDBNull(value) Then result = value.ToString
            End Using
        Catch ex As Exception
            result = DEFAULT_VALUE
            MessageBox.Show(ex.Message, "ConfigReader [GetTagValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return result
    End Function

    Default Public ReadOnly Property Item(ByVal pTag As Object, ByVal pConn As MySqlConnection, Optional ByVal pCompanyID As Integer = 0) As String
        Get
            Return GetTagValue(pTag, pConn, pCompanyID)
        End Get
    End Property

    ''' <summary>
    ''' Stores the tag's value under the module, replacing the company's earlier row of that tag.
    ''' </summary>
    Public Function SaveValue(ByVal pTag As Object, ByVal pValue As Object, ByVal pModule As Object, ByVal pCaption As String, _
                              ByVal pConn As MySqlConnection, Optional ByVal pCompanyID As Integer = 0) As Boolean
        Dim saved As Boolean = False
        Try
            Using cmd As New MySqlCommand("DELETE FROM " & ConfigTable() & " WHERE (tagid = @tagid) AND (coid = @coid);" & _
                                          "INSERT INTO " & ConfigTable() & " (module, tagid, tagname, tagvalue, tagcaption, coid) " & _
                                          "VALUES (@module, @tagid, @tagname, @tagvalue, @tagcaption, @coid);", pConn)
                cmd.Parameters.AddWithValue("@module", pModule.ToString)
                cmd.Parameters.AddWithValue("@tagid", Convert.ToInt32(pTag))
                cmd.Parameters.AddWithValue("@tagname", pTag.ToString)
                cmd.Parameters.AddWithValue("@tagvalue", If(pValue, "").ToString)
                cmd.Parameters.AddWithValue("@tagcaption", If(pCaption, ""))
                cmd.Parameters.AddWithValue("@coid", pCompanyID)
                cmd.ExecuteNonQuery()
            End Using
            saved = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ConfigReader [SaveValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return saved
    End Function

    ''' <summary>
    ''' True when the company has any tag stored under the module; for the module NONE, any tag at
    ''' all.
    ''' </summary>
    Public Function IsConfigurationExists(ByVal pModule As Object, ByVal pConn As MySqlConnection, Optional ByVal pCompanyID As Integer = 0) As Boolean
        Dim moduleName As String = pModule.ToString
        Dim sql As String = "SELECT COUNT(*) FROM " & ConfigTable() & " WHERE (coid = @coid)"
        If moduleName.ToUpper <> "NONE" Then sql &= " AND (module = @module)"
        Dim exists As Boolean = False
        Try
            Using cmd As New MySqlCommand(sql & ";", pConn)
                cmd.Parameters.AddWithValue("@coid", pCompanyID)
                cmd.Parameters.AddWithValue("@module", moduleName)
                exists = Convert.ToInt32(cmd.ExecuteScalar()) > 0
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ConfigReader [IsConfigurationExists]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return exists
    End Function

End Class
