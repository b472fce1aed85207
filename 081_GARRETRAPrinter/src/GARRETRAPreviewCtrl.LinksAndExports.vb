' Drives the preview control's action links: changing layout, e-mailing, sending the report over
' WhatsApp and exporting it to PDF. Two combo boxes steer every action: CMB_REPRTOF picks whose
' report is produced (index 0 turns all output off, index 3 is the single Branch report), and
' CMB_SENDTO picks registered or alternative recipients. For the per-recipient modes,
' GetUniqueData supplies one row per recipient; each id filters _XtraReport, the document is
' regenerated, then exported or sent. The report's starting filter is saved first and restored in
' Finally, so the preview ends showing what it showed before.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations

Partial Public Class GARRETRAPreviewCtrl
    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Any error is shown in a message box and the empty table is returned instead of an exception,
    ''' so callers can't tell a failed query from one with no rows.
    ''' </summary>
    Private Function ExecuteQuery(ByVal sQry As String) As DataTable
        Dim dt As DataTable = New DataTable

        Try

            Using da As MySqlDataAdapter = New MySqlDataAdapter(sQry, _mysqlconn)
                ' The command reuses the connection's own timeout value instead of the default
                ' command timeout.
                da.SelectCommand.CommandTimeout = _mysqlconn.ConnectionTimeout
                da.Fill(dt)
            End Using

        Catch ex As Exception
            XtraMessageBox.Show("[ExecuteQuery]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return dt
    End Function

    Private Sub HLNL_CHGLAYOT_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HLNL_CHGLAYOT.OpenLink
        ChangeLayout()
    End Sub

    Private Sub HLNL_SNDMAIL_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HLNL_SNDMAIL.OpenLink
        ' Mail is only attempted when there is at least one recipient row to send to.
        If CheckParantDataColumn() = True Then
            SendEMail()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when GetUniqueData yields one or more rows; an error is shown and gives
    ''' False, so the caller skips sending.
    ''' </summary>
    Private Function CheckParantDataColumn() As Boolean
        Dim isNeedToSend As Boolean = False

        Try
            Dim dtcpc As DataTable = GetUniqueData()
            isNeedToSend = dtcpc.Rows.Count > 0
        Catch ex As Exception
            XtraMessageBox.Show("[CheckParantDataColumn]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return isNeedToSend
    End Function

    ''' <summary>
    ''' Reads the "wapp" column of the first settings row, and any value above zero means enabled.
    ''' An empty table throws at Rows(0), which is caught, shown and returns False.
    ''' </summary>
    Private Function IsWhatsAppEnabled() As Boolean
        Dim isEnabled As Boolean = False
        Dim dtWappSetting As DataTable = New DataTable

        Try

            dtWappSetting = comonfunc.GetWhatAppSettings(_mysqlconn)

            If IsNothing(dtWappSetting) = False Then
                isEnabled = dtWappSetting.Rows(0).Item("wapp") > 0
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SetWhatsAppSetting]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The settings table is disposed whether or not reading it succeeded.
            If IsNothing(dtWappSetting) = False Then
                dtWappSetting.Dispose()
            End If
        End Try

        Return isEnabled
    End Function


    Private Sub HLNL_WAPP_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HLNL_WAPP.OpenLink
        ' A Branch report with registered recipients is refused, and focus moves to the send-to
        ' box. With send-to index 1 it goes straight to sending without checking recipient rows.
        ' Every other report type first needs at least one recipient row.
        If CMB_REPRTOF.SelectedIndex = 3 And CMB_SENDTO.SelectedIndex = 0 Then
            XtraMessageBox.Show("This report can't send. Change send to mode.", My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CMB_SENDTO.Select()
        ElseIf CMB_REPRTOF.SelectedIndex = 3 And CMB_SENDTO.SelectedIndex = 1 Then
            If SendWhatsApp() = True Then
            End If
        Else
            If CheckParantDataColumn() = True Then
                If SendWhatsApp() = True Then
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' isDone turns True after the first send that isn't cancelled and is never reset. A cancel
    ''' ends the run early but still returns True if an earlier recipient was sent.
    ''' </summary>
    Private Function SendWhatsApp() As Boolean
        Dim isDone As Boolean = False
        Dim rop As Integer = 0
        Dim msgApi As String = ""
        Dim msgTag As String = ""
        Dim link As String = ""
        Dim response As String = ""
        Dim recipCode As Integer = 0
        Dim repOf As MessageReportOf
        Dim sendTo As MessageReportSendTo
        Dim dtuniq As DataTable = New DataTable
        Dim agentcode As Integer = 0
        Dim filename As String = ""
        Dim isCancelled As Boolean = False
        Dim colnm As String = ""
        Dim phone As String = ""
        Dim pnm As String = ""
        ' Saved so Finally can put the preview back to its starting filter after per-recipient
        ' filtering.
        Dim origFilter As String = _XtraReport.FilterString

        ' The default button is No, so pressing Enter does not start a bulk send.
        If XtraMessageBox.Show("Are you sure you want to start sending WhatsApp?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Try
                ' The controls are disabled because the DoEvents calls below let UI events run
                ' mid-send; otherwise the user could start another send or change the mode while
                ' the loop runs.
                CMB_REPRTOF.Enabled = False
                HLNL_CHGLAYOT.Enabled = False
                HLNL_SNDMAIL.Enabled = False
                HLNL_WAPP.Enabled = False
                CMB_SENDTO.Enabled = False
                PBAR_PROCESS.EditValue = 0
                Application.DoEvents()

                ' Maps the report-of index to the message type and to the column each unique row's
                ' recipient id is read from. The Branch report sends one document, so it needs no
                ' column.
                Select Case CMB_REPRTOF.SelectedIndex
                    Case 1
                        repOf = MessageReportOf.Member
                        colnm = "MSG_PARTY_ID"
                    Case 2
                        repOf = MessageReportOf.Agent
                        colnm = "MSG_AGENT_ID"
                    Case 3
                        repOf = MessageReportOf.Branch
                        colnm = ""
                End Select
                Select Case CMB_SENDTO.SelectedIndex
                    Case 0
                        sendTo = MessageReportSendTo.Registered
                    Case 1 'alternative 1
                        sendTo = MessageReportSendTo.Alternative1
                        ' The alternative recipient's name and mobile come from a dialog. Nothing
                        ' means the user backed out: Exit Try skips sending while Finally still
                        ' restores the controls.
                        Dim xsetNo As XtraSpecifyWappNo = New XtraSpecifyWappNo()
                        Dim xrcpt As DataTable = xsetNo.XShow(_Parent)
                        If IsNothing(xrcpt) = False Then
                            pnm = xrcpt.Rows(0).Item("recipientname")
                            phone = xrcpt.Rows(0).Item("recipientmobile")
                        Else
                            Exit Try
                        End If
                End Select


                ' Branch path: the report is exported as it stands, without refiltering, under a
                ' unique-ID file name and sent once with recipient code 0.
                If repOf = MessageReportOf.Branch Then 'report of AllMembers
                    PBAR_PROCESS.Properties.Maximum = 1

                    filename = comonfunc.GenerateUniqID("") & ".pdf"
                    ' The name returned by ExportDocument replaces the generated one and is what
                    ' is handed to the sender.
                    filename = comonfunc.ExportDocument(_XtraReport, ExportDocTo.Local, filename, "")

                    ' isCancelled is checked right after this call to decide whether to stop.
                    comonfunc.SendWhatsApp(_Parent, sendTo, 0, agentcode, "", filename, _mysqlconn, rop, msgApi, msgTag, link, response, recipCode, isCancelled, phone, pnm, MessageOption.None)

                    PBAR_PROCESS.PerformStep()
                    Application.DoEvents()
                    If isCancelled = True Then
                        Exit Try
                    Else
                        isDone = True
                    End If
                Else
                    ' Recipient path: one row per recipient, and the progress bar maximum equals
                    ' the row count, so each PerformStep advances one recipient.
                    dtuniq = GetUniqueData()

                    If dtuniq.Rows.Count > 0 Then
                        PBAR_PROCESS.Properties.Maximum = dtuniq.Rows.Count

                        For Each dtr As DataRow In dtuniq.Rows
                            ' The id is read from the report-of column, but the filter is built on
                            ' GetSendToColumn. For example, id 42 gives "[column]=42";
                            ' CreateDocument(True) then rebuilds the report so the exported PDF
                            ' holds only that recipient's rows.
                            agentcode = dtr(colnm)
                            ' Ids of zero or less are skipped with a notice, but the progress bar
                            ' still steps for them.
                            If agentcode > 0 Then
                                _XtraReport.FilterString = "[" & GetSendToColumn() & "]=" & agentcode.ToString
                                _XtraReport.CreateDocument(True)

                                filename = comonfunc.GenerateFileNameWithPartyName(agentcode, _mysqlconn) + ".pdf"
                                filename = comonfunc.ExportDocument(_XtraReport, ExportDocTo.Local, filename, "")

                                comonfunc.SendWhatsApp(_Parent, sendTo, 0, agentcode, "", filename, _mysqlconn, rop, msgApi, msgTag, link, response, recipCode, isCancelled, phone, pnm, MessageOption.None)

                                ' A cancel on any recipient stops the whole loop, not just that
                                ' recipient.
                                If isCancelled = True Then
                                    Exit Try
                                Else
                                    isDone = True
                                End If
                            Else
                                XtraMessageBox.Show("This option is temporarily unavailable", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If

                            PBAR_PROCESS.PerformStep()
                            Application.DoEvents()
                        Next
                    Else
                        ' isDone stays False here, so the caller sees nothing was sent.
                        XtraMessageBox.Show("Recipient code missing or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        isDone = False
                    End If
                End If
            Finally
                ' Runs even after Exit Try. Setting send-to back to index 0 also fires its change
                ' handler, which re-enables the mail link. The WhatsApp link is re-enabled here
                ' without re-reading the setting.
                CMB_SENDTO.SelectedIndex = 0
                CMB_REPRTOF.Enabled = True
                HLNL_CHGLAYOT.Enabled = True
                HLNL_SNDMAIL.Enabled = True
                HLNL_WAPP.Enabled = True
                CMB_SENDTO.Enabled = True

                If IsNothing(dtuniq) = False Then
                    dtuniq.Dispose()
                End If

                ' The report is regenerated only when its filter was changed, so the Branch path
                ' avoids an extra rebuild.
                If _XtraReport.FilterString <> origFilter Then
                    _XtraReport.FilterString = origFilter
                    _XtraReport.CreateDocument(True)
                End If

                repOf = MessageReportOf.Member
                sendTo = MessageReportSendTo.Registered

                Application.DoEvents()
                Me.Cursor = Cursors.Default
            End Try
        End If

        Return isDone
    End Function

    ''' <summary>
    ''' Index 0 forces registered recipients and turns off mail, WhatsApp, PDF and the send-to
    ''' choice. Any other index turns them on, with WhatsApp gated by the stored setting, whose
    ''' result is also kept in the link's Tag.
    ''' </summary>
    Private Sub CMB_REPRTOF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_REPRTOF.SelectedIndexChanged
        Select Case CMB_REPRTOF.SelectedIndex
            Case 0
                CMB_SENDTO.SelectedIndex = 0
                HLNL_SNDMAIL.Enabled = False
                HLNL_WAPP.Enabled = False
                HLNL_PDF.Enabled = False
                HLNL_WAPP.Tag = False
                CMB_SENDTO.Enabled = False
            Case Else
                HLNL_SNDMAIL.Enabled = True
                HLNL_WAPP.Enabled = IsWhatsAppEnabled()
                HLNL_WAPP.Tag = HLNL_WAPP.Enabled
                CMB_SENDTO.Enabled = True
                HLNL_PDF.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' E-mail is offered only for registered recipients; the alternative mode leaves only WhatsApp.
    ''' </summary>
    Private Sub CMB_SENDTO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SENDTO.SelectedIndexChanged
        Select Case CMB_SENDTO.SelectedIndex
            Case 0
                HLNL_SNDMAIL.Enabled = True
            Case Else
                HLNL_SNDMAIL.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' The Branch report needs no recipient rows; every other mode needs at least one before
    ''' exporting.
    ''' </summary>
    Private Sub HLNL_PDF_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HLNL_PDF.OpenLink
        Dim _efetch As Boolean = False
        If CMB_REPRTOF.SelectedIndex = 3 Then
            _efetch = True
        Else
            _efetch = CheckParantDataColumn()
        End If
        If _efetch Then
            If ExportToPDF() = True Then
                XtraMessageBox.Show("PDF file exported successfully.", My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the folder dialog is cancelled or the chosen folder doesn't exist, so no
    ''' success message is shown. In per-recipient mode the result is that of the last export tried.
    ''' </summary>
    Private Function ExportToPDF() As Boolean
        Dim success As Boolean = False
        Dim exportPath As String = ""
        Dim flename As String = ""
        Dim dt As DataTable = New DataTable
        Dim colnm As String = ""
        Dim rcp As Integer = 0
        Dim flenm As String = ""
        Dim origFilter As String = _XtraReport.FilterString

        Try

            PBAR_PROCESS.EditValue = 0

            Using fb As XtraFolderBrowserDialog = New XtraFolderBrowserDialog()
                fb.Description = "Select folder to export PDF file"
                fb.DialogStyle = DevExpress.Utils.CommonDialogs.FolderBrowserDialogStyle.Default
                fb.RootFolder = Environment.SpecialFolder.Desktop
                fb.ShowNewFolderButton = True
                fb.UseParentFormIcon = True
                If fb.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    exportPath = fb.SelectedPath
                    If IO.Directory.Exists(exportPath) = True Then
                        If CMB_REPRTOF.SelectedIndex = 3 Then 'AllMembers
                            flename = comonfunc.GenerateUniqID("") & ".pdf"

                            ' Success means ExportDocument returned a name that isn't blank.
                            success = comonfunc.ExportDocument(_XtraReport, ExportDocTo.Local, flename, exportPath).Trim.Length > 0
                        Else
                            dt = GetUniqueData()
                            If IsNothing(dt) = False Then
                                If dt.Rows.Count > 0 Then
                                    PBAR_PROCESS.Properties.Maximum = dt.Rows.Count

                                    For Each dtr As DataRow In dt.Rows
                                        colnm = GetSendToColumn()
                                        ' Here the same GetSendToColumn name is used both to read
                                        ' the id and to build the filter.
                                        rcp = dtr(colnm)
                                        If rcp > 0 Then
                                            _XtraReport.FilterString = "[" & colnm & "]=" & rcp.ToString
                                            _XtraReport.CreateDocument(True)
                                            'filename assign
                                            flename = comonfunc.GetAccountNameWithCode(rcp, _mysqlconn) + ".pdf"
                                            ' Square brackets are stripped from the account-based
                                            ' name, so a name containing "[A]" is written with
                                            ' "A".
                                            flename = flename.Replace("[", "").Replace("]", "")

                                            success = comonfunc.ExportDocument(_XtraReport, ExportDocTo.Local, flename, exportPath).Trim.Length > 0
                                            ' The first failed export stops the loop; files
                                            ' already written stay in the folder.
                                            If success = False Then
                                                Exit For
                                            End If
                                        End If

                                        ' Rows with ids of zero or less still step the bar, so it
                                        ' always reaches its maximum.
                                        PBAR_PROCESS.PerformStep()
                                        Application.DoEvents()
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[ExportToPDF]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' dt is disposed even when an export throws.
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If

            ' Restores the starting filter and rebuilds the preview only when a per-recipient
            ' export changed it.
            If _XtraReport.FilterString <> origFilter Then
                _XtraReport.FilterString = origFilter
                _XtraReport.CreateDocument(True)
            End If
        End Try

        Return success
    End Function


End Class
