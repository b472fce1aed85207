Imports System.Net
Imports System.IO

Public Class FTP

    ''' <summary>
    ''' Returns True only when the folder was created; False when it already exists or the request
    ''' failed.
    ''' </summary>
    Public Function FtpFolderCreate(ByVal FtpPathWithFolder As String, ByVal FtpUserName As String, ByVal FtpPassword As String) As Boolean
        Dim Request__Ftp As FtpWebRequest = FtpWebRequest.Create(FtpPathWithFolder)
        Request__Ftp.Credentials = New NetworkCredential(FtpUserName, FtpPassword)
        Request__Ftp.Method = WebRequestMethods.Ftp.MakeDirectory
        Try
            Using Response__ftp As FtpWebResponse = Request__Ftp.GetResponse
            End Using
        Catch Ex As WebException
            Try
                ' A failure with no server reply leaves Response as Nothing, so reading StatusCode
                ' throws and lands in the catch that shows the message.
                Dim Response__ftp As FtpWebResponse = CType(Ex.Response, FtpWebResponse)
                ' Status 550 is taken as an existing folder and returns without a message.
                If Response__ftp.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                    Return False 'Directory already exists
                End If
                Return False 'Server refused the request with another status
            Catch Ex__1 As Exception
                MsgBox("Error While Creating Folder On FTP Server." & vbNewLine & "Error: " & Ex.Message, MsgBoxStyle.Exclamation, "Error:FtpFolderCreate")
                Return False 'Some other error occured, at this point possible permission error
            End Try
        End Try
        Return True 'Directory did not exist and was created !
    End Function
    Public Function UploadFileToFTP(ByVal FtpPath As String, ByVal SourcePath As String, ByVal FtpUserName As String, ByVal FtpPassword As String, ByRef f_UploadError As String) As Boolean
        Try
            ' Cleared first so the caller sees empty text on success.
            f_UploadError = ""
            Dim SourceFileName As String = IO.Path.GetFileName(SourcePath) & ""
            Dim Request__Ftp As FtpWebRequest = FtpWebRequest.Create(FtpPath)
            Request__Ftp.Credentials = New NetworkCredential(FtpUserName, FtpPassword) '## COPY FILE TO FTP LIKE USER
            ' 9999999 ms is about 2.8 hours.
            Request__Ftp.ReadWriteTimeout = 9999999 'Long As You Want In MilliSeconds
            Request__Ftp.KeepAlive = True
            ' Binary mode keeps the file bytes unchanged.
            Request__Ftp.UseBinary = True
            Request__Ftp.Method = WebRequestMethods.Ftp.UploadFile
            Dim ByteArr As Byte()
            Using ResFs As FileStream = File.OpenRead(SourcePath)
                ' Reads the whole file into memory; an empty file gives a zero-length array.
                ByteArr = New Byte(ResFs.Length - 1) {}
                ResFs.Read(ByteArr, 0, ByteArr.Length)
                ResFs.Close()
            End Using
            Using Stream As Stream = Request__Ftp.GetRequestStream()
                Stream.WriteTimeout = 9999999 'Long As You Want In MilliSeconds
                Stream.Write(ByteArr, 0, ByteArr.Length)
                Stream.Close()
            End Using
            Return True
        Catch Ex As Exception
            MsgBox("File : " & SourcePath & vbNewLine & vbNewLine & "Error While Upload File To FTP Server." & vbNewLine & "Error: " & Ex.Message, MsgBoxStyle.Exclamation, "Error:UploadFileToFTP")
            f_UploadError = Ex.Message
            If Ex.InnerException IsNot Nothing Then
                f_UploadError = f_UploadError & vbNewLine & Ex.InnerException.Message '##
            End If
            Return False
        End Try
    End Function
End Class
