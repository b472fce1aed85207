' Keeps application settings in an XML file beside the executable and creates that file with
' defaults on first construction. The constructor checks for the file and, if it is absent,
' creates it and writes a SASSETTINGS root holding six child elements. Reads go through the
' default indexer to ReadValue, which loads the whole file on every call. Writes go through
' ReplaceElementValue, which loads, edits and saves the whole document. Each xmlTag member maps to
' one element name, so the enum, CreateSettings and both Select Case blocks must stay in step.
' Errors while creating, reading or writing are shown in a message box rather than thrown.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.ComponentModel

Public Class appsettilngDispose : Implements IDisposable
    ''' <summary>
    ''' Set to True after the first Dispose(disposing) call, so any later call skips the disposing
    ''' branch.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class

Public Class appsetting : Inherits appsettilngDispose
    ''' <summary>
    ''' The path is built from the application's own directory, so creating and saving settings need
    ''' write access there.
    ''' </summary>
    Private setingfile As String = My.Application.Info.DirectoryPath & "\settings.garretra"

    Sub New()
        FileExist()
    End Sub

    Private Sub FileExist()
        If Not File.Exists(setingfile) Then
            ' File.Create returns an open stream, and disposing it at once releases the handle so
            ' the XmlTextWriter below can open the same path.
            File.Create(setingfile).Dispose()
            CreateSettings()
        End If
    End Sub

    Private Sub CreateSettings()
        Dim writer As XmlTextWriter
        Try
            writer = New XmlTextWriter(setingfile, Encoding.UTF8)
            writer.WriteStartDocument(True)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 2
            writer.WriteStartElement("SASSETTINGS")
            createNode("REMINDER", "NO", writer)
            createNode("AUTOBACKUP", "YES", writer)
            ' LASTBACKUP starts empty, so reading it before any value has been stored returns an
            ' empty string.
            createNode("LASTBACKUP", "", writer)
            ' The size is stored as text such as "50x50", and the caller has to parse it.
            createNode("MENU_IMG_SIZE", "50x50", writer)
            createNode("ORDERCAPTN", "Order:", writer)
            createNode("CHLNDTCAPTN", "Date:", writer)
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "APPLICATION SETTINGS [CreateSettings]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            writer = Nothing
        End Try
    End Sub

    Private Sub createNode(pNode As String, pValue As String, writer As XmlTextWriter)
        writer.WriteStartElement(pNode)
        writer.WriteString(pValue)
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Returns String.Empty if the file cannot be read or holds no SASSETTINGS element. If several
    ''' such elements exist, the last one's value wins. If a child element is missing, Item returns
    ''' Nothing and reading InnerText throws, so the catch reports it and the method returns
    ''' whatever value it had so far.
    ''' </summary>
    Private Function ReadValue(tag As xmlTag) As String
        Dim stringvalue As String = String.Empty
        Dim xmlDOC As New XmlDataDocument
        Dim xmlnode As XmlNodeList
        Dim fs As FileStream = Nothing

        Try
            fs = New FileStream(setingfile, FileMode.Open, FileAccess.Read)
            xmlDOC.Load(fs)
            xmlnode = xmlDOC.GetElementsByTagName("SASSETTINGS")
            For i As Integer = 0 To xmlnode.Count - 1
                Select Case tag
                    Case xmlTag.REMINDER
                        stringvalue = xmlnode(i).Item("REMINDER").InnerText
                    Case xmlTag.AUTOBACKUP
                        stringvalue = xmlnode(i).Item("AUTOBACKUP").InnerText
                    ' DateCaption is read from the CHLNDTCAPTN element, not from an element with
                    ' its own name.
                    Case xmlTag.DateCaption
                        stringvalue = xmlnode(i).Item("CHLNDTCAPTN").InnerText
                    Case xmlTag.ORDERCAPTN
                        stringvalue = xmlnode(i).Item("ORDERCAPTN").InnerText
                    Case xmlTag.LASTBACKUP
                        stringvalue = xmlnode(i).Item("LASTBACKUP").InnerText
                    Case xmlTag.MENU_IMG_SIZE
                        stringvalue = xmlnode(i).Item("MENU_IMG_SIZE").InnerText
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "APPLICATION SETTINGS [ReadValue]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If fs IsNot Nothing Then fs.Dispose()
            xmlDOC = Nothing
            xmlnode = Nothing
        End Try

        Return stringvalue
    End Function

    ''' <summary>
    ''' The value is trimmed before it is stored, so " YES " is saved as "YES". An unknown tag
    ''' changes nothing, but the file is still rewritten.
    ''' </summary>
    Public Sub ReplaceElementValue(tag As xmlTag, pValue As String)
        Dim xmlDOC As New XmlDataDocument
        Dim xmlnode As XmlNodeList
        Dim fs As FileStream = Nothing

        Try
            fs = New FileStream(setingfile, FileMode.Open, FileAccess.Read)
            xmlDOC.Load(fs)
            xmlnode = xmlDOC.GetElementsByTagName("SASSETTINGS")
            For i As Integer = 0 To xmlnode.Count - 1
                Select Case tag
                    Case xmlTag.REMINDER
                        xmlnode(i).Item("REMINDER").InnerText = pValue.Trim
                    Case xmlTag.AUTOBACKUP
                        xmlnode(i).Item("AUTOBACKUP").InnerText = pValue.Trim
                    Case xmlTag.DateCaption
                        xmlnode(i).Item("CHLNDTCAPTN").InnerText = pValue.Trim
                    Case xmlTag.ORDERCAPTN
                        xmlnode(i).Item("ORDERCAPTN").InnerText = pValue.Trim
                    Case xmlTag.LASTBACKUP
                        xmlnode(i).Item("LASTBACKUP").InnerText = pValue.Trim
                    Case xmlTag.MENU_IMG_SIZE
                        xmlnode(i).Item("MENU_IMG_SIZE").InnerText = pValue.Trim
                End Select
            Next
            ' The read stream is closed before Save so that the file is not still held open while
            ' it is rewritten at the same path.
            fs.Close()
            xmlDOC.Save(setingfile)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "APPLICATION SETTINGS [ReplaceElementValue]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If fs IsNot Nothing Then fs.Dispose()
            xmlDOC = Nothing
            xmlnode = Nothing
        End Try
    End Sub

    Public Enum xmlTag
        REMINDER
        AUTOBACKUP
        LASTBACKUP
        MENU_IMG_SIZE
        ORDERCAPTN
        DateCaption
    End Enum

    ''' <summary>
    ''' This default property lets callers write settings(appsetting.xmlTag.AUTOBACKUP), and each
    ''' access rereads the file from disk.
    ''' </summary>
    Default Public ReadOnly Property GetElementValue(ByVal tag As xmlTag) As String
        Get
            Return ReadValue(tag)
        End Get
    End Property

End Class
