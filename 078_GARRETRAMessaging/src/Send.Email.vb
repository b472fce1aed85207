' A form for composing and sending one email with attached files. The constructor stores a
' database name and company id, and ShowMeNow fills the sender line and shows the form either as
' an MDI child or as a centred modal dialog. AlgnCtrls lays the form out, using GetHeight to stack
' the header fields, on every resize and whenever the From or Bcc checkbox changes. On Send, a
' Server built from the stored database name supplies a connection to a Mailer, which receives the
' header text, the body and the checked attachment paths from GetAttaches.
Imports GARRETRA.Core
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports System.Net.Mail
Friend Class SendEmail
    ''' <summary>
    ''' DATABASE and CO_ID are set only in the constructor and are later handed to Server and Mailer
    ''' when a message is sent.
    ''' </summary>
    Dim DATABASE As String
    Dim CO_ID As Integer

    Public Sub New(ByVal databasename As String, ByVal coid As Integer)
        InitializeComponent()
        DATABASE = databasename
        CO_ID = coid
    End Sub
    ''' <summary>
    ''' Show returns at once and lays the form out explicitly; ShowDialog blocks, so in that branch
    ''' the caller resumes only after the form is closed.
    ''' </summary>
    Public Sub ShowMeNow(ByVal yourname As String, ByVal yourmail As String, Optional ByVal parent As Form = Nothing)
        Me.Text = "Sent Email Message"
        cmb_format.SelectedIndex = 0
        txt_from.Text = yourname & " [" & yourmail & "]"

        If Not IsNothing(parent) Then
            Me.MdiParent = parent
            Me.Show()
            AlgnCtrls()
        Else
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ShowDialog()
        End If

    End Sub


    Private Sub SendEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then Me.btn_close.PerformClick()

        ' F9 closes the form and Ctrl+S sends, both by clicking the buttons so the same handlers
        ' and confirmations run.
        If e.Control And e.KeyCode = Keys.S Then Me.btn_send.PerformClick()

    End Sub

    ''' <summary>
    ''' Moves the header fields into a vertical stack and returns the height they need. With every
    ''' field 20 high and all visible, From sits at 5, To at 29, Cc at 53, Bcc at 77 and Subject at
    ''' 101, giving 25 + 101 + 20 - 4 = 142. With From hidden, To takes 5 and the result is 118. On
    ''' an error the partly summed value is returned.
    ''' </summary>
    Private Function GetHeight() As Integer
        Dim min_height As Integer = 0
        Dim vspace As Integer = 4
        ' Subtracting a negative spacing puts each label 4 pixels below the top of its field.
        Dim lspace As Integer = -4
        Try
            txt_from.Top = 5

            If txt_from.Visible Then
                min_height = txt_from.Top + txt_from.Height

                txt_To.Top = txt_from.Top + txt_from.Height + vspace
            Else
                txt_To.Top = txt_from.Top
                min_height = txt_To.Top + txt_To.Height
            End If

            txt_cc.Top = txt_To.Top + txt_To.Height + vspace
            If txt_bcc.Visible Then
                txt_bcc.Top = txt_cc.Top + txt_cc.Height + vspace
                txt_Sub.Top = txt_bcc.Top + txt_bcc.Height + vspace
            Else
                txt_Sub.Top = txt_cc.Top + txt_cc.Height + vspace
            End If
            btn_To.Top = txt_To.Top - 1

            lbl_cc.Top = txt_cc.Top - lspace
            ' The Bcc label is moved even while hidden, so it is already in place when the
            ' checkbox shows it again.
            lbl_bcc.Top = txt_bcc.Top - lspace
            lbl_subj.Top = txt_Sub.Top - lspace

            min_height = min_height + txt_Sub.Top + txt_Sub.Height - vspace

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetHeight]", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return min_height
    End Function

    ''' <summary>
    ''' Visibility is set first because GetHeight reads it. The three group boxes sit side by side
    ''' at the top, the sending box takes the remaining width, e.g. tbc width 800 with boxes 150 and
    ''' 200 wide gives a left of 354 and a width of 441.
    ''' </summary>
    Private Sub AlgnCtrls()
        Try
            lbl_from.Visible = chk_sfrom.Checked
            txt_from.Visible = chk_sfrom.Checked
            lbl_bcc.Visible = chk_sbcc.Checked
            txt_bcc.Visible = chk_sbcc.Checked

            gp_options.Top = 2
            gp_options.Left = 2

            gp_attchments.Top = gp_options.Top
            gp_attchments.Left = gp_options.Left + gp_options.Width + 1

            gp_sending.Top = gp_options.Top
            gp_sending.Left = gp_attchments.Left + gp_attchments.Width + 1
            gp_sending.Width = tbc.Width - gp_sending.Left - 5
            ' All three top boxes copy this height, so it must be computed before them.
            gp_sending.Height = GetHeight()

            gp_options.Height = gp_sending.Height
            gp_attchments.Height = gp_sending.Height


            gp_text_msg.Top = gp_options.Top + gp_options.Height + 2
            gp_text_msg.Left = gp_options.Left
            gp_text_msg.Width = tbc.Width - gp_text_msg.Left - 5

            ' The status bar is pinned near the bottom of tbc before the message area is sized,
            ' because that area stretches down to the bar's top.
            gp_statusbar.Top = tbc.Height - gp_statusbar.Height - 25
            gp_statusbar.Left = gp_options.Left
            gp_statusbar.Width = tbc.Width - 6

            gp_text_msg.Height = gp_statusbar.Top - gp_text_msg.Top - 1

            ' Every header field takes the same width, measured from the left edge of txt_To.
            txt_from.Width = gp_sending.Width - txt_To.Left - 5
            txt_To.Width = txt_from.Width
            txt_cc.Width = txt_To.Width
            txt_bcc.Width = txt_To.Width
            txt_Sub.Width = txt_To.Width

            lstAttachment.Height = gp_attchments.Height - lstAttachment.Top - 15

            ' Close and Send are right-aligned inside the status bar, Send just left of Close.
            btn_close.Left = gp_statusbar.Width - btn_close.Width - 5
            btn_send.Left = btn_close.Left - btn_send.Width - 2

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AlgnCtrls]", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    Private Sub SendEmail_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlgnCtrls()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_To_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_To.Click

    End Sub

    ''' <summary>
    ''' Re-running the layout moves Subject up or down to fill or open the Bcc row.
    ''' </summary>
    Private Sub chk_sbcc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_sbcc.CheckedChanged
        lbl_bcc.Visible = chk_sbcc.Checked
        txt_bcc.Visible = chk_sbcc.Checked
        AlgnCtrls()
    End Sub

    Private Sub chk_sfrom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_sfrom.CheckedChanged
        lbl_from.Visible = chk_sfrom.Checked
        txt_from.Visible = chk_sfrom.Checked
        AlgnCtrls()
    End Sub

    Private Sub btn_attch_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_attch_add.Click
        Dim counter As Integer = 0
        Dim add_item As Integer = 0
        Try
            Using dlg_open As New OpenFileDialog
                dlg_open.CheckFileExists = True
                dlg_open.Title = "Select the file(s) to attach"
                dlg_open.Multiselect = True
                dlg_open.ShowDialog()
                ' If the dialog is cancelled FileNames is empty, UBound gives -1 and the loop runs
                ' zero times. Each file is added already checked, so it is sent unless unticked;
                ' the same path can be added twice.
                For counter = 0 To UBound(dlg_open.FileNames)
                    add_item = lstAttachment.Items.Add(dlg_open.FileNames(counter), True)
                Next
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Attach Files]", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btn_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remove.Click
        Try
            ' Removes only the one selected entry and does nothing when nothing is selected.
            If Me.lstAttachment.SelectedIndex > -1 Then Me.lstAttachment.Items.RemoveAt(Me.lstAttachment.SelectedIndex)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Remove Attachments]", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub chk_sfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chk_sfrom.KeyPress, chk_sbcc.KeyPress, txt_bcc.KeyPress, txt_cc.KeyPress, txt_from.KeyPress, txt_To.KeyPress, txt_Sub.KeyPress, lstAttachment.KeyPress, cmb_format.KeyPress
        ' Enter (character 13) in any of these fields moves focus to the next control instead of
        ' acting on the current one.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub tbc_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tbc.SelectedTabChanged
        If e.Tab.Index = 0 Then Me.chk_sfrom.Focus()
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. The button is disabled while sending and re-enabled in
    ''' Finally on every path.
    ''' </summary>
    Private Sub btn_send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_send.Click
        Try
            If MessageBox.Show("Do you want to sent this mail message?", My.Application.Info.Title & " - Confirm Sending", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub

            Me.btn_send.Enabled = False

            Dim msrvr As Server = New Server(Me.DATABASE)

            Using mail As Mailer = New Mailer(Me.DATABASE, CO_ID, msrvr.CreateConnection)
                Me.gp_statusbar.Text = "Sending Message..."
                ' DoEvents lets the status text repaint before the send call blocks the UI thread.
                Application.DoEvents()

                ' A True result shows success and closes the form; False leaves the form open with
                ' the message intact so the user can retry after changing settings.
                If mail.Send(txt_from.Text, txt_To.Text, txt_Sub.Text, txt_msg.Text, Nothing, Nothing, GetAttaches()) Then

                    MessageBox.Show("Message has been send.", My.Application.Info.Title, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.gp_statusbar.Text = "Done"
                    Application.DoEvents()
                    Me.Close()
                Else
                    Me.gp_statusbar.Text = "Failed"
                    Application.DoEvents()

                    MessageBox.Show("Could not send the message. Check E-Mail Account Settings in Application Options [F7]", My.Application.Info.Title, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.gp_statusbar.Text = ""
                End If
            End Using

            msrvr.CloseConnection()
            msrvr.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Sening]", _
                                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.btn_send.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Returns the checked entries in list order; unchecked files stay in the list but are not
    ''' sent, and an empty list is returned when nothing is checked.
    ''' </summary>
    Private Function GetAttaches() As ArrayList
        Dim att As New ArrayList
        Try
            With Me.lstAttachment
                For Each s As Integer In .CheckedIndices
                    att.Add(.Items(s))
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetAttaches]", _
                                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return att
    End Function
End Class
