' Sends e-mail through SMTP, either with account settings stored per company in the MESSAGING
' table or with settings passed in by the caller. NewEmail and the first Send overload call
' SetValues first, which reloads the settings into private fields that the rest of the class
' reads. The first Send builds the message with GetFrom and GetTo, appends a footer naming the
' company, and copies in CC, BCC and attachments before sending. The second Send uses only its
' arguments. Both overloads return False instead of throwing when Annals reports no internet
' connection or sending fails.
Option Explicit On
Option Infer Off

Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.Net.Mime

''' <summary>
''' Only the IDisposable pattern comes from MailerDispose; the MySQL connection is passed in and is
''' never closed or disposed here.
''' </summary>
Public Class Mailer
    Inherits MailerDispose
    Private CONN As MySqlConnection
    ''' <summary>
    ''' Footer text built by SetValues from the company name and phone; the first Send appends it to
    ''' every body.
    ''' </summary>
    Private GARRETRA_MSG_STRING As String
    ''' <summary>
    ''' CO_ID filters the settings query; CO_NAME and CO_PHONE come from the settings row and are
    ''' used only in the footer.
    ''' </summary>
    Private CO_ID As Integer, CO_NAME As String, CO_PHONE As String
    Private DATABASE As String
    ''' <summary>
    ''' SMTP settings stay blank or zero until SetValues succeeds, so no send uses them before that.
    ''' </summary>
    Private SMTP_HOST As String, YOUR_NAME As String, YOUR_EMAIL As String, YOUR_USER_NAME As String, YOUR_USER_PASSWORD As String
    Private INCOMING_PORT As Integer, OUTGOING_PORT As Integer, SSL_REQUIRED As Boolean, USE_DEFAULT_CREDENTIALS As Boolean

    ''' <summary>
    ''' Only stores the inputs and blanks every setting; nothing is read from the database until
    ''' SetValues runs.
    ''' </summary>
    Public Sub New(ByVal databasename As String, ByVal coid As Integer, ByVal mysqlconn As MySqlConnection)
        CO_ID = coid
        DATABASE = databasename
        CONN = mysqlconn
        CO_PHONE = ""
        CO_NAME = ""

        SMTP_HOST = ""
        YOUR_NAME = ""
        YOUR_EMAIL = ""
        YOUR_USER_NAME = ""
        YOUR_USER_PASSWORD = ""
        INCOMING_PORT = 0
        OUTGOING_PORT = 0
        SSL_REQUIRED = False
        USE_DEFAULT_CREDENTIALS = False
    End Sub

    ''' <summary>
    ''' Rereads the settings on every call and returns True only when at least one row was found and
    ''' nothing threw. If a company has several rows, each pass of the loop overwrites the fields,
    ''' so the last row returned wins.
    ''' </summary>
    Private Function SetValues() As Boolean
        Dim m_IsDone As Boolean = False
        Dim SqlQuery As String = "SELECT * FROM MESSAGING WHERE COID=" & CO_ID & ";"
        Dim DT As New DataTable
        Try
            Using SDA As New MySqlDataAdapter(SqlQuery, CONN)
                SDA.Fill(DT)
            End Using

            ' An empty result shows a notice and returns False, which stops both NewEmail and the
            ' first Send.
            If DT.Rows.Count <= 0 Then
                MessageBox.Show("e-mail account setting is empty. Set e-mail account first.", My.Application.Info.Title & " Mailer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                m_IsDone = False
            Else
                For Each r As DataRow In DT.Rows()
                    SMTP_HOST = CStr(r!outmailserver)
                    YOUR_NAME = CStr(r!yrname)
                    YOUR_EMAIL = CStr(r!email)
                    YOUR_USER_NAME = CStr(r!username)
                    YOUR_USER_PASSWORD = CStr(r!passw)
                    ' Val reads leading digits only, so "587x" gives 587 and non-numeric text
                    ' gives 0.
                    INCOMING_PORT = CInt(Val(r!inmsport))
                    OUTGOING_PORT = CInt(Val(r!outmsport))
                    ' Only the exact text "1" turns the option on; any other stored value, such as
                    ' "True", leaves it off.
                    SSL_REQUIRED = CBool(IIf(r!elssl.ToString = "1", True, False)) 'Enable SSL
                    USE_DEFAULT_CREDENTIALS = CBool(IIf(r!defcredntial.ToString = "1", True, False)) 'USE DEFAULT CREDENTIALS
                    CO_PHONE = CStr(r!cophone)
                    CO_NAME = CStr(r!coname)
                Next
                m_IsDone = True
            End If
            ' The footer is built even when no row was found, but the False result keeps it from
            ' being used.
            GARRETRA_MSG_STRING = "This is a software [" & My.Application.Info.Title & " | Phone +91 000 0000000] generated mail message." & vbCrLf &
                            "For any clarification about this mail, contact the person who managing the company/firm named, " &
                            CO_NAME & " Ph: " & CO_PHONE & "."
        Catch ex As Exception
            m_IsDone = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Mailer - SetValues]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DT.Dispose()
        End Try

        Return m_IsDone
    End Function

    ''' <summary>
    ''' Opens the SendEmail form only when the settings load and a connection is reported; otherwise
    ''' it returns without showing a form.
    ''' </summary>
    Public Sub NewEmail(Optional ByVal parent As Form = Nothing)
        If Not SetValues() Then Return
        Dim m_internet As Boolean = Annals.IsInternetConnAvailable()
        If m_internet Then
            Dim fms As New SendEmail(DATABASE, CO_ID)
            fms.ShowMeNow(YOUR_NAME, YOUR_EMAIL.ToLower, parent)
        End If
    End Sub

    ''' <summary>
    ''' Each read of this parameterised property sends one message and returns True only when the
    ''' SMTP send completes.
    ''' </summary>
    Public ReadOnly Property Send(ByVal mailfrom As String, ByVal mailto As String, ByVal mailsub As String, _
                        ByVal mailmsg As String, _
                        Optional ByVal mailCC As System.Net.Mail.MailAddressCollection = Nothing, _
                        Optional ByVal mailBCC As System.Net.Mail.MailAddressCollection = Nothing, _
                        Optional ByVal mailattaches As System.Collections.ArrayList = Nothing) As Boolean
        Get
            If Not SetValues() Then Return False
            Dim mailmessage As MailMessage = Nothing
            Dim internet_connection As Boolean = Annals.IsInternetConnAvailable()
            If internet_connection = True Then
                Dim issent As Boolean = False
                Try
                    Using smtp As New SmtpClient()
                    With smtp
                        ' UseDefaultCredentials is set only when enabled; otherwise an explicit
                        ' credential with the lowercased user name and the stored password is
                        ' used.
                        If USE_DEFAULT_CREDENTIALS Then .UseDefaultCredentials = USE_DEFAULT_CREDENTIALS
                        .Host = SMTP_HOST.ToLower
                        .Port = OUTGOING_PORT
                        If Not USE_DEFAULT_CREDENTIALS Then .Credentials = New System.Net.NetworkCredential(YOUR_USER_NAME.ToLower, YOUR_USER_PASSWORD)
                        .EnableSsl = SSL_REQUIRED
                    End With

                    'START MESSAGE PORTION

                    mailmessage = New MailMessage(GetFrom(mailfrom), GetTo(mailto))
                    ' GetFrom and GetTo return Nothing after showing a message when they fail, so
                    ' the MailMessage constructor above throws and the Catch returns False.
                    mailmessage.Subject = mailsub
                    ' Only the local copy of the body changes; the footer follows two blank lines
                    ' and a row of asterisks.
                    mailmsg += vbCrLf & vbCrLf & "*****************" & vbCrLf & GARRETRA_MSG_STRING
                    mailmessage.Body = mailmsg

                    ' The CC, BCC and attachment helpers catch their own errors, so the mail can
                    ' still go out with only part of them added.
                    If Not IsNothing(mailCC) Then
                        AddCC(mailCC, mailmessage)
                    End If

                    If Not IsNothing(mailBCC) Then
                        AddBCC(mailBCC, mailmessage)
                    End If

                    If Not IsNothing(mailattaches) Then
                        Attach(mailattaches, mailmessage)
                    End If

                    smtp.Send(mailmessage)
                    End Using

                    ' Returning inside the Try still runs Finally, which disposes the message
                    ' along with its attachments.
                    Return True
                Catch ex As Exception
                    ' Unlike the helpers, a send failure shows no message; the caller only gets
                    ' False.
                    Return False
                Finally
                    If Not IsNothing(mailmessage) Then mailmessage.Dispose()
                End Try
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each item is turned into a string and used as a file path; the first path that fails stops
    ''' the loop, and earlier files stay attached.
    ''' </summary>
    Private Sub Attach(ByVal attaches As System.Collections.ArrayList, ByVal mailmessage As MailMessage)
        Try
            For i As Integer = 0 To attaches.Count - 1
                mailmessage.Attachments.Add(New Attachment(CStr(attaches(i))))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Mailer - Attach]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Copies each address into CC; an exception stops the copy at that address and keeps the ones
    ''' already added.
    ''' </summary>
    Private Sub AddCC(ByVal maList As MailAddressCollection, ByVal mailmessage As MailMessage)
        Try
            For Each ma As MailAddress In maList
                mailmessage.CC.Add(ma)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Mailer - AddCC]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub AddBCC(ByVal maList As MailAddressCollection, ByVal mailmessage As MailMessage)
        Try
            For Each ma As MailAddress In maList
                mailmessage.Bcc.Add(ma)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Mailer - AddBCC]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Accepts "Name [mailbox]" or a plain address. With input "Sales [mailbox]", splitting on "["
    ''' gives "Sales " and "mailbox]", and splitting the second part on "]" gives the address
    ''' "mailbox" with the display name "SALES". If no "]" is present, the whole remainder after "["
    ''' is used as the address.
    ''' </summary>
    Private Function GetFrom(ByVal mailfrom As String) As MailAddress
        Dim m_Form As MailAddress = Nothing
        Dim aString() As String = Nothing
        Dim s_Array() As String = Nothing
        Try
            If mailfrom.Contains("[") Then
                aString = mailfrom.Split("[")
                If aString(1).Contains("]") Then
                    s_Array = aString(1).Split("]")
                    m_Form = New MailAddress(s_Array(0), aString(0).Trim.ToUpper)
                Else
                    m_Form = New MailAddress(aString(1), aString(0).Trim.ToUpper)
                End If
            Else
                m_Form = New MailAddress(mailfrom)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Mailer - GetFrom]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            aString = Nothing
            s_Array = Nothing
        End Try
        Return m_Form
    End Function
    ''' <summary>
    ''' Parses the text as a single MailAddress; invalid text shows a message and returns Nothing.
    ''' </summary>
    Private Function GetTo(ByVal mailTo As String) As MailAddress
        Dim m_To As MailAddress = Nothing
        Try
            m_To = New MailAddress(mailTo)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Mailer - GetTo]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try

        Return m_To
    End Function

    ''' <summary>
    ''' Skips SetValues and the MESSAGING row, so no footer is added, and explicit credentials are
    ''' always used; the port defaults to 25 with SSL enabled.
    ''' </summary>
    Public ReadOnly Property Send(ByVal username As String, ByVal password As String, ByVal mailfrom As String, ByVal mailto As String, _
                        ByVal mailsub As String, _
                        ByVal mailmsg As String, ByVal SMTPServer As String, Optional ByVal SMPTPort As Integer = 25, _
                        Optional ByVal EnableSSL As Boolean = True) As Boolean
        Get
            Dim mailmessage As MailMessage = Nothing
            Dim internet_connection As Boolean = Annals.IsInternetConnAvailable()
            If internet_connection = True Then
                Dim m_success As Boolean = False
                Try
                    Using smtp As New SmtpClient()
                    With smtp
                        .Host = SMTPServer.ToLower
                        .Port = SMPTPort
                        .Credentials = New System.Net.NetworkCredential(username.ToLower, password)
                        .EnableSsl = EnableSSL
                    End With
                    mailmessage = New MailMessage(GetFrom(mailfrom), GetTo(mailto))
                    mailmessage.Subject = mailsub
                    mailmessage.Body = mailmsg
                    smtp.Send(mailmessage)
                    End Using
                    Return True
                Catch ex As Exception
                    Return False
                Finally
                    If Not IsNothing(mailmessage) Then mailmessage.Dispose()
                End Try
            Else
                Return False
            End If
        End Get
    End Property
End Class
