Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' Reads and writes the program's server settings file, server.garretra, which ships beside the
''' program (next to GARRETRACore.dll). It holds the MySQL host, port, login user, the encrypted
''' key, the database prefix and the SMS modem settings, one element each under SASSERVER.
''' </summary>
Public Class serverconfiguration : Inherits ObjectDisposeClass

    Public Const SETTINGS_FILE_NAME As String = "server.garretra"
    Private setingfile As String = Path.Combine(Path.GetDirectoryName(GetType(serverconfiguration).Assembly.Location), SETTINGS_FILE_NAME)

    ''' <summary>
    ''' The short names are the ones the server settings form uses; each is the same element as
    ''' its long name.
    ''' </summary>
    Public Enum xmlTag
        server_hostserver
        server_serverport
        server_loginuser
        server_dbprefix
        dbKey
        sms_baud
        sms_timeout
        SHOST = server_hostserver
        SPORT = server_serverport
        USR_PREFIX = server_loginuser
        DAB_PREFIX = server_dbprefix
        SPASSWORD = dbKey
    End Enum

    ''' <summary>
    ''' Full path of the settings file this instance reads.
    ''' </summary>
    Public ReadOnly Property SettingsFile() As String
        Get
            Return setingfile
        End Get
    End Property

    Private Function ElementName(ByVal tag As xmlTag) As String
        Select Case tag
            Case xmlTag.server_hostserver : Return "HOSTSERVER"
            Case xmlTag.server_serverport : Return "SERVERPORT"
            Case xmlTag.server_loginuser : Return "LOGINUSER"
            Case xmlTag.server_dbprefix : Return "DBPREFIX"
            Case xmlTag.dbKey : Return "DBKEY"
            Case xmlTag.sms_baud : Return "SMSBAUD"
            Case Else : Return "SMSTIMEOUT"
        End Select
    End Function

    Private Function ReadValue(ByVal tag As xmlTag) As String
        Dim stringvalue As String = String.Empty
        Dim xmlDOC As New XmlDocument
        Try
            Using fs As New FileStream(setingfile, FileMode.Open, FileAccess.Read)
                xmlDOC.Load(fs)
            End Using
            ' A missing element reads as an empty string.
            Dim node As XmlNode = xmlDOC.DocumentElement.Item(ElementName(tag))
            If Not IsNothing(node) Then stringvalue = node.InnerText
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SERVER SETTINGS [ReadValue]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return stringvalue
    End Function

    ''' <summary>
    ''' Writes one value back to the file. A missing element is added. The value is stored as
    ''' given, without trimming.
    ''' </summary>
    Public Sub ReplaceElementValue(ByVal tag As xmlTag, ByVal pValue As String)
        Dim xmlDOC As New XmlDocument
        ' Keeps the file's layout as it is when saved.
        xmlDOC.PreserveWhitespace = True
        Using fs As New FileStream(setingfile, FileMode.Open, FileAccess.Read)
            xmlDOC.Load(fs)
        End Using
        Dim node As XmlNode = xmlDOC.DocumentElement.Item(ElementName(tag))
        If IsNothing(node) Then
            node = xmlDOC.CreateElement(ElementName(tag))
            xmlDOC.DocumentElement.AppendChild(node)
        End If
        node.InnerText = If(pValue, "")
        xmlDOC.Save(setingfile)
    End Sub

    ''' <summary>
    ''' Reads the file again on every access.
    ''' </summary>
    Public Function GetElementValue(ByVal tag As xmlTag) As String
        Return ReadValue(tag)
    End Function

    Default Public ReadOnly Property Item(ByVal tag As xmlTag) As String
        Get
            Return ReadValue(tag)
        End Get
    End Property

End Class
