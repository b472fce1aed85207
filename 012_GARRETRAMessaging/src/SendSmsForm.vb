''' <summary>
''' Lists queued SMS messages from the smssend table whose status is 'US' in a checkbox grid, lets
''' the user edit numbers and message text, and sends the ticked rows one by one. The constructor
''' opens one MySQL connection that every query, update and SMS send reuses until CloseMe closes it.
''' ShowMeNow must be called next: it lays out the grid columns, loads the queue, and then either
''' shows the form or closes it when nothing is waiting. Sending and rejecting both mark rows 'SD'
''' through ChangeStatus, which is why a later reload drops them. Grid column positions live in
''' grdcol, which InitializeGrd sets once, and the other methods index the grid through it.
''' </summary>
Public Class SendSmsForm
    ''' <summary>
    ''' Database helper created in the constructor with the database name. It supplies the
    ''' connection string, the table prefix and ExecuteQuery, and CloseMe disposes it.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and used by every read, update and SMS send on this form;
    ''' CloseMe closes it unless it is already closed.
    ''' </summary>
    Dim CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Set from ShowMeNow's argument; zero until then.
    ''' </summary>
    Dim COMPANY_ID As Integer = 0
    ''' <summary>
    ''' Disposed in CloseMe along with the other resources.
    ''' </summary>
    Dim DTBLE_SENDER As New DataTable
    ''' <summary>
    ''' Column positions for ItemGrid. Every field is zero until InitializeGrd assigns them.
    ''' </summary>
    Dim grdcol As grdcols
    ''' <summary>
    ''' Holds one column index per grid column so the rest of the form reads ItemGrid by name. The
    ''' display order comes from the values InitializeGrd assigns, not from the order of these
    ''' fields.
    ''' </summary>
    Private Structure grdcols
        Dim SerialNo As Integer
        Dim [Select] As Integer
        Dim party As Integer
        Dim mobile As Integer
        Dim trid As Integer
        Dim status As Integer
        Dim acid As Integer
        Dim reject As Integer
        Dim msg As Integer
        Dim coid As Integer
    End Structure
    ''' <summary>
    ''' The connection is opened here, before ShowMeNow, so a bad connection string or an
    ''' unreachable server throws from the constructor and the form is never shown.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' Must follow the constructor, and grid layout must come before loading because GetUnsentItems
    ''' writes through the grdcol indices. btn_upd starts disabled; txt_msg_TextChanged turns it
    ''' back on once a non-blank first message is loaded.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal pCompanyID As Integer)
        Me.Text = "SMS Data"
        Me.MdiParent = parent
        Me.COMPANY_ID = pCompanyID
        Call InitializeGrd()
        Me.lbl_pro_text.Text = "Progress"
        btn_upd.Enabled = False
        ' True only when at least one queued row loaded; on False the form is disposed without
        ' ever being shown.
        If GetUnsentItems() Then
            Me.Show()
        Else
            MessageBox.Show("There is no unsend SMS.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Call CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Tears down the form's resources; it is called both when there is nothing to send and from
    ''' FormClosing. Errors from disposing are swallowed so the outer Finally still gets to close
    ''' the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Try
                DTBLE_SENDER.Dispose()
                Services.Dispose()
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            Catch ex As Exception
            End Try
        Finally
            ' Runs even when a Dispose call above throws, so the connection opened in the
            ' constructor does not stay open.
            If CONN.State <> ConnectionState.Closed Then
                Me.CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Every way of closing the form ends here, including btn_close, the F9 shortcut and
    ''' StartSending's close on an empty queue.
    ''' </summary>
    Private Sub sndbillform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
    ''' <summary>
    ''' Fixes the column layout: 0 serial, 1 send tick, 2 reject tick, 3 party, 4 message, 5 mobile,
    ''' 6 hidden transaction id, 7 status, 8 hidden account id, 9 hidden coid. Row 0 is the only
    ''' fixed header row, so data rows start at 1 everywhere else in the form.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            With grdcol
                .SerialNo = 0
                .[Select] = 1
                .reject = 2
                .party = 3
                .msg = 4
                .mobile = 5
                .trid = 6
                .status = 7
                .acid = 8
                .coid = 9
            End With
            With Me.ItemGrid
                .AllowEditing = True
                ' Leaves only the header row; GetUnsentItems grows the row count to fit the query
                ' result.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 10
                .Cols.Fixed = 1
                .Cols(grdcol.SerialNo).Caption = "SrNo"
                .Cols(grdcol.[Select]).Caption = "Send"
                .Cols(grdcol.party).Caption = "Party"
                .Cols(grdcol.mobile).Caption = "Mobile"
                .Cols(grdcol.trid).Caption = "trid"
                .Cols(grdcol.status).Caption = "Status"
                .Cols(grdcol.acid).Caption = "Account"
                .Cols(grdcol.reject).Caption = "Reject"
                .Cols(grdcol.msg).Caption = "Message"
                .Cols(grdcol.coid).Caption = "coid"
                .Cols(grdcol.SerialNo).Width = 42
                .Cols(grdcol.[Select]).Width = 50
                .Cols(grdcol.reject).Width = 50
                .Cols(grdcol.party).Width = 100
                .Cols(grdcol.mobile).Width = 200
                .Cols(grdcol.msg).Width = 200
                .Cols(grdcol.trid).Width = 50
                .Cols(grdcol.status).Width = 200
                ' The hidden columns still carry data: trid feeds ChangeStatus, acid drives the
                ' mobile-number sync in flx_AfterEdit, and coid is passed to SendSMS.
                .Cols(grdcol.trid).Visible = False
                .Cols(grdcol.acid).Visible = False
                .Cols(grdcol.msg).Visible = True
                .Cols(grdcol.coid).Visible = False
                .Cols(grdcol.msg).StyleNew.WordWrap = True
                .Cols(grdcol.status).StyleNew.ForeColor = Color.Red
                .Cols(grdcol.status).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                ' The Boolean data type makes these two columns show check boxes, which
                ' GetCellCheck and SetCellCheck read and write.
                .Cols(grdcol.[Select]).DataType = GetType(Boolean)
                .Cols(grdcol.reject).DataType = GetType(Boolean)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [InitializeGrd]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the controls from the bottom up on every resize. The buttons sit along the bottom
    ''' right, the message box sits above them, and the unsent group box fills the space left at the
    ''' top.
    ''' </summary>
    Private Sub AlignCtrls()
        Dim colwidth As Integer = 0
        Try
            With Me
                UnsentGroupBox.Top = 2
                UnsentGroupBox.Left = 1
                UnsentGroupBox.Width = .Width - UnsentGroupBox.Left - 1
                gbox_msg.Left = UnsentGroupBox.Left
                gbox_msg.Width = UnsentGroupBox.Width

                ItemGrid.Left = 3
                ItemGrid.Top = 21
                ItemGrid.Width = UnsentGroupBox.Width - ItemGrid.Left - 3
                ' The buttons chain leftwards with 3-pixel gaps: close at the right edge, then
                ' refresh, start and reject, each placed from the Left of the one before it.
                btn_close.Left = UnsentGroupBox.Width - btn_close.Width - 2
                btn_close.Top = .Height - btn_close.Height - 2
                btn_refresh.Left = btn_close.Left - btn_refresh.Width - 3
                btn_refresh.Top = btn_close.Top

                btn_startsnd.Left = btn_refresh.Left - btn_startsnd.Width - 3
                btn_startsnd.Top = btn_refresh.Top

                btn_reject.Left = btn_startsnd.Left - btn_reject.Width - 3
                btn_reject.Top = btn_close.Top

                gbox_msg.Top = btn_close.Top - gbox_msg.Height - 2

                ' Depends on gbox_msg.Top being set first, which in turn depends on btn_close.Top.
                UnsentGroupBox.Height = gbox_msg.Top - UnsentGroupBox.Top - 1

                ' Reuses the grid's offsets and width so the message text box lines up with the
                ' grid.
                txt_msg.Left = ItemGrid.Left
                txt_msg.Top = ItemGrid.Top
                txt_msg.Width = ItemGrid.Width

                btn_upd.Left = gbox_msg.Width - btn_upd.Width - 2

                ' Must come after UnsentGroupBox.Height is set above.
                ItemGrid.Height = UnsentGroupBox.Height - ItemGrid.Top - 5

                probar.Top = btn_close.Top + 4
                lbl_pro_text.Left = UnsentGroupBox.Left
                lbl_pro_text.Top = btn_close.Top + 7
                probar.Left = lbl_pro_text.Left + lbl_pro_text.Width + 125

                ' Gives the party column whatever width remains after the other visible columns.
                ' Example: those widths are 42+50+50+200+200+200 = 742, so on a 1000-pixel grid
                ' party gets 1000-742-20 = 238. The hidden trid, acid and coid columns are not
                ' counted.
                With ItemGrid
                    If .Rows.Count >= 1 Then
                        For z As Integer = 0 To .Cols.Count - 1
                            If .Cols(z).Visible Then
                                If Not z = grdcol.party Then
                                    colwidth += .Cols(z).Width
                                End If
                            End If
                        Next
                        .Cols(grdcol.party).Width = .Width - colwidth - 20
                    End If
                End With
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AlignCtrls]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the grid from the queue, replacing whatever rows were there; it is used at startup,
    ''' by refresh and after sending. The table is qualified as prefix plus "defaultsas", and only
    ''' rows with mstat 'US' and trtype 'SMS' are read, so rows that ChangeStatus marked 'SD' drop
    ''' out.
    ''' </summary>
    Private Function GetUnsentItems() As Boolean
        Dim successfull As Boolean = False
        Dim sql As String = ""
        Dim dtble As New DataTable
        Dim srno As Integer = 0
        Dim dbprefix As String = Services.GetDBPrefix
        Try
            ' The start button stays disabled while loading; Finally re-enables it whether or not
            ' the load succeeded.
            Me.Cursor = Cursors.WaitCursor
            btn_startsnd.Enabled = False
            sql = "select " + dbprefix + "defaultsas.smssend.trnasid as tr_id," + dbprefix + "defaultsas.smssend.acname as party," + dbprefix + "defaultsas.smssend.mobile as mobile, " + dbprefix + "defaultsas.smssend.acid as ac_id," + dbprefix + "defaultsas.smssend.msg as msg, " + dbprefix + "defaultsas.smssend.fstamp as t_stamp," + dbprefix + "defaultsas.smssend.coid from " + dbprefix + "defaultsas.smssend where (" + dbprefix + "defaultsas.smssend.mstat like 'US') and (" + dbprefix + "defaultsas.smssend.trtype like 'SMS') order by tr_id;"
            Using mda As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Me.CONN)
                mda.Fill(dtble)
            End Using
            ' With no unsent rows the grid is emptied and the function
            ' returns False.
            If dtble.Rows.Count > 0 Then
                With ItemGrid
                    ' Redraw is off while filling, so the grid repaints once at the end instead of
                    ' after every cell.
                    .Redraw = False
                    ' One grid row per result row plus the header, e.g. 5 queued messages give 6
                    ' rows with data in rows 1 to 5.
                    .Rows.Count = dtble.Rows.Count + 1
                    For Each dr As DataRow In dtble.Rows
                        srno += 1
                        ' The serial is zero-padded to three digits, e.g. 7 becomes "007".
                        .Item(srno, grdcol.SerialNo) = srno.ToString("000")

                        ' The upper-case names still find the lower-case query aliases because
                        ' DataRow lookup by column name falls back to a case-insensitive match.
                        .Item(srno, grdcol.party) = dr("PARTY").ToString
                        .Item(srno, grdcol.mobile) = dr("mobile").ToString.ToLower
                        .Item(srno, grdcol.trid) = dr("TR_ID").ToString
                        .Item(srno, grdcol.status) = "Unsent"
                        .Item(srno, grdcol.acid) = dr("AC_ID").ToString

                        ' Only numbers of 1 to 13 trimmed characters start ticked. A blank number,
                        ' or one of 14 or more characters, is left unticked and is not sent unless
                        ' the user fixes it. flx_AfterEdit applies the same limit to user edits.
                        If dr("mobile").ToString.Trim.Length = 0 Then
                            .SetCellCheck(srno, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        ElseIf dr("mobile").ToString.Trim.Length <= 13 Then
                            .SetCellCheck(srno, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Checked)
                        Else
                            .SetCellCheck(srno, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If

                        .Item(srno, grdcol.msg) = dr("msg").ToString
                        ' Stored as a number; StartSending reads it back with Val and passes it to
                        ' SendSMS.
                        .Item(srno, grdcol.coid) = Val(dr("coid"))
                    Next
                    .Redraw = True
                    ' Makes row 1 current and shows its message. Setting the text also fires
                    ' txt_msg_TextChanged, which enables btn_upd when that message is not blank.
                    .Row = 1
                    txt_msg.Text = ItemGrid.GetDataDisplay(1, grdcol.msg)
                End With
                successfull = True
            Else
                ItemGrid.Rows.Count = 1
            End If
        Catch ex As Exception
            successfull = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetUnsentItems]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            btn_startsnd.Enabled = True
            dtble.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return successfull
    End Function
    ''' <summary>
    ''' Shortcuts: F9 closes, Ctrl+F8 sends, F5 refreshes, Ctrl+J rejects, and Ctrl+U copies the
    ''' edited message back. PerformClick only raises Click when the button can be selected, so a
    ''' disabled button ignores its shortcut.
    ''' </summary>
    Private Sub sndbillform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.F8 Then
            btn_startsnd.PerformClick()
        ElseIf Not e.Control And e.KeyCode = Keys.F5 Then
            btn_refresh.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.J Then
            btn_reject.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.U Then
            btn_upd.PerformClick()
        End If
    End Sub

    Private Sub sndbillform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub sndbillform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call AlignCtrls()
    End Sub
    ''' <summary>
    ''' The default answer is No. Start and refresh stay disabled for the whole run because
    ''' StartSending calls Application.DoEvents, which would otherwise let a second click start
    ''' another pass or reload the grid under the loop.
    ''' </summary>
    Private Sub btn_startsnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_startsnd.Click
        If MessageBox.Show("This process will take some time to end.  Are you sure you want to send SMS?", My.Application.Info.Title & " - Confirm Sending", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            btn_startsnd.Enabled = False
            btn_refresh.Enabled = False
            Call StartSending()
            btn_startsnd.Enabled = True
            btn_refresh.Enabled = True
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Walks the grid top to bottom and sends each ticked row through a new SMS object on the
    ''' form's connection, writing the outcome into the status column. Only SMSSEND marks the queue
    ''' row as sent; every other result leaves it 'US', so it comes back on the next load.
    ''' </summary>
    Private Sub StartSending()
        Dim smsid As Integer = 0
        Try
            probar.Value = 0
            Me.Cursor = Cursors.WaitCursor
            lbl_pro_text.Text = "Preparing..."
            With ItemGrid
                .Col = grdcol.[Select]
                ' The maximum is counted here and raised inside the loop when more rows are
                ' ticked while sending, since the ticks are read again row by row.
                probar.Maximum = GetCheckedItems()
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(r, grdcol.[Select]) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        .Row = r
                        ' The counter starts from 1: Value is 0 before the first send, so the
                        ' label shows "1/N".
                        lbl_pro_text.Text = "Sending SMS(s)  " & (probar.Value + 1).ToString & "/" & probar.Maximum.ToString
                        ' DoEvents lets the label and status cell repaint before the send blocks
                        ' the UI thread. It also lets the user change ticks, which the loop picks
                        ' up because it re-reads each row's tick.
                        Application.DoEvents()
                        .Item(r, grdcol.status) = "Sending..."
                        smsid = Val(.Item(r, grdcol.coid))
                        Application.DoEvents()
                        Using smssndr As New SMS
                            ' Any result not listed below leaves the status cell at "Sending...".
                            Select Case smssndr.SendSMS(.GetDataDisplay(r, grdcol.mobile), .GetDataDisplay(r, grdcol.msg), smsid, Me.CONN, "")
                                Case SMS.SMSStatus.EMPTYMSG
                                    .Item(r, grdcol.status) = "Message Empty"
                                Case SMS.SMSStatus.MOBNOMISSING
                                    .Item(r, grdcol.status) = "Mobile No. Missing"
                                Case SMS.SMSStatus.PortError
                                    .Item(r, grdcol.status) = "Port Error"
                                Case SMS.SMSStatus.SMSERROR
                                    .Item(r, grdcol.status) = "Sending Error"
                                Case SMS.SMSStatus.SMSUNSEND, SMS.SMSStatus.SMSKEYERROR
                                    .Item(r, grdcol.status) = "Failed"
                                Case SMS.SMSStatus.SMSSEND
                                    ' ChangeStatus catches and shows its own errors, so the cell
                                    ' is set to "OK" either way.
                                    Call ChangeStatus(Val(.GetDataDisplay(r, grdcol.trid)))
                                    .Item(r, grdcol.status) = "OK"
                            End Select
                        End Using
                        ' Maximum must be raised before Value because a ProgressBar throws
                        ' ArgumentOutOfRangeException when Value goes above Maximum. Example: 3
                        ' rows are ticked at the start and a 4th is ticked during sending. On the
                        ' 4th send Value is 3, Maximum becomes max(3, 4) = 4, and Value then
                        ' becomes 4.
                        probar.Maximum = Math.Max(probar.Maximum, probar.Value + 1)
                        probar.Value += 1
                        Application.DoEvents()
                    End If
                Next
            End With
            MessageBox.Show("Messaging finished.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Sent rows are now 'SD' and drop out of the reload. An empty queue closes the form,
            ' which runs CloseMe through FormClosing.
            If Not GetUnsentItems() Then
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [StartSending]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Counts ticked Send boxes in the data rows, skipping header row 0; StartSending uses the
    ''' count as the progress bar's starting maximum.
    ''' </summary>
    Private Function GetCheckedItems() As Integer
        Dim totcount As Integer = 0
        Try
            With ItemGrid
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, grdcol.[Select]) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        totcount += 1
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetCheckedItems]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return totcount
    End Function
    ''' <summary>
    ''' Marks one queue row as done by setting mstat to 'SD' and tstamp to the current local time as
    ''' day-first text. It is used for both sent and rejected messages, so both leave the 'US' queue
    ''' that GetUnsentItems reads. ptrid is an Integer, so only a number goes into the WHERE clause.
    ''' </summary>
    Private Sub ChangeStatus(ByVal ptrid As Integer)
        Dim sql As String = ""
        Dim dbprefix As String = Services.GetDBPrefix
        Try
            sql = "UPDATE " + dbprefix + "defaultsas.smssend SET " + dbprefix + "defaultsas.smssend.mstat='SD', " + dbprefix + "defaultsas.smssend.tstamp='" + Now.ToString("dd/MM/yyyy hh:mm:ss") + "' WHERE " + dbprefix + "defaultsas.smssend.TrnasID=" + ptrid.ToString + ";"
            Services.ExecuteQuery(sql, True, Me.CONN)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ChangeStatus]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub flx_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles ItemGrid.AfterEdit
        ' Ticking Send on a blank number, or on one longer than 13 trimmed characters, is undone
        ' with a warning; unticking is always accepted.
        If e.Col = grdcol.[Select] Then
            If ItemGrid.GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                If ItemGrid.GetDataDisplay(e.Row, grdcol.mobile).Trim.Length = 0 Then
                    MessageBox.Show("Mobile Number not valid.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ItemGrid.SetCellCheck(e.Row, e.Col, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                ElseIf ItemGrid.GetDataDisplay(e.Row, grdcol.mobile).Trim.Length > 13 Then
                    MessageBox.Show("Mobile Number not valid.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ItemGrid.SetCellCheck(e.Row, e.Col, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                End If
            End If
        ElseIf e.Col = grdcol.mobile Then
            If ItemGrid.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                ' An overlong number is cleared and its row unticked without touching the
                ' database.
                If ItemGrid.GetDataDisplay(e.Row, grdcol.mobile).Trim.Length > 13 Then
                    ItemGrid.SetCellCheck(e.Row, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    MessageBox.Show("'" & ItemGrid.GetDataDisplay(e.Row, e.Col).ToLower & "' is not a valid Mobile Number.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ItemGrid.Item(e.Row, e.Col) = ""
                Else
                    ' A valid number is saved for the whole account. It is escaped with
                    ' MySqlHelper.EscapeString for the quoted literal, then written to
                    ' accountmaster (unqualified, so it resolves in the connection's current
                    ' database) and to every smssend row of that account.
                    Dim accid As Integer = Val(ItemGrid.GetDataDisplay(e.Row, grdcol.acid))
                    Dim safeMobile As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(ItemGrid.GetDataDisplay(e.Row, e.Col).ToLower)
                    Services.ExecuteQuery("UPDATE accountmaster SET mobile='" & safeMobile & "' WHERE (TrnasID=" & accid & ");", True, Me.CONN)
                    Services.ExecuteQuery("UPDATE " + Services.GetDBPrefix + "defaultsas.smssend set mobile='" & safeMobile & "' where (" + Services.GetDBPrefix + "defaultsas.smssend.acid=" & accid & ");", True, Me.CONN)
                    ' Keeps the grid in step with the database: every row with the same hidden
                    ' account id gets the new number and is ticked. Example: rows 2 and 5 both
                    ' belong to account 42, so editing row 2 also updates and ticks row 5.
                    For r As Integer = 1 To ItemGrid.Rows.Count - 1
                        If Val(ItemGrid.GetDataDisplay(r, grdcol.acid)) = accid Then
                            ItemGrid.Item(r, grdcol.mobile) = ItemGrid.GetDataDisplay(e.Row, e.Col)
                            ItemGrid.SetCellCheck(r, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Checked)
                        End If
                    Next
                End If
            Else
                ' Clearing the number only unticks the row; the database keeps its old value.
                ItemGrid.SetCellCheck(e.Row, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Unchecked)
            End If
        ElseIf e.Col = grdcol.reject Then
            ' The reject button is enabled exactly when at least one Reject box is ticked.
            btn_reject.Enabled = AnyItemSelected()

        End If
    End Sub

    Private Sub flx_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles ItemGrid.AfterRowColChange
        Try
            ' Only a change of row reloads the text box, so moving along the same row keeps any
            ' unsaved text in txt_msg.
            If Not e.NewRange.r1 = e.OldRange.r1 Then
                txt_msg.Text = ItemGrid.GetDataDisplay(e.NewRange.r1, grdcol.msg)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' AllowEditing is on for the whole grid, so this handler narrows editing to the mobile, Send
    ''' and Reject columns; every other column is read-only.
    ''' </summary>
    Private Sub flx_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles ItemGrid.BeforeEdit
        If e.Col = grdcol.mobile Then
            e.Cancel = False
        ElseIf e.Col = grdcol.[Select] Then
            e.Cancel = False
        ElseIf e.Col = grdcol.reject Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The focused button's text turns red, and the Leave handler turns it back to black;
    ''' btn_reject is not wired to either handler.
    ''' </summary>
    Private Sub btn_startsnd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_startsnd.Enter, btn_close.Enter, btn_refresh.Enter, btn_upd.Enter
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_startsnd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_startsnd.Leave, btn_close.Leave, btn_refresh.Leave, btn_upd.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_refresh.Click
        ' The return value is ignored, so unlike startup and sending, an empty queue here leaves
        ' the form open with only the header row.
        Call GetUnsentItems()
    End Sub

    Private Sub txt_msg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_msg.TextChanged
        ' btn_upd is usable only while the text box holds non-blank text.
        btn_upd.Enabled = txt_msg.Text.Trim.Length > 0
    End Sub

    Private Sub btn_upd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_upd.Click
        ' Writes the edited text into the current row's message cell only; the database is not
        ' changed. StartSending reads the message from this cell, so the edit is what gets sent.
        ItemGrid.Item(ItemGrid.Row, grdcol.msg) = txt_msg.Text
    End Sub

    Private Sub flx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemGrid.Click

    End Sub

    Private Sub btn_reject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reject.Click
        Try
            ' The default answer is No. Rejected rows are marked 'SD', removed from the grid, and
            ' the serials are then renumbered.
            If MessageBox.Show("All selected Messages will permanently remove from the SMS Queue. If you want to recall these entries to SMS Queue, update their entries." & vbCrLf & "Are you sure you want to reject.", My.Application.Info.Title & " - Confirm rejection", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                With ItemGrid
                    For r As Integer = 1 To .Rows.Count - 1
                        ' The selection is made to match the ticked rows first, then each
                        ' selected row is marked 'SD' and removed from the grid.
                        .Rows(r).Selected = (.GetCellCheck(r, grdcol.reject) = C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Next
                    For Each r As C1.Win.C1FlexGrid.Row In .Rows.Selected
                        Call ChangeStatus(Val(ItemGrid.GetDataDisplay(r.Index, grdcol.trid)))
                        .Rows.Remove(r)
                    Next
                    ' Without renumbering the serials would have gaps, e.g. rejecting row 2 of 4
                    ' would leave 001, 003 and 004 instead of 001 to 003.
                    Call ResetSrNo()
                End With

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Reject Fire]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Stops at the first ticked Reject box; returns False for a grid with only the header row.
    ''' </summary>
    Private Function AnyItemSelected() As Boolean
        Dim anysel As Boolean = False
        Try
            With ItemGrid
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(r, grdcol.reject) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        anysel = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            anysel = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AnyItemSelected]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return anysel
    End Function
    Private Sub ResetSrNo()
        Try
            With ItemGrid
                For r As Integer = 1 To .Rows.Count - 1
                    ' The row index equals the serial because row 0 is the header.
                    .Item(r, grdcol.SerialNo) = r.ToString("000")
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ResetSrNo]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Call SelectAll()
    End Sub
    ''' <summary>
    ''' Applies chkAll to every data row with no mobile-number check, so rows that GetUnsentItems
    ''' left unticked for a blank or overlong number get ticked too.
    ''' </summary>
    Private Sub SelectAll()
        Try
            With ItemGrid
                For r As Integer = 1 To .Rows.Count - 1
                    If chkAll.Checked Then
                        .SetCellCheck(r, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(r, grdcol.[Select], C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SelectAll]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Applies chkRejAll to every data row, then sets the reject button from the result, which is
    ''' False on a grid with only the header row.
    ''' </summary>
    Private Sub Rejectall()
        Try
            With ItemGrid
                For r As Integer = 1 To .Rows.Count - 1
                    If chkRejAll.Checked Then
                        .SetCellCheck(r, grdcol.reject, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(r, grdcol.reject, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
            btn_reject.Enabled = AnyItemSelected()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Rejectall]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub chkRejAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRejAll.CheckedChanged
        Call Rejectall()
    End Sub
End Class
