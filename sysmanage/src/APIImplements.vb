Imports System.IO
Imports System.Text

''' <summary>
''' Windows path helpers of the system library. The callers pass a folder (or file) and a buffer
''' length, and join the result unquoted into command lines, report tags and SQL.
''' </summary>
Public Class APIImplements

    ''' <summary>
    ''' Buffer sizes in characters; the callers name the same sizes in several ways.
    ''' </summary>
    Public Enum DirectoryPathLength As Integer
        WindowsXP = 256
        _256 = 256
        F_256 = 256
        Len256 = 256
        Length256 = 256
        Max = 260
        MAX_PATH = 260
        _max_path = 260
        LongPathLevel1 = 1024
        MAX_LONG_PATH = 32767
    End Enum

    Private Declare Auto Function GetShortPathNameW32 Lib "kernel32.dll" Alias "GetShortPathName" (ByVal strLongPath As String, ByVal objStringBuilder As StringBuilder, ByVal intBufferSize As Integer) As Integer

    ''' <summary>
    ''' The short (8.3) form of an existing path, as Windows' GetShortPathName gives it: an empty
    ''' string when the path does not exist or its short form does not fit in the buffer. Where
    ''' the file system has no short names (Mono on Linux) the path itself is the short form, so
    ''' it comes back as it was given, backslashes and trailing separator included.
    ''' </summary>
    Public Function GetShortPathName(ByVal strPath As String, Optional ByVal enumDirectoryPathLength As DirectoryPathLength = DirectoryPathLength.WindowsXP) As String
        If String.IsNullOrEmpty(strPath) Then Return ""
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Dim objStringBuilder As New StringBuilder(enumDirectoryPathLength)
            GetShortPathNameW32(strPath, objStringBuilder, enumDirectoryPathLength)
            Return objStringBuilder.ToString
        End If
        Dim native As String = strPath
        If Path.DirectorySeparatorChar = "/"c Then native = strPath.Replace("\"c, "/"c)
        If Not (Directory.Exists(native) OrElse File.Exists(native)) Then Return ""
        ' The buffer holds the text and its closing null character.
        If strPath.Length >= enumDirectoryPathLength Then Return ""
        Return strPath
    End Function

End Class
