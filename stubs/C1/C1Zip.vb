' Stand-in for ComponentOne C1Zip (C1.C1Zip): a zip file that entries are added to, written with
' System.IO.Compression.
Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Compression

Namespace C1.C1Zip

    Public Class ZipProgressEventArgs
        Inherits EventArgs
        Public Sub New(fileName As String, position As Long, fileLength As Long)
            Me.FileName = fileName
            Me.Position = position
            Me.FileLength = fileLength
        End Sub
        Public ReadOnly Property FileName As String
        Public ReadOnly Property Position As Long
        Public ReadOnly Property FileLength As Long
        ''' <summary>
        ''' Cancel is never read in this stub, so setting it in a Progress handler does not stop Add
        ''' or ExtractFolder, unlike C1Zip, where it cancels the operation.
        ''' </summary>
        Public Property Cancel As Boolean
    End Class
    Public Delegate Sub ZipProgressEventHandler(sender As Object, e As ZipProgressEventArgs)

    ''' <summary>A zip file on disk: Create or Open it, add entries through Entries, then Close.</summary>
    Public Class C1ZipFile
        Implements IDisposable
        Private _archive As ZipArchive
        Private _stream As FileStream
        Private ReadOnly _entries As C1ZipEntryCollection
        Public Event Progress As ZipProgressEventHandler

        Public Sub New()
            _entries = New C1ZipEntryCollection(Me)
        End Sub
        Public Sub New(fileName As String)
            Me.New()
            Open(fileName)
        End Sub

        Public Property FileName As String = ""
        Public Property CompressionLevel As Integer = 6

        Public ReadOnly Property Entries As C1ZipEntryCollection
            Get
                Return _entries
            End Get
        End Property

        ''' <summary>Makes a new, empty zip file (an existing one is replaced).</summary>
        Public Sub Create(fileName As String)
            Close()
            Me.FileName = fileName
            _stream = New FileStream(fileName, FileMode.Create, FileAccess.ReadWrite)
            _archive = New ZipArchive(_stream, ZipArchiveMode.Update, True)
        End Sub

        ''' <summary>Opens a zip file to add to or read (made when missing).</summary>
        Public Sub Open(fileName As String)
            Close()
            Me.FileName = fileName
            _stream = New FileStream(fileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
            _archive = New ZipArchive(_stream, ZipArchiveMode.Update, True)
        End Sub

        Friend ReadOnly Property Archive As ZipArchive
            Get
                If _archive Is Nothing Then Throw New InvalidOperationException("No zip file is open: call Create or Open first.")
                Return _archive
            End Get
        End Property

        Friend Sub ReportProgress(fileName As String, position As Long, length As Long)
            RaiseEvent Progress(Me, New ZipProgressEventArgs(fileName, position, length))
        End Sub

        ''' <summary>Writes the zip file and closes it.</summary>
        Public Sub Close()
            ' A ZipArchive in Update mode writes its changes to the stream only when it is
            ' disposed, so entries added since Create or Open reach the disk here and not before;
            ' C1Zip writes each change to the file as it is made.
            If _archive IsNot Nothing Then _archive.Dispose()
            _archive = Nothing
            If _stream IsNot Nothing Then _stream.Dispose()
            _stream = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class C1ZipEntry
        Private ReadOnly _entry As ZipArchiveEntry
        Friend Sub New(entry As ZipArchiveEntry)
            _entry = entry
        End Sub
        Public ReadOnly Property FileName As String
            Get
                Return _entry.FullName
            End Get
        End Property
        Public ReadOnly Property SizeUncompressed As Long
            Get
                Return _entry.Length
            End Get
        End Property
        Public ReadOnly Property SizeCompressed As Long
            Get
                Return _entry.CompressedLength
            End Get
        End Property
        Public ReadOnly Property [Date] As DateTime
            Get
                Return _entry.LastWriteTime.DateTime
            End Get
        End Property
        Public Sub Extract(destFileName As String)
            _entry.ExtractToFile(destFileName, True)
        End Sub
    End Class

    Public Class C1ZipEntryCollection
        Implements IEnumerable
        Private ReadOnly _zip As C1ZipFile
        Friend Sub New(zip As C1ZipFile)
            _zip = zip
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _zip.Archive.Entries.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As C1ZipEntry
            Get
                Return New C1ZipEntry(_zip.Archive.Entries(index))
            End Get
        End Property

        ''' <summary>Adds one file under its own name (or entryName).</summary>
        Public Sub Add(fileName As String)
            Add(fileName, Path.GetFileName(fileName))
        End Sub
        Public Sub Add(fileName As String, entryName As String)
            Dim existing = _zip.Archive.GetEntry(entryName)
            If existing IsNot Nothing Then existing.Delete()
            Dim len = New FileInfo(fileName).Length
            _zip.ReportProgress(fileName, 0, len)
            ' The entry is always written at Optimal, whatever the file's CompressionLevel holds;
            ' in C1Zip that setting governs how added entries are compressed.
            Dim entry = _zip.Archive.CreateEntry(entryName.Replace("\", "/"), Compression.CompressionLevel.Optimal)
            entry.LastWriteTime = File.GetLastWriteTime(fileName)
            Using src As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), dst = entry.Open()
                src.CopyTo(dst)
            End Using
            _zip.ReportProgress(fileName, len, len)
        End Sub

        ''' <summary>Adds the files of a folder matching the mask, with subfolders when includeSubfolders,
        ''' keeping their paths relative to the folder's parent.</summary>
        Public Sub AddFolder(folderName As String)
            AddFolder(folderName, "*.*", True)
        End Sub
        Public Sub AddFolder(folderName As String, searchPattern As String, includeSubfolders As Boolean)
            Dim root = Path.GetFullPath(folderName).TrimEnd(Path.DirectorySeparatorChar, "\"c, "/"c)
            Dim baseDir = Path.GetDirectoryName(root)
            Dim opt = If(includeSubfolders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)
            For Each f In Directory.GetFiles(root, If(String.IsNullOrEmpty(searchPattern), "*.*", searchPattern), opt)
                Dim rel = If(String.IsNullOrEmpty(baseDir), f, f.Substring(baseDir.Length).TrimStart(Path.DirectorySeparatorChar, "\"c, "/"c))
                Add(f, rel)
            Next
        End Sub

        Public Sub Remove(entryName As String)
            Dim e = _zip.Archive.GetEntry(entryName)
            If e IsNot Nothing Then e.Delete()
        End Sub

        Public Sub ExtractFolder(destFolder As String)
            For Each e In _zip.Archive.Entries.ToList()
                Dim target = Path.Combine(destFolder, e.FullName)
                If e.FullName.EndsWith("/") Then
                    Directory.CreateDirectory(target)
                    Continue For
                End If
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                _zip.ReportProgress(e.FullName, 0, e.Length)
                e.ExtractToFile(target, True)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _zip.Archive.Entries.Select(Function(e) New C1ZipEntry(e)).GetEnumerator()
        End Function
    End Class
End Namespace
