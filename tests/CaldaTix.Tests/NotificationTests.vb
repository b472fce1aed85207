Imports notificationDll
Imports Xunit

''' <summary>
''' Rules of the WhatsApp notification client (019_notificationDll) that hold before any request is
''' made; no test here reaches a network host.
''' </summary>
Public Class NotificationTests

    <Fact>
    Public Sub SendFileRefusesToStartWithoutFtpDetails()
        Dim app As New ClsNotificationApp("token")
        Dim err As String = ""
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() app.SendFile(New String() {"9000000000"}, "C:\docs\bill.pdf", err))
        Assert.Equal("Please Set FTP Details First.", ex.Message)
    End Sub

    <Fact>
    Public Sub SendFileToTableNeedsMobileNoColumn()
        Dim app As New ClsNotificationApp("token")
        ' The FTP settings point at this machine; the column check fails before any upload.
        app.FtpURL = "ftp://127.0.0.1"
        app.FtpUserName = "user"
        app.FtpPassword = "pass"
        app.FtpFolderPath = "http://127.0.0.1/files"
        Dim numbers As New DataTable()
        numbers.Columns.Add("Phone")
        Dim err As String = ""
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() app.SendFile(numbers, "C:\docs\bill.pdf", New ProgressBar(), New Label(), err))
        Assert.Equal("Please Pass DataTable With Columns As(MobileNo).", ex.Message)
    End Sub

End Class
