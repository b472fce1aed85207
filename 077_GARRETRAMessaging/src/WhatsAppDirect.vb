' Renders a bill's document to a PDF and sends it over WhatsApp to the party, and optionally a
' second time to the bill's broker, then tells the user whether it worked. Send drives each pass:
' it loads a layout into a throwaway combo box, has frmPreview build the report, exports it, and
' hands the file to SendWhatsApp. Every successful pass marks the bill through
' UpdateLRMessageFlag. Errors are shown in message boxes instead of being thrown to the caller.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Printing
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors

Public Class WhatsAppDirect
    Dim garretraCommon As New comfunc
    ''' <summary>
    ''' Its DB prefix is passed to each frmPreview that Send creates.
    ''' </summary>
    Dim garretraService As New RaldaDor.Services.Fetch("defaultsas")
    ''' <summary>
    ''' A billid of zero or less does nothing and returns False. Otherwise the result is the isSent
    ''' value from the last completed pass, so when there is a broker pass it reflects the broker
    ''' send, not the party's.
    ''' </summary>
    Public Function Send(ByVal parentform As Windows.Forms.Form, ByVal billid As Integer, ByVal amount As Double, ByVal docnumber As String,
                         ByVal menutype As Integer, ByVal partyname As String, ByVal partyid As Integer, ByVal companyid As Integer,
                         ByVal prntmodel As Enumerations.PRINTMODEL, ByVal mysqlconn As MySqlConnection,
                         Optional ByVal sendmsgtobroker As Boolean = False, Optional ByVal messageOptions As Enumerations.MessageOption = Nothing, Optional ByVal fixedonly As Boolean = False) As Boolean
        If billid <= 0 Then
        Else
            Dim pdffilename As String
            Dim reportdocument As XtraReport = Nothing
            Dim sent As String = ""
            Dim statuscode As String = ""
            Dim msgStatus As Integer = 0
            Dim msgId As String = ""
            Dim partyno As String = ""
            Dim broadCastName As String = ""
            Dim filename1 As String = ""
            Dim lrCount As Integer = 0
            Dim reportType As Enumerations.ExportDocTo
            Dim cmb As ComboBoxEdit
            Dim brokerCode As Object = Nothing
            Dim loopCount As Integer = 1
            Dim isSent As Boolean = False
            Try
                partyname = partyname.Trim.ToUpper
                If sendmsgtobroker Then
                    ' brokercode is read from billmaster for this bill. Only a non-null value
                    ' above zero adds the second pass, which sends to the broker.
                    brokerCode = garretraCommon.IsEntryExist("billmaster", "brokercode", "trnasid=" & billid, mysqlconn)
                    If Not IsNothing(brokerCode) Then _
                        If brokerCode > 0 Then _
                            loopCount = 2
                End If

                For i = 1 To loopCount
                    lrCount += 1
                    ' The second pass swaps partyid for the broker code but keeps partyname, so
                    ' its file name carries the party's name with the broker's id.
                    If i = 2 Then partyid = brokerCode
                    pdffilename = partyname & "_" & "DOCNO-" & docnumber & "_" & partyid.ToString & ".pdf"

                    ' Slashes and quotes are removed or replaced and spaces become underscores.
                    ' For example, "ACME CO" with docnumber "12/A" and id 5 gives
                    ' "ACME_CO_DOCNO-12-A_5.pdf".
                    pdffilename = pdffilename.Replace("\", "-").Replace("/", "-").Replace("'", "").Replace("`", "").Replace(" ", "_")
                    cmb = New ComboBoxEdit
                    Dim frmPrinter As New frmPreview(garretraService.GetDBPrefix)
                    ' The combo is used only for its Text after loading, which becomes
                    ' frmPrinter.ReportLayout below.
                    Call garretraCommon.LoadRepxLayouts(cmb, Nothing, prntmodel, menutype, companyid, mysqlconn, -1, "", True, fixedonly)

                    frmPrinter.CompanyID = companyid
                    frmPrinter.PrintPreview = False
                    frmPrinter.TransactionID = billid
                    frmPrinter.NetAmount = amount
                    frmPrinter.ReportLayout = cmb.Text
                    frmPrinter.Copies = 0
                    frmPrinter.PrinterName = ""
                    frmPrinter.ChallanNumbers = " "

                    ' TEXT_ONLY skips building and exporting the report, so the bare file name is
                    ' passed on.
                    If Not (messageOptions = Enumerations.MessageOption.TEXT_ONLY) Then
                        reportdocument = frmPrinter.GenerateExportableReportDocument(prntmodel, mysqlconn)
                        ' ExportDocument's return value replaces pdffilename, so SendWhatsApp gets
                        ' the exported file's name instead of the one built above.
                        pdffilename = garretraCommon.ExportDocument(reportdocument, reportType, pdffilename, "") ' export to pdf
                    End If

                    ' lrCount counts the passes, 1 then 2, and is handed to SendWhatsApp along
                    ' with the file name.
                    sent = garretraCommon.SendWhatsApp(parentform, Enumerations.MessageReportSendTo.NORMAL, billid, partyid, "", pdffilename, mysqlconn, msgStatus, msgId, partyno, broadCastName, filename1, lrCount, False, "", "", messageOptions)

                    ' An empty result counts as failed and "Skipped" as not sent. Any other text
                    ' marks success and flags the bill, so two successful passes write the flag
                    ' twice.
                    If sent <> "" Then
                        If sent <> "Skipped" Then
                            isSent = True
                            statuscode = "OK"
                            Call UpdateLRMessageFlag(billid, mysqlconn)
                        Else
                            isSent = False
                            statuscode = "Skipped"
                        End If
                    Else
                        isSent = False
                        statuscode = "Failed"
                    End If
                Next
                ' One message box covers all passes, and it reflects isSent from the last pass
                ' only.
                If isSent Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("WhatsApp message generated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("WhatsApp message failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                ' The exception is swallowed after the box is shown, so Send still returns
                ' whatever isSent held when the exception was thrown.
                DevExpress.XtraEditors.XtraMessageBox.Show("[Messaging:SendWhatsAppDirect]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                cmb = Nothing
                reportdocument = Nothing
                reportType = Nothing
            End Try
            Return isSent
        End If
    End Function

    ''' <summary>
    ''' Sets sms to '1' on the bill's billmaster row, with a commit in the same batch. A failure
    ''' only shows a message box, so Send carries on and still reports the send as successful.
    ''' </summary>
    Private Sub UpdateLRMessageFlag(ByVal billid As Integer, ByVal mysqlconn As MySqlConnection)
        Dim sqlQuery As String = ""
        Try
            sqlQuery = "update billmaster set sms='1' where (trnasid=" & billid & "); commit;"
            garretraCommon.ExecuteQry(sqlQuery, mysqlconn)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateLRMessageFlag]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
