Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI

''' <summary>
''' Sends a report as a PDF attachment by e-mail, for the printer (Email print method) and the
''' preview control's mass mailing. The recipient, subject and body are the report's
''' ExportOptions.Email; the mail account is the company's row of MESSAGING (outgoing server,
''' port, SSL, user and password, sender name and address).
''' </summary>
Public Class Mailer

    ''' <summary>
    ''' Sends the report's document to its e-mail recipient. Returns True when the mail went.
    ''' When the company has no mail account, or sending fails, the user is told, False is
    ''' returned and pCancel is set so that a mass mailing stops. pRecipientCode names the
    ''' recipient in the attachment's file name.
    ''' </summary>
    Public Function SendEmail(ByVal pParent As Form, ByVal pReport As XtraReport, ByVal mySqlConn As MySqlConnection, ByVal pCompanyID As Integer,
                              ByVal pRecipientCode As String, ByRef pCancel As Boolean) As Boolean
        Dim pdf As String = ""
        Try
            Dim acc As New DataTable
            Using da As New MySqlDataAdapter("select * from messaging where coid=@coid limit 1;", mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@coid", pCompanyID)
                da.Fill(acc)
            End Using
            If acc.Rows.Count = 0 Then
                XtraMessageBox.Show("e-mail account setting is empty. Set e-mail account first.", My.Application.Info.Title & " Mailer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                pCancel = True
                Return False
            End If
            Dim r As DataRow = acc.Rows(0)
            Dim em As DevExpress.XtraPrinting.EmailOptions = pReport.ExportOptions.Email
            If em.RecipientAddress Is Nothing OrElse em.RecipientAddress.Trim.Length = 0 Then
                XtraMessageBox.Show("The recipient has no e-mail address.", My.Application.Info.Title & " Mailer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            pdf = Path.Combine(Path.GetTempPath(), "report" & If(pRecipientCode.Trim.Length > 0, "_" & pRecipientCode.Trim, "") & ".pdf")
            pReport.ExportToPdf(pdf)

            Using msg As New MailMessage()
                msg.From = New MailAddress(r("email").ToString, r("yrname").ToString)
                msg.To.Add(New MailAddress(em.RecipientAddressPrefix.Trim & em.RecipientAddress.Trim, em.RecipientName.Trim))
                msg.Subject = em.Subject
                msg.Body = em.Body
                msg.Attachments.Add(New Attachment(pdf))
                Using smtp As New SmtpClient(r("outmailserver").ToString, CInt(Val(r("outmsport").ToString)))
                    smtp.EnableSsl = (r("elssl").ToString = "1")
                    If r("defcredntial").ToString = "1" Then
                        smtp.UseDefaultCredentials = True
                    Else
                        smtp.Credentials = New NetworkCredential(r("username").ToString, r("passw").ToString)
                    End If
                    smtp.Send(msg)
                End Using
            End Using
            Return True
        Catch ex As Exception
            pCancel = True
            XtraMessageBox.Show("[SendEmail]" & vbNewLine & ex.Message, My.Application.Info.Title & " Mailer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If pdf.Length > 0 AndAlso File.Exists(pdf) Then
                Try
                    File.Delete(pdf)
                Catch
                End Try
            End If
        End Try
        Return False
    End Function
End Class
