' Stand-in for DevExpress.Compression (DevExpress.Docs): ZipArchive and ZipItem, on
' System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

Namespace DevExpress.Compression

    Public Class ZipArchive
        Implements IEnumerable(Of ZipItem), IDisposable

        Private _archive As System.IO.Compression.ZipArchive
        Private ReadOnly _items As New List(Of ZipItem)

        Public Shared Function Read(fileName As String) As ZipArchive
            Dim zip As New ZipArchive
            zip._archive = ZipFile.OpenRead(fileName)
            For Each entry As ZipArchiveEntry In zip._archive.Entries
                zip._items.Add(New ZipItem(entry))
            Next
            Return zip
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ZipItem) Implements IEnumerable(Of ZipItem).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _archive IsNot Nothing Then _archive.Dispose()
            _archive = Nothing
        End Sub
    End Class

    Public Class ZipItem
        Private ReadOnly _entry As ZipArchiveEntry

        Friend Sub New(entry As ZipArchiveEntry)
            _entry = entry
        End Sub

        ''' <summary>The entry's path inside the archive, as stored ("dir/file.txt").</summary>
        Public ReadOnly Property Name As String
            Get
                Return _entry.FullName
            End Get
        End Property

        ''' <summary>
        ''' Writes the entry under the folder, keeping its path and overwriting a file there; a
        ''' folder entry only creates its folder.
        ''' </summary>
        Public Sub Extract(path As String)
            Dim target As String = System.IO.Path.Combine(path, _entry.FullName.Replace("/"c, System.IO.Path.DirectorySeparatorChar))
            If _entry.FullName.EndsWith("/") Then
                Directory.CreateDirectory(target)
                Return
            End If
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(target))
            _entry.ExtractToFile(target, True)
        End Sub
    End Class
End Namespace
