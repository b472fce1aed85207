' Wraps a messaging web API for sending text, files, locations and contacts, and for reading
' balance, reports, groups, contacts, QR links and the inbox. Single-send calls build a GET URL
' from a template, or POST the file directly, and treat a response containing status:success as
' success. Bulk calls first upload the file once through the FTP class, then send its public link
' to each recipient, collecting per-recipient failures into a ByRef error string. All calls share
' one WebClient and the ApiResult field, so one instance should not run calls concurrently. The
' FTP properties must be set before any FTP-based overload is called.
Imports System.IO
Imports System.Net
Imports System.Data.OleDb
Imports System.Net.FtpWebRequest
Imports System.Windows.Forms

''' <summary>
''' Holds the access token, the FTP settings and one shared WebClient. Every public method builds
''' one or more requests from the templates below and returns or checks the response text.
''' </summary>
Public Class ClsNotificationApp
    ''' <summary>
    ''' URL templates whose angle-bracket placeholders are swapped for escaped values on each call.
    ''' Replace runs with CompareMethod.Text, so placeholder case does not have to match the
    ''' template.
    ''' </summary>
    Private ApiString_SendText = "http://www.enotify.app/api/sendText?token=<access_token>&phone=<mobile>&type=text&message=<message>"
    Private ApiString_SendFile = "http://www.enotify.app/api/sendFiles?token=<access_token>&phone=<mobile>&type=file&link=<URL>"
    Private ApiString_SendFileWithText = "http://www.enotify.app/api/sendFileWithCaption?token=<access_token>&phone=<mobile>&link=<URL>&message=<message>"
    Private ApiString_BalanceCheck = "http://www.enotify.app/api/checkBal?token=<access_token>"

    ''' <summary>
    ''' Endpoints for multipart POST uploads. The token and phone go through WebClient.QueryString
    ''' instead of placeholders.
    ''' </summary>
    Private ApiPOSTString_SendFile = "http://www.enotify.app/api/sendFiles"
    Private ApiPOSTString_SendFileWithText = "http://www.enotify.app/api/sendFileWithCaption"

    ''' <summary>
    ''' Every placeholder is always replaced; optional arguments left empty are sent as empty
    ''' parameters.
    ''' </summary>
    Private ApiString_SendLocation = "http://www.enotify.app/api/sendLocation?token=<access_token>&phone=<mobile>&degreesLatitude=<Latitude>&degreesLongitude=<Longitude>&name=<LocationName>&address=<LocationAddress>&url=<URL>&jpegThumbnail=<jpegThumbnail>"
    Private ApiString_SendContact = "http://www.enotify.app/api/sendContact?token=<access_token>&phone=<mobile>&contactName=<ContactName>&contactPhone=<ContactPhone>"

    ''' <summary>
    ''' The inbox template gets limit, is_viewed and offset from ReadInbox. The offset variant takes
    ''' only limit and offset.
    ''' </summary>
    Private ApiString_GetInbox = "http://www.enotify.app/api/inboxReport?token=<access_token>&start_date=<FromDate>&end_date=<ToDate>&limit=<limit>&is_viewed=<IsViewed>&offset=<Offset>"
    Private ApiString_GetInbox_Offset = "http://enotify.app/api/inboxReportOffset?token=<access_token>&limit=<limit>&offset=<Offset>"

    Private ApiString_CampaignStatus = "http://www.enotify.app/api/campaignStatus?token=<access_token>&msg_id=<message_id>"
    ''' <summary>
    ''' mode is fixed at 1. campaign_type and status come from the enums below through
    ''' Get_CampaignReport.
    ''' </summary>
    Private ApiString_CampaignReport = "http://www.enotify.app/api/campaignReport?token=<access_token>&campaign_type=<campaign_type>&status=<status>&mode=1&start_date=<start_date>&end_date=<end_date>&limit=<limit>"

    Private ApiString_GroupList = "http://www.enotify.app/api/groups?token=<access_token>"
    Private ApiString_ContactList = "http://www.enotify.app/api/contacts?token=<access_token>"
    Private ApiString_QRCode = "http://www.enotify.app/api/qrCodeLink?token=<access_token>"


    ''' <summary>
    ''' Shared by every call. Properties one method sets on it, such as Encoding and QueryString,
    ''' stay in effect for later calls on the same instance.
    ''' </summary>
    Private WebClient_I As WebClient = New WebClient()

    'COMMON VARIABLES
    Private m_Access_Token As String
    ''' <summary>
    ''' Text of the most recent response, often with quotes and braces stripped. Every method
    ''' overwrites it, so it is only meaningful right after a call.
    ''' </summary>
    Private ApiResult As String
    ''' <summary>
    ''' Raw, unstripped balance response kept so CheckBalance can return the original JSON.
    ''' </summary>
    Private ApiJSONResult As String

    ''' <summary>
    ''' FTP upload target, credentials and public folder address. Each starts as "", and every
    ''' FTP-based overload refuses to run while any of the four is still "".
    ''' </summary>
    Private m_FtpURL As String = ""
    Private m_FtpUserName As String = ""
    Private m_FtpPassword As String = ""
    Private m_FtpFolderPath As String = ""
    'COMMON VARIABLES

    Public Enum CampaignType
        ''' <summary>
        ''' Get_CampaignReport turns Quick, Bulk and All into the words quick, bulk and all.
        ''' </summary>
        Quick
        Bulk
        All
    End Enum

    Public Enum CampaignStatus
        ''' <summary>
        ''' Get_CampaignReport turns these into error, success and all.
        ''' </summary>
        Error_Status
        Success_Status
        All_Status
    End Enum

    ''' <summary>
    ''' The token is stored as given and escaped each time it is put into a request.
    ''' </summary>
    Public Sub New(ByVal f_access_token As String)
        m_Access_Token = f_access_token
    End Sub

    ''' <summary>
    ''' Percent-escapes one value for a query string and turns Nothing into "". For example, "Hi
    ''' &amp; bye" becomes "Hi%20%26%20bye" and "+91 98" becomes "%2B91%2098", so the characters
    ''' &amp; and + cannot split or change the parameter.
    ''' </summary>
    Private Shared Function EncodeQueryValue(ByVal f_Value As String) As String
        If f_Value Is Nothing Then
            Return ""
        End If
        Return Uri.EscapeDataString(f_Value)
    End Function

    ''' <summary>
    ''' Sends one text message. Returns the stripped response on success and throws an Exception
    ''' carrying that text otherwise.
    ''' </summary>
    Public Function SendText(ByVal f_MobileNo As String, ByVal f_Message As String) As String
        Try
            Dim l_URL = ApiString_SendText
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(f_MobileNo), 1, -1, CompareMethod.Text)
            ' Matches the template's lowercase <message> because the comparison is
            ' case-insensitive.
            l_URL = Replace(l_URL, "<Message>", EncodeQueryValue(f_Message), 1, -1, CompareMethod.Text)
            ApiResult = WebClient_I.DownloadString(l_URL)
            ' Quotes and braces are removed so that a JSON reply like {"status":"success",...}
            ' reads as status:success,... for the InStr test below.
            ApiResult = Replace(ApiResult, """", "")
            ApiResult = Replace(ApiResult, "{", "")
            ApiResult = Replace(ApiResult, "}", "")
            ' Case-insensitive substring test. Any other response, including an error body,
            ' becomes the exception message.
            If InStr(ApiResult, "status:success", CompareMethod.Text) > 0 Then
                Return ApiResult
            Else
                Throw New Exception(ApiResult)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Posts the local file as multipart form data to the upload endpoint for one number, with no
    ''' FTP step. Only quotes are stripped from the reply before the status:success check.
    ''' </summary>
    Public Function SendFile(ByVal f_MobileNo As String, ByVal f_FileFullPath As String) As String
        Try

            Dim values As Specialized.NameValueCollection = New Specialized.NameValueCollection()
            values.Add("token", EncodeQueryValue(m_Access_Token))
            values.Add("phone", EncodeQueryValue(f_MobileNo))

            ' WebClient appends this collection to the upload URL as the query string, which is
            ' how the token and phone reach the POST endpoint.
            WebClient_I.QueryString = values
            Dim responseArray As Byte() = WebClient_I.UploadFile(ApiPOSTString_SendFile, f_FileFullPath)
            ApiResult = System.Text.Encoding.UTF8.GetString(responseArray)
            ApiResult = Replace(ApiResult, """", "")
            If InStr(ApiResult, "status:success", CompareMethod.Text) > 0 Then
                Return ApiResult
            Else
                Throw New Exception(ApiResult)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Write-only FTP settings read by the FTP-based SendFile and SendFileWithText overloads.
    ''' FtpURL is where the file is uploaded, and FtpFolderPath is the address placed in the link
    ''' sent to recipients.
    ''' </summary>
    Public WriteOnly Property FtpURL() As String
        Set(ByVal value As String)
            m_FtpURL = value
        End Set
    End Property
    Public WriteOnly Property FtpUserName() As String
        Set(ByVal value As String)
            m_FtpUserName = value
        End Set
    End Property
    Public WriteOnly Property FtpPassword() As String
        Set(ByVal value As String)
            m_FtpPassword = value
        End Set
    End Property
    Public WriteOnly Property FtpFolderPath() As String
        Set(ByVal value As String)
            m_FtpFolderPath = value
        End Set
    End Property

    ''' <summary>
    ''' Uploads the file once by FTP, then sends its link to every number in the array. Returns True
    ''' only if every send answered status:success; otherwise it returns False with one "number :
    ''' response" line per failure in f_ErrorData. A setup or upload failure throws instead.
    ''' </summary>
    Public Function SendFile(ByVal f_MobileNo() As String, ByVal f_FileFullPath As String, ByRef f_ErrorData As String) As Boolean
        Try



            ' Or evaluates all four tests; one missing setting is enough to stop before any
            ' upload.
            If (m_FtpURL = "" Or m_FtpUserName = "" Or m_FtpPassword = "" Or m_FtpFolderPath = "") Then
                Throw New Exception("Please Set FTP Details First.")
            End If

            ' A fresh Random per call supplies the six-digit suffix that keeps repeated uploads of
            ' the same file name apart.
            Dim rndNumber As New Random()

            ' Takes the text after the last backslash as the file name, then replaces spaces with
            ' underscores so the name can sit in a URL.
            Dim FileNameWithOutPath As String = Split(f_FileFullPath, "\")(Split(f_FileFullPath, "\").Length - 1)
            FileNameWithOutPath = Replace(FileNameWithOutPath, " ", "_", 1, -1, CompareMethod.Text)
            ' Inserts _ and a random number from 100000 to 999998 before the extension, taken from
            ' the text after the last dot of the full path. "C:\Docs\My Report.pdf" becomes "My
            ' Report.pdf", then "My_Report.pdf", then, for example, "My_Report_483920.pdf". A path
            ' with no dot yields no match, so the name stays unchanged.
            FileNameWithOutPath = Replace(FileNameWithOutPath, "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), "_" & rndNumber.Next(100000, 999999) & "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), 1, -1, CompareMethod.Text)


            Dim ErrorData As String = ""
            Dim objFtp As New FTP()
            ' A False return counts as upload failure. The FTP error text is prefixed with the
            ' local path and rethrown, so no message is sent.
            If objFtp.UploadFileToFTP(m_FtpURL & "/" & FileNameWithOutPath, f_FileFullPath, m_FtpUserName, m_FtpPassword, ErrorData) = False Then
                ErrorData = f_FileFullPath & vbNewLine & ErrorData
                Throw New Exception("Error In Upload File For Send WhatsApp." & vbNewLine & "Error: " & ErrorData)
            End If

            f_ErrorData = ""
            ' No per-number Try here, so a network exception on one number ends the whole call
            ' rather than being logged in f_ErrorData.
            For Each num In f_MobileNo
                Dim l_URL = ApiString_SendFile
                l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
                l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(num), 1, -1, CompareMethod.Text)
                ' The link is FtpFolderPath plus the same generated name used for the FTP upload,
                ' so FtpFolderPath must be the address where FtpURL's uploads can be fetched.
                l_URL = Replace(l_URL, "<URL>", EncodeQueryValue(m_FtpFolderPath & "/" & FileNameWithOutPath), 1, -1, CompareMethod.Text)
                ApiResult = WebClient_I.DownloadString(l_URL)
                ApiResult = Replace(ApiResult, """", "")
                ' A response without status:success is recorded against the number and the loop
                ' continues with the next one.
                If InStr(ApiResult, "status:success", CompareMethod.Text) <= 0 Then
                    f_ErrorData += num + " : " + ApiResult + vbNewLine
                End If
            Next

            If f_ErrorData = "" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' DataTable form of the link broadcast. It reads numbers from the MobileNO column, updates a
    ''' progress bar and a counter label per row, and catches errors per row so one failure does not
    ''' stop the rest.
    ''' </summary>
    Public Function SendFile(ByVal f_DtMobileNo As DataTable, ByVal f_FileFullPath As String, ByRef f_PGBar As ProgressBar, ByRef f_Label_Counter As Label, ByRef f_ErrorData As String) As Boolean
        Try

            If (m_FtpURL = "" Or m_FtpUserName = "" Or m_FtpPassword = "" Or m_FtpFolderPath = "") Then
                Throw New Exception("Please Set FTP Details First.")
            End If

            ' The table must carry a mobile-number column. The Contains check and the later row
            ' lookups use MobileNO and MobileNo interchangeably.
            If f_DtMobileNo.Columns.Contains("MobileNO") = False Then
                Throw New Exception("Please Pass DataTable With Columns As(MobileNo).")
            End If

            Dim rndNumber As New Random()

            Dim FileNameWithOutPath As String = Split(f_FileFullPath, "\")(Split(f_FileFullPath, "\").Length - 1)
            FileNameWithOutPath = Replace(FileNameWithOutPath, " ", "_", 1, -1, CompareMethod.Text)
            FileNameWithOutPath = Replace(FileNameWithOutPath, "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), "_" & rndNumber.Next(100000, 999999) & "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), 1, -1, CompareMethod.Text)


            Dim ErrorData As String = ""
            Dim objFtp As New FTP()
            If objFtp.UploadFileToFTP(m_FtpURL & "/" & FileNameWithOutPath, f_FileFullPath, m_FtpUserName, m_FtpPassword, ErrorData) = False Then
                ErrorData = f_FileFullPath & vbNewLine & ErrorData
                Throw New Exception("Error In Upload File For Send WhatsApp." & vbNewLine & "Error: " & ErrorData)
            End If

            Dim i As Integer = 0
            f_ErrorData = ""
            ' Rows are walked in table order; every row counts, with no selection filter.
            For Each row As DataRow In f_DtMobileNo.Rows
                Try
                    i = i + 1
                    ' Integer percentage of rows done. With 3 rows the bar shows 33, 67, then 100,
                    ' because the Double result is rounded when assigned to Value.
                    f_PGBar.Value = ((i * 100) / f_DtMobileNo.Rows.Count)
                    f_Label_Counter.Text = CStr(i) & " / " & CStr(f_DtMobileNo.Rows.Count)

                    ApiResult = ""
                    Dim l_URL = ApiString_SendFile
                    l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
                    l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(row("MobileNO").ToString()), 1, -1, CompareMethod.Text)
                    l_URL = Replace(l_URL, "<URL>", EncodeQueryValue(m_FtpFolderPath & "/" & FileNameWithOutPath), 1, -1, CompareMethod.Text)
                    ApiResult = WebClient_I.DownloadString(l_URL)
                    ApiResult = Replace(ApiResult, """", "")
                    If InStr(ApiResult, "status:success", CompareMethod.Text) <= 0 Then
                        f_ErrorData += row("MobileNo").ToString() + " : " + ApiResult + vbNewLine
                    End If
                Catch ex As Exception
                    ' Exceptions from the request, or from reading the row, become an error line,
                    ' and the loop moves to the next row.
                    f_ErrorData += row("MobileNo").ToString() + " : " + ex.Message() + vbNewLine
                End Try
            Next

            If f_ErrorData = "" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends several files to every selected number. It uploads all files first, then records
    ''' either "Success" or the error text in each selected row's Status column, so results come
    ''' back through the caller's table instead of a return value.
    ''' </summary>
    Public Sub SendFile(ByRef f_DtMobileNo As DataTable, ByVal f_DtFiles As DataTable, ByRef f_PGBar As ProgressBar, ByRef f_Label_Counter As Label)
        Try

            If (m_FtpURL = "" Or m_FtpUserName = "" Or m_FtpPassword = "" Or m_FtpFolderPath = "") Then
                Throw New Exception("Please Set FTP Details First.")
            End If

            ' All three columns must exist: Select chooses rows, MobileNO holds the number, and
            ' Status receives the outcome.
            If f_DtMobileNo.Columns.Contains("Select") = False Then
                Throw New Exception("Please Pass f_DtMobileNo DataTable With Columns As(Select,MobileNo,Status).")
            End If
            If f_DtMobileNo.Columns.Contains("MobileNO") = False Then
                Throw New Exception("Please Pass f_DtMobileNo DataTable With Columns As(Select,MobileNo,Status).")
            End If
            If f_DtMobileNo.Columns.Contains("Status") = False Then
                Throw New Exception("Please Pass f_DtMobileNo DataTable With Columns As(Select,MobileNo,Status).")
            End If

            If f_DtFiles.Columns.Contains("FileNameWithPath") = False Then
                Throw New Exception("Please Pass f_DtFiles DataTable With Columns As(FileNameWithPath).")
            End If

            Dim rndNumber As New Random()

            ' Adds a URL column to the caller's files table to hold each uploaded link. The table
            ' must not already have a URL column, since adding a duplicate name throws.
            f_DtFiles.Columns.Add("URL")
            ' Each file gets its own random-suffixed name, built the same way as in the
            ' single-file overloads.
            For Each row As DataRow In f_DtFiles.Rows
                Dim FileNameWithOutPath As String = Split(row("FileNameWithPath").ToString(), "\")(Split(row("FileNameWithPath").ToString(), "\").Length - 1)
                FileNameWithOutPath = Replace(FileNameWithOutPath, " ", "_", 1, -1, CompareMethod.Text)
                FileNameWithOutPath = Replace(FileNameWithOutPath, "." & Split(row("FileNameWithPath").ToString(), ".")(Split(row("FileNameWithPath").ToString(), ".").Length - 1), "_" & rndNumber.Next(100000, 999999) & "." & Split(row("FileNameWithPath").ToString(), ".")(Split(row("FileNameWithPath").ToString(), ".").Length - 1), 1, -1, CompareMethod.Text)

                Dim ErrorData As String = ""
                Dim objFtp As New FTP()
                ' A failed upload throws at once, so no number receives anything unless every file
                ' uploaded.
                If objFtp.UploadFileToFTP(m_FtpURL & "/" & FileNameWithOutPath, row("FileNameWithPath").ToString(), m_FtpUserName, m_FtpPassword, ErrorData) = True Then
                    row("URL") = m_FtpFolderPath & "/" & FileNameWithOutPath
                Else
                    ErrorData += row("FileNameWithPath").ToString() & vbNewLine & ErrorData
                    Throw New Exception("Error In Upload File For Send WhatsApp." & vbNewLine & "Error: " & ErrorData)
                End If
            Next

            Dim l_ErroData As String = ""
            Dim i As Integer = 0
            ' DefaultView.Table is the underlying table, so rows are read in stored order
            ' regardless of any sort or filter on the view.
            For Each row As DataRow In f_DtMobileNo.DefaultView.Table.Rows
                Try
                    ' Rows whose Select value is False are skipped entirely. Continue For also
                    ' bypasses the Status update below, so their Status is left as it was.
                    If row("Select") = False Then
                        Continue For
                    End If

                    i = i + 1
                    f_PGBar.Value = ((i * 100) / f_DtMobileNo.Rows.Count)
                    f_Label_Counter.Text = CStr(i) & " / " & CStr(f_DtMobileNo.Rows.Count)

                    l_ErroData = ""
                    ' Every uploaded file is sent to this number. Failing responses are appended
                    ' to the per-row error text, and sending continues with the next file.
                    For Each rowFiles As DataRow In f_DtFiles.Rows
                        ApiResult = ""
                        Dim l_URL = ApiString_SendFile
                        l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
                        l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(row("MobileNO").ToString()), 1, -1, CompareMethod.Text)
                        l_URL = Replace(l_URL, "<URL>", EncodeQueryValue(rowFiles("URL").ToString()), 1, -1, CompareMethod.Text)
                        ApiResult = WebClient_I.DownloadString(l_URL)
                        ApiResult = Replace(ApiResult, """", "")
                        If InStr(ApiResult, "status:success", CompareMethod.Text) <= 0 Then
                            l_ErroData += ApiResult & vbNewLine
                        End If
                    Next
                Catch ex As Exception
                    ' An exception stops the remaining files for this row only; its message joins
                    ' the row's error text.
                    l_ErroData += ex.Message & vbNewLine
                End Try
                ' Any collected text marks the row as failed with that text; otherwise the row is
                ' marked Success.
                If l_ErroData <> "" Then
                    row("Status") = l_ErroData
                Else
                    row("Status") = "Success"
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Posts the file with the message as a caption to one number. For file types outside the image
    ''' and video list, the message is also sent as a separate text. Returns the combined response
    ''' text or throws on a failed upload.
    ''' </summary>
    Public Function SendFileWithText(ByVal f_MobileNo As String, ByVal f_FileFullPath As String, ByVal f_Message As String) As String
        Try
            Dim values As Specialized.NameValueCollection = New Specialized.NameValueCollection()
            values.Add("token", EncodeQueryValue(m_Access_Token))
            values.Add("phone", EncodeQueryValue(f_MobileNo))
            values.Add("message", EncodeQueryValue(f_Message))

            WebClient_I.QueryString = values
            ' The token, phone and message travel in the query string set just above, and the file
            ' itself is the multipart body.
            Dim responseArray As Byte() = WebClient_I.UploadFile(ApiPOSTString_SendFileWithText, f_FileFullPath)
            ApiResult = System.Text.Encoding.UTF8.GetString(responseArray)
            ApiResult = Replace(ApiResult, """", "")
            If InStr(ApiResult, "status:success", CompareMethod.Text) > 0 Then
                'CHECK FOR ATTAHMENT FILE 
                Try
                    Dim l_ext As String = ""
                    ' The extension is the text after the last dot of the path.
                    l_ext = Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1)
                    ' Case-insensitive substring tests against jpg, jpeg, png, avi, mp4 and gif.
                    ' "photo.JPG" matches, so only the caption is sent, while "report.pdf" matches
                    ' none and also triggers a separate text.
                    If (InStr(l_ext, "jpg", CompareMethod.Text) > 0 Or InStr(l_ext, "jpeg", CompareMethod.Text) > 0 Or InStr(l_ext, "png", CompareMethod.Text) > 0 Or InStr(l_ext, "avi", CompareMethod.Text) > 0 Or InStr(l_ext, "mp4", CompareMethod.Text) > 0 Or InStr(l_ext, "gif", CompareMethod.Text) > 0) = False Then
                        If f_Message <> "" Then
                            ' The text call's stripped response is appended to the upload
                            ' response. An empty message sends nothing extra.
                            ApiResult += SendText(f_MobileNo, f_Message)
                        End If
                    End If
                Catch ex As Exception

                End Try
                'CHECK FOR ATTAHMENT FILE 

                Return ApiResult
            Else
                Throw New Exception(ApiResult)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Uploads the file once by FTP, then sends its link with the same caption to each number,
    ''' updating the progress controls. Returns True only when no number produced an error line in
    ''' f_ErrorData.
    ''' </summary>
    Public Function SendFileWithText(ByVal f_MobileNo() As String, ByVal f_FileFullPath As String, ByVal f_Message As String, ByRef f_PGBar As ProgressBar, ByRef f_Label_Counter As Label, ByRef f_ErrorData As String) As Boolean
        Try

            If (m_FtpURL = "" Or m_FtpUserName = "" Or m_FtpPassword = "" Or m_FtpFolderPath = "") Then
                Throw New Exception("Please Set FTP Details First.")
            End If

            Dim rndNumber As New Random()

            Dim FileNameWithOutPath As String = Split(f_FileFullPath, "\")(Split(f_FileFullPath, "\").Length - 1)
            FileNameWithOutPath = Replace(FileNameWithOutPath, " ", "_", 1, -1, CompareMethod.Text)
            FileNameWithOutPath = Replace(FileNameWithOutPath, "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), "_" & rndNumber.Next(100000, 999999) & "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), 1, -1, CompareMethod.Text)

            Dim ErrorData As String = ""
            Dim objFtp As New FTP()
            If objFtp.UploadFileToFTP(m_FtpURL & "/" & FileNameWithOutPath, f_FileFullPath, m_FtpUserName, m_FtpPassword, ErrorData) = False Then
                ErrorData = f_FileFullPath & vbNewLine & ErrorData
                Throw New Exception("Error In Upload File For Send WhatsApp." & vbNewLine & "Error: " & ErrorData)
            End If

            Dim i As Integer = 0
            f_ErrorData = ""
            ' Each number has its own Try, so a network error is logged as "number : message" and
            ' the loop continues.
            For Each num In f_MobileNo
                Try
                    i = i + 1
                    f_PGBar.Value = ((i * 100) / f_MobileNo.Length)
                    f_Label_Counter.Text = CStr(i) & " / " & CStr(f_MobileNo.Length)

                    ApiResult = ""
                    ' Uses the GET caption endpoint with the FTP link, not the multipart POST used
                    ' by the single-number overload.
                    Dim l_URL = ApiString_SendFileWithText
                    l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
                    l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(num), 1, -1, CompareMethod.Text)
                    l_URL = Replace(l_URL, "<URL>", EncodeQueryValue(m_FtpFolderPath & "/" & FileNameWithOutPath), 1, -1, CompareMethod.Text)
                    l_URL = Replace(l_URL, "<message>", EncodeQueryValue(f_Message), 1, -1, CompareMethod.Text)
                    ApiResult = WebClient_I.DownloadString(l_URL)
                    ApiResult = Replace(ApiResult, """", "")
                    If InStr(ApiResult, "status:success", CompareMethod.Text) > 0 Then
                        'CHECK FOR ATTAHMENT FILE 
                        Try
                            Dim l_ext As String = ""
                            l_ext = Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1)
                            ' Same extension rule as the single-number form: outside the image and
                            ' video list, the caption is also sent as its own text.
                            If (InStr(l_ext, "jpg", CompareMethod.Text) > 0 Or InStr(l_ext, "jpeg", CompareMethod.Text) > 0 Or InStr(l_ext, "png", CompareMethod.Text) > 0 Or InStr(l_ext, "avi", CompareMethod.Text) > 0 Or InStr(l_ext, "mp4", CompareMethod.Text) > 0 Or InStr(l_ext, "gif", CompareMethod.Text) > 0) = False Then
                                If f_Message <> "" Then
                                    ApiResult += SendText(num, f_Message)
                                End If
                            End If
                        Catch ex As Exception
                            ' Unlike the single-number form, a failed follow-up text is recorded
                            ' as an error for the number, so the method returns False.
                            f_ErrorData += num + " : " + ex.Message() + vbNewLine

                        End Try
                        'CHECK FOR ATTAHMENT FILE 
                    Else
                        f_ErrorData += num + " : " + ApiResult + vbNewLine
                    End If
                Catch ex As Exception
                    f_ErrorData += num + " : " + ex.Message() + vbNewLine
                End Try
            Next

            If f_ErrorData = "" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Like the array overload, but each row supplies its own number and message from the MobileNo
    ''' and Message columns. Failures are collected per row in f_ErrorData.
    ''' </summary>
    Public Function SendFileWithText(ByVal f_DtMobileNoAndMessage As DataTable, ByVal f_FileFullPath As String, ByRef f_PGBar As ProgressBar, ByRef f_Label_Counter As Label, ByRef f_ErrorData As String) As Boolean
        Try
            If (m_FtpURL = "" Or m_FtpUserName = "" Or m_FtpPassword = "" Or m_FtpFolderPath = "") Then
                Throw New Exception("Please Set FTP Details First.")
            End If

            ' Both columns must exist before any upload happens; otherwise the call throws without
            ' touching the FTP server.
            If f_DtMobileNoAndMessage.Columns.Contains("MobileNo") = False Or f_DtMobileNoAndMessage.Columns.Contains("Message") = False Then
                Throw New Exception("Please Pass DataTable With Columns As(MobileNo,Message).")
            End If

            Dim rndNumber As New Random()

            Dim FileNameWithOutPath As String = Split(f_FileFullPath, "\")(Split(f_FileFullPath, "\").Length - 1)
            FileNameWithOutPath = Replace(FileNameWithOutPath, " ", "_", 1, -1, CompareMethod.Text)
            FileNameWithOutPath = Replace(FileNameWithOutPath, "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), "_" & rndNumber.Next(100000, 999999) & "." & Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1), 1, -1, CompareMethod.Text)

            Dim ErrorData As String = ""
            Dim objFtp As New FTP()
            If objFtp.UploadFileToFTP(m_FtpURL & "/" & FileNameWithOutPath, f_FileFullPath, m_FtpUserName, m_FtpPassword, ErrorData) = False Then
                ErrorData = f_FileFullPath & vbNewLine & ErrorData
                Throw New Exception("Error In Upload File For Send WhatsApp." & vbNewLine & "Error: " & ErrorData)
            End If

            Dim i As Integer = 0
            f_ErrorData = ""
            For Each row As DataRow In f_DtMobileNoAndMessage.Rows
                Try
                    i = i + 1
                    f_PGBar.Value = ((i * 100) / f_DtMobileNoAndMessage.Rows.Count)
                    f_Label_Counter.Text = CStr(i) & " / " & CStr(f_DtMobileNoAndMessage.Rows.Count)

                    ApiResult = ""
                    Dim l_URL = ApiString_SendFileWithText
                    l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
                    l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(row("MobileNo").ToString()), 1, -1, CompareMethod.Text)
                    l_URL = Replace(l_URL, "<URL>", EncodeQueryValue(m_FtpFolderPath & "/" & FileNameWithOutPath), 1, -1, CompareMethod.Text)
                    ' The caption is this row's Message value, so each recipient can get a
                    ' different text with the same file.
                    l_URL = Replace(l_URL, "<message>", EncodeQueryValue(row("Message").ToString()), 1, -1, CompareMethod.Text)
                    ApiResult = WebClient_I.DownloadString(l_URL)
                    ApiResult = Replace(ApiResult, """", "")
                    If InStr(ApiResult, "status:success", CompareMethod.Text) > 0 Then
                        'CHECK FOR ATTAHMENT FILE 
                        Try
                            Dim l_ext As String = ""
                            l_ext = Split(f_FileFullPath, ".")(Split(f_FileFullPath, ".").Length - 1)
                            If (InStr(l_ext, "jpg", CompareMethod.Text) > 0 Or InStr(l_ext, "jpeg", CompareMethod.Text) > 0 Or InStr(l_ext, "png", CompareMethod.Text) > 0 Or InStr(l_ext, "avi", CompareMethod.Text) > 0 Or InStr(l_ext, "mp4", CompareMethod.Text) > 0 Or InStr(l_ext, "gif", CompareMethod.Text) > 0) = False Then
                                ' The separate text is sent only for non-image, non-video files
                                ' and only when this row's message is not empty.
                                If row("Message").ToString() <> "" Then
                                    ApiResult += SendText(row("MobileNo").ToString(), row("Message").ToString())
                                End If
                            End If
                        Catch ex As Exception
                            f_ErrorData += row("MobileNo").ToString() + " : " + ex.Message() + vbNewLine

                        End Try
                        'CHECK FOR ATTAHMENT FILE 
                    Else
                        f_ErrorData += row("MobileNo").ToString() + " : " + ApiResult + vbNewLine
                    End If
                Catch ex As Exception
                    f_ErrorData += row("MobileNo").ToString() + " : " + ex.Message() + vbNewLine
                End Try
            Next

            If f_ErrorData = "" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends a map location to one number. Coordinates are passed as strings exactly as given, only
    ''' escaped. Optional fields left "" are sent as empty parameters.
    ''' </summary>
    Public Function SendLocation(ByVal f_MobileNo As String, ByVal f_Latitude As String, ByVal f_Longitude As String, Optional ByVal f_LocationName As String = "", Optional ByVal f_LocationAddress As String = "", Optional ByVal f_URL As String = "", Optional ByVal f_jpegThumbnail As String = "") As String
        Try
            Dim l_URL = ApiString_SendLocation
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(f_MobileNo), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<Latitude>", EncodeQueryValue(f_Latitude), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<Longitude>", EncodeQueryValue(f_Longitude), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<LocationName>", EncodeQueryValue(f_LocationName), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<LocationAddress>", EncodeQueryValue(f_LocationAddress), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<URL>", EncodeQueryValue(f_URL), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<jpegThumbnail>", EncodeQueryValue(f_jpegThumbnail), 1, -1, CompareMethod.Text)
            ApiResult = WebClient_I.DownloadString(l_URL)
            ApiResult = Replace(ApiResult, """", "")
            If InStr(ApiResult, "status:success", CompareMethod.Text) > 0 Then
                Return ApiResult
            Else
                Throw New Exception(ApiResult)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends a contact card with a name and phone to one number. Returns the quote-stripped
    ''' response on success and throws with it otherwise.
    ''' </summary>
    Public Function SendContact(ByVal f_MobileNo As String, ByVal f_ContactName As String, ByVal f_ContactPhone As String) As String
        Try
            Dim l_URL = ApiString_SendContact
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<mobile>", EncodeQueryValue(f_MobileNo), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<ContactName>", EncodeQueryValue(f_ContactName), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<ContactPhone>", EncodeQueryValue(f_ContactPhone), 1, -1, CompareMethod.Text)
            ApiResult = WebClient_I.DownloadString(l_URL)
            ApiResult = Replace(ApiResult, """", "")
            If InStr(ApiResult, "status:success", CompareMethod.Text) > 0 Then
                Return ApiResult
            Else
                Throw New Exception(ApiResult)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks the account with the balance endpoint. The test runs on the stripped text, but on
    ''' success the original JSON is returned for the caller to parse.
    ''' </summary>
    Public Function CheckBalance() As String
        Try
            Dim l_URL = ApiString_BalanceCheck
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            ApiJSONResult = WebClient_I.DownloadString(l_URL)
            ApiResult = Replace(ApiJSONResult, """", "")
            ApiResult = Replace(ApiResult, "{", "")
            ApiResult = Replace(ApiResult, "}", "")
            ' Success here means status:active, not status:success as in the send methods.
            If InStr(ApiResult, "status:active", CompareMethod.Text) > 0 Then
                Return ApiJSONResult
            Else
                Throw New Exception(ApiResult)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the stripped status text for one message id without checking it for success, so
    ''' callers must read the status themselves.
    ''' </summary>
    Public Function Get_CampaignStatus(ByVal f_MessageId As String) As String
        Try
            Dim l_URL = ApiString_CampaignStatus
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<message_id>", EncodeQueryValue(f_MessageId), 1, -1, CompareMethod.Text)
            ApiResult = WebClient_I.DownloadString(l_URL)
            ApiResult = Replace(ApiResult, """", "")
            ApiResult = Replace(ApiResult, "{", "")
            ApiResult = Replace(ApiResult, "}", "")
            Return ApiResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds the report query from the two enums, the date strings and the limit, and returns the
    ''' raw response text.
    ''' </summary>
    Public Function Get_CampaignReport(ByVal f_CampaignType As CampaignType, ByVal f_CampaignStatus As CampaignStatus, ByVal f_StartDate As String, ByVal f_End_Date As String, ByVal f_limit As Integer) As String
        Try
            Dim l_Query As String
            Dim l_Status As String

            l_Query = ""
            ' An enum value outside the three listed leaves the word "", so the parameter is sent
            ' empty.
            If f_CampaignType = CampaignType.Quick Then
                l_Query = "quick"
            ElseIf f_CampaignType = CampaignType.Bulk Then
                l_Query = "bulk"
            ElseIf f_CampaignType = CampaignType.All Then
                l_Query = "all"
            End If

            l_Status = ""
            If f_CampaignStatus = CampaignStatus.Error_Status Then
                l_Status = "error"
            ElseIf f_CampaignStatus = CampaignStatus.Success_Status Then
                l_Status = "success"
            ElseIf f_CampaignStatus = CampaignStatus.All_Status Then
                l_Status = "all"
            End If

            Dim l_URL = ApiString_CampaignReport
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            ' The enum words are fixed lowercase letters, so they are inserted without escaping.
            l_URL = Replace(l_URL, "<campaign_type>", l_Query, 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<status>", l_Status, 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<start_date>", EncodeQueryValue(f_StartDate), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<end_date>", EncodeQueryValue(f_End_Date), 1, -1, CompareMethod.Text)
            ' The Integer limit is converted implicitly to its decimal text, for example 50
            ' becomes "50".
            l_URL = Replace(l_URL, "<limit>", f_limit, 1, -1, CompareMethod.Text)
            ' Makes the client decode the response bytes as UTF-8. The setting stays on the shared
            ' client for every later call.
            WebClient_I.Encoding = System.Text.Encoding.UTF8
            ApiResult = WebClient_I.DownloadString(l_URL)
            Return ApiResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the group list response as received, without any status check.
    ''' </summary>
    Public Function Get_GroupList() As String
        Try
            Dim l_URL = ApiString_GroupList
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            ApiResult = WebClient_I.DownloadString(l_URL)
            Return ApiResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the contact list response as received, without any status check.
    ''' </summary>
    Public Function Get_ContactsList() As String
        Try
            Dim l_URL = ApiString_ContactList
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            ApiResult = WebClient_I.DownloadString(l_URL)
            Return ApiResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the QR code link response as received, without any status check.
    ''' </summary>
    Public Function Get_QRCode() As String
        Try
            Dim l_URL = ApiString_QRCode
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            ApiResult = WebClient_I.DownloadString(l_URL)
            Return ApiResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads inbox messages for a date range. f_ReadFromMessageId fills the offset parameter, and
    ''' the raw response text is returned.
    ''' </summary>
    Public Function ReadInbox(ByVal f_FromDate As String, ByVal f_ToDate As String, ByVal f_OnlyNewMessage As Boolean, ByVal f_ReadFromMessageId As String, Optional ByVal f_Limit As Integer = 0) As String
        Try
            Dim l_URL = ApiString_GetInbox
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<FromDate>", EncodeQueryValue(f_FromDate), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<ToDate>", EncodeQueryValue(f_ToDate), 1, -1, CompareMethod.Text)
            ' <Limit> matches the template's <limit> because the comparison is case-insensitive.
            ' The default 0 is sent as limit=0.
            l_URL = Replace(l_URL, "<Limit>", f_Limit, 1, -1, CompareMethod.Text)
            ' True sends is_viewed=0 and False sends is_viewed=1. IIf returns an Object, which
            ' Replace turns into "0" or "1".
            l_URL = Replace(l_URL, "<IsViewed>", IIf(f_OnlyNewMessage = True, 0, 1), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<Offset>", EncodeQueryValue(f_ReadFromMessageId), 1, -1, CompareMethod.Text)
            WebClient_I.Encoding = System.Text.Encoding.UTF8
            ApiResult = WebClient_I.DownloadString(l_URL)
            Return ApiResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads inbox messages starting from a message id with an optional limit, using the offset
    ''' endpoint and UTF-8 decoding like ReadInbox.
    ''' </summary>
    Public Function ReadInbox_Offset(ByVal f_ReadFromMessageId As String, Optional ByVal f_Limit As Integer = 0) As String
        Try
            Dim l_URL = ApiString_GetInbox_Offset
            l_URL = Replace(l_URL, "<access_token>", EncodeQueryValue(m_Access_Token), 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<Limit>", f_Limit, 1, -1, CompareMethod.Text)
            l_URL = Replace(l_URL, "<Offset>", EncodeQueryValue(f_ReadFromMessageId), 1, -1, CompareMethod.Text)
            WebClient_I.Encoding = System.Text.Encoding.UTF8
            ApiResult = WebClient_I.DownloadString(l_URL)
            Return ApiResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
