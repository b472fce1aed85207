' Stores a zip path and one source file, then compresses that single file into the archive on
' demand.
Imports Xceed.Zip
Public Class Zip

    Dim oZip As Xceed.Zip.ZipArchive

    Dim cZipFileName As String = ""
    Dim cFileName As String = ""

    Public Sub New( ByVal xZipFileName As String, ByVal xFileName As String)
        Licenser.LicenseKey = "YOUR-XCEED-ZIP-LICENSE-KEY"
        cZipFileName = xZipFileName
        cFileName = xFileName
    End Sub

    Public Sub CreateZip()
        ' Packs only the one stored file; CreateZip relies on the constructor having set both
        ' paths and the license.
        Xceed.Zip.QuickZip.Zip(cZipFileName, true, true , false, new String() {cFileName})
    End Sub

End Class
