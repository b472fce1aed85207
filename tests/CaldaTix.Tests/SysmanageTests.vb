Imports Xunit

''' <summary>
''' The system library (sysmanage): the short path that the report menus, the year tools and the
''' user pictures join file names onto, and the drive serial that holds the workstation's voucher
''' and bill reservations until it releases them on closing.
''' </summary>
Public Class SysmanageTests

    <Fact>
    Public Sub GetShortPathName_GivesAnExistingFolderBackAsCalledAndNothingForAMissingOne()
        Dim api As New sysmanage.APIImplements
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "libs_short_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "images"))
        Try
            ' The callers give Windows-style paths and append "\name" to the result.
            Dim called As String = dir & "\images\"
            Assert.Equal(called, api.GetShortPathName(called, sysmanage.APIImplements.DirectoryPathLength.MAX_LONG_PATH))
            Assert.Equal("", api.GetShortPathName(dir & "\missing", sysmanage.APIImplements.DirectoryPathLength._256))
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub GetDriveSerialNumber_IsTheSameEightHexDigitsOnEveryCall()
        Dim first As String = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        Assert.Matches("^[0-9A-F]{8}$", first)
        Assert.Equal(first, sysmanage.DriveInformation.GetDriveSerialNumber("C"c))
    End Sub

End Class
