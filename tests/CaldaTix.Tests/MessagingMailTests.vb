' Sends an invoice through the shared mail helper and merges queued PDFs, each against a fresh
' year database from Masters074Tests.NewYearDatabase. The mail test starts LocalSmtp on a free
' loopback port and stores that port in a company's messaging row. It reads the account back with
' GetEmailCredentials, sends a file and searches the raw SMTP transcript; a company with no row
' must make SendEmail return False. The merge test queues two hand-built one-page PDFs with
' SavePDFFilesToMerge and checks the merged file's structure and page order. Both tests delete
' their files and drop the database in Finally.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' E-mail and export of invoices (077 xtraSendEmailExportDoc): the company's mail account read
''' from MESSAGING, the invoice mailed with GetSubject/GetBody's text to an SMTP server on this
''' machine (a small listener of the test, never an outside host), and the exported PDFs queued
''' in PDF_MERGE joined into one. MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class MessagingMailTests

    Private Const Db As String = "garretra_m77mail"

    ''' <summary>Accepts one SMTP session on 127.0.0.1 and keeps what the client sent.</summary>
    Private Class LocalSmtp
        ''' <summary>
        ''' Port 0 lets the system choose a free port; the Port property reads the real one back
        ''' after Start.
        ''' </summary>
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
        Private ReadOnly worker As Threading.Thread
        ''' <summary>
        ''' This is filled on the worker thread, so it is read only after Wait has joined that
        ''' thread.
        ''' </summary>
        Public Received As New StringBuilder

        ''' <summary>
        ''' Listening starts before the thread, so Port is valid and a client can connect as soon as
        ''' the object exists.
        ''' </summary>
        Public Sub New()
            listener.Start()
            worker = New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            worker.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(listener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        ''' <summary>
        ''' Plays a minimal SMTP server for a single session. It sends the 220 greeting, then logs
        ''' each command and answers 250. DATA is the exception: it answers 354 and logs message
        ''' lines until a lone ".". QUIT answers 221 and ends the session. Logging the body lines is
        ''' what puts the subject and attachment name into Received.
        ''' </summary>
        Private Sub Serve()
            Using client As TcpClient = listener.AcceptTcpClient()
                Dim s As NetworkStream = client.GetStream()
                Dim rd As New StreamReader(s, Encoding.ASCII)
                ' AutoFlush sends each reply before the next read, and the CRLF line ends are what
                ' SMTP expects.
                Dim wr As New StreamWriter(s, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                wr.WriteLine("220 localhost")
                Dim inData As Boolean = False
                Do
                    Dim line As String = rd.ReadLine()
                    If line Is Nothing Then Exit Do
                    If inData Then
                        If line = "." Then
                            inData = False
                            wr.WriteLine("250 queued")
                        Else
                            Received.AppendLine(line)
                        End If
                        Continue Do
                    End If
                    Received.AppendLine(line)
                    Dim cmd As String = line.ToUpperInvariant()
                    If cmd.StartsWith("EHLO") OrElse cmd.StartsWith("HELO") Then
                        wr.WriteLine("250 localhost")
                    ElseIf cmd.StartsWith("DATA") Then
                        inData = True
                        wr.WriteLine("354 go on")
                    ElseIf cmd.StartsWith("QUIT") Then
                        wr.WriteLine("221 bye")
                        Exit Do
                    Else
                        wr.WriteLine("250 ok")
                    End If
                Loop
            End Using
            listener.Stop()
        End Sub

        Public Sub Wait()
            ' The wait is capped at five seconds, so a client that never quits cannot hang the
            ' test; the Contains checks then fail instead.
            worker.Join(5000)
        End Sub
    End Class

    Private Shared Function Conn() As MySqlConnection
        Dim c As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & Db)
        c.Open()
        Return c
    End Function

    <Fact>
    Public Sub InvoiceIsMailedThroughTheCompanysAccount_NoAccountSendsNothing()
        Masters074Tests.NewYearDatabase(Db)
        Dim pdf As String = Path.Combine(Path.GetTempPath(), "INV12_TEST.pdf")
        Try
            File.WriteAllText(pdf, "%PDF-1.4 test")
            Dim smtp As New LocalSmtp()
            ' Company 3's account points at the local listener's port, with the SSL and
            ' default-credential flags set to '0'. Company 4 gets no row, which the last check
            ' relies on.
            Masters074Tests.Exec("INSERT INTO " & Db & ".messaging (trnasid,coid,email,yrname,outmailserver,outmsport,elssl,defcredntial,username,passw) " &
                                 "VALUES (1,3,'sales@firm.test','FIRM','127.0.0.1','" & smtp.Port & "','0','0','u','p');")
            Using c As MySqlConnection = Conn()
                Dim cf As New comfunc
                Dim account As DataTable = cf.GetEmailCredentials(3, c)
                Assert.True(cf.SendEmail(account, pdf, "party@buyer.test", "Invoice/Voucher No.12", "Dear Sir/Madam", ""))
                ' Waiting first ensures the worker has finished writing Received before it is
                ' read.
                smtp.Wait()
                Dim sent As String = smtp.Received.ToString()
                Assert.Contains("RCPT TO:<party@buyer.test>", sent)
                Assert.Contains("MAIL FROM:<sales@firm.test>", sent)
                Assert.Contains("Invoice/Voucher No.12", sent)
                Assert.Contains("INV12_TEST.pdf", sent)

                ' A company without a mail account sends nothing.
                Assert.False(cf.SendEmail(cf.GetEmailCredentials(4, c), pdf, "party@buyer.test", "s", "b", ""))
            End Using
        Finally
            If File.Exists(pdf) Then File.Delete(pdf)
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a minimal PDF text of four numbered objects (catalog, page tree, one page and a
    ''' content stream drawing the text). Its trailer names object 1 as root, and there is no
    ''' cross-reference section. Length is the content's character count, which equals its byte
    ''' count for ASCII text.
    ''' </summary>
    Private Shared Function OnePagePdf(ByVal text As String) As String
        Dim objs As String() = {"<< /Type /Catalog /Pages 2 0 R >>",
                                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 200 200] /Contents 4 0 R >>",
                                "<< /Length " & ("BT (" & text & ") Tj ET").Length & " >>" & vbLf & "stream" & vbLf & "BT (" & text & ") Tj ET" & vbLf & "endstream"}
        Dim sb As New StringBuilder("%PDF-1.4" & vbLf)
        For i As Integer = 0 To objs.Length - 1
            sb.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        sb.Append("trailer" & vbLf & "<< /Root 1 0 R >>" & vbLf & "%%EOF" & vbLf)
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub ExportedInvoicesQueuedForMergingAreJoinedIntoOnePdf()
        Masters074Tests.NewYearDatabase(Db)
        Dim dir As String = Path.Combine(Path.GetTempPath(), "m77merge")
        Try
            Directory.CreateDirectory(dir)
            Dim a As String = Path.Combine(dir, "A.pdf"), b As String = Path.Combine(dir, "B.pdf")
            File.WriteAllText(a, OnePagePdf("FIRST BILL"))
            File.WriteAllText(b, OnePagePdf("SECOND BILL"))
            Using c As MySqlConnection = Conn()
                Dim saver As New DataSaver
                ' The first file is queued with True and the second with False; the assertions
                ' below expect that order kept in the merge.
                saver.SavePDFFilesToMerge(True, a, c)
                saver.SavePDFFilesToMerge(False, b, c)
                Dim merged As String = New comfunc().MergePDFFiles(c)
                Assert.True(File.Exists(merged))
                ' Code page 28591 maps each byte to one character, so binary bytes in the merged
                ' file cannot upset the text searches.
                Dim content As String = File.ReadAllText(merged, Encoding.GetEncoding(28591))
                Assert.Contains("/Count 2", content)
                Assert.True(content.IndexOf("FIRST BILL", StringComparison.Ordinal) < content.IndexOf("SECOND BILL", StringComparison.Ordinal))
                ' One catalog and one page tree, holding both pages.
                Assert.Equal(1, RegularExpressions.Regex.Matches(content, "/Type /Catalog").Count)
                Assert.Equal(1, RegularExpressions.Regex.Matches(content, "/Type /Pages").Count)
                ' Both page objects must name object 2, the single page tree, as their parent.
                Assert.Equal(2, RegularExpressions.Regex.Matches(content, "/Parent 2 0 R").Count)
            End Using
        Finally
            If Directory.Exists(dir) Then Directory.Delete(dir, True)
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
