' Stand-in for Xceed Zip for .NET (Xceed.Zip): QuickZip, Licenser and the ZipArchive type name.
Imports System.IO
Imports System.IO.Compression

Namespace Xceed.Zip

    ''' <summary>Holds the licence key the caller sets; the key is not checked here.</summary>
    Public NotInheritable Class Licenser
        Private Shared mKey As String = ""
        Public Shared Property LicenseKey() As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = value
            End Set
        End Property
    End Class

    ''' <summary>An archive on disk, named by its path.</summary>
    Public Class ZipArchive
        Public ReadOnly FileName As String
        Public Sub New(ByVal cFileName As String)
            FileName = cFileName
        End Sub
    End Class

    Public NotInheritable Class QuickZip
        ''' <summary>
        ''' Adds the files matched by filesToZip (a path, or a folder with a wildcard such as
        ''' "C:\Backup\*.Bak") to zipFileName. Entries of the same name are replaced when
        ''' replaceExisting is set, and kept otherwise. recursive also searches sub-folders;
        ''' preservePaths stores the path below the searched folder instead of the bare name.
        ''' </summary>
        Public Shared Sub Zip(ByVal zipFileName As String, ByVal replaceExisting As Boolean, ByVal recursive As Boolean, ByVal preservePaths As Boolean, ByVal ParamArray filesToZip As String())
            zipFileName = zipFileName.Replace("\", Path.DirectorySeparatorChar)
            Dim cDir As String = Path.GetDirectoryName(zipFileName)
            If cDir <> "" AndAlso Not Directory.Exists(cDir) Then Directory.CreateDirectory(cDir)
            Using oArchive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(zipFileName, ZipArchiveMode.Update)
                For Each cSpec As String In filesToZip
                    cSpec = cSpec.Replace("\", Path.DirectorySeparatorChar)
                    Dim cFolder As String = Path.GetDirectoryName(cSpec)
                    If cFolder = "" Then cFolder = "."
                    Dim cPattern As String = Path.GetFileName(cSpec)
                    If Not Directory.Exists(cFolder) Then Continue For
                    Dim aFiles As String() = Directory.GetFiles(cFolder, cPattern, If(recursive, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
                    For Each cFile As String In aFiles
                        If Path.GetFullPath(cFile) = Path.GetFullPath(zipFileName) Then Continue For
                        Dim cEntry As String
                        If preservePaths Then
                            cEntry = Path.GetFullPath(cFile).Substring(Path.GetFullPath(cFolder).Length).TrimStart(Path.DirectorySeparatorChar).Replace(Path.DirectorySeparatorChar, "/"c)
                        Else
                            cEntry = Path.GetFileName(cFile)
                        End If
                        Dim oOld As ZipArchiveEntry = oArchive.GetEntry(cEntry)
                        If oOld IsNot Nothing Then
                            If Not replaceExisting Then Continue For
                            oOld.Delete()
                        End If
                        oArchive.CreateEntryFromFile(cFile, cEntry)
                    Next
                Next
            End Using
        End Sub
    End Class

End Namespace
