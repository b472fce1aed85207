Imports MySql.Data.MySqlClient

''' <summary>
''' Members of comfunc that the notepad of the printing part (085) calls: the input languages of
''' the machine for the language list, and widening a text column before text in any script is
''' saved.
''' </summary>
Partial Public Class comfunc

    ''' <summary>The layout names of the input languages installed on this machine, in system order.</summary>
    Public Function GetInstalledLanguages() As String()
        Dim names As New List(Of String)
        For Each lng As InputLanguage In InputLanguage.InstalledInputLanguages
            names.Add(lng.LayoutName)
        Next
        Return names.ToArray
    End Function

    ''' <summary>True when one of the installed input languages is a Google input tool.</summary>
    Public Function IsGoogleIMEInstalled() As Boolean
        For Each lng As InputLanguage In InputLanguage.InstalledInputLanguages
            If lng.LayoutName.IndexOf("Google", StringComparison.OrdinalIgnoreCase) >= 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The installed input language with this layout name (as GetInstalledLanguages lists it); the
    ''' default input language when none has it.
    ''' </summary>
    Public Function GetInputLanguage(ByVal pLayoutName As String) As InputLanguage
        For Each lng As InputLanguage In InputLanguage.InstalledInputLanguages
            If String.Equals(lng.LayoutName, pLayoutName, StringComparison.OrdinalIgnoreCase) Then Return lng
        Next
        Return InputLanguage.DefaultInputLanguage
    End Function

    ''' <summary>
    ''' Changes a column's type, with a length when pLength is above 0, and its character set and
    ''' collation, e.g. ("notepad", "LETTER", "TEXT", 0, conn, "utf8", "utf8_unicode_ci"). Table,
    ''' column and type are names given by the program, not user text. True when the change ran.
    ''' </summary>
    Public Function ModifyMysqlColumn(ByVal pTable As String, ByVal pColumn As String, ByVal pType As String, ByVal pLength As Integer, ByVal pConn As MySqlConnection, ByVal pCharSet As String, ByVal pCollation As String) As Boolean
        Dim sql As String = "ALTER TABLE `" & pTable.Replace("`", "") & "` MODIFY COLUMN `" & pColumn.Replace("`", "") & "` " & pType & If(pLength > 0, "(" & pLength & ")", "") &
                            " CHARACTER SET " & pCharSet & " COLLATE " & pCollation & ";"
        Try
            Using cmd As New MySqlCommand(sql, pConn)
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
