Public Class serverconfigrwriter
    Private SERVER, PORT, PASS, OLD_DBPREFIX As String
    Private DBPREFIX, USERPREFIX As String
    Private CANCEL_CLICK As Boolean
    Private Secutiries As Security
    Private ConfigRead As serverconfiguration

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Secutiries = New Security
        ConfigRead = New serverconfiguration
        CANCEL_CLICK = False

    End Sub

    ''' <summary>
    ''' True only after the Cancel button or F9. Closing the window any other way leaves it False.
    ''' </summary>
    Public ReadOnly Property GetCancelStatus() As Boolean
        Get
            Return CANCEL_CLICK
        End Get
    End Property

    Public ReadOnly Property GetServer() As String
        Get
            Return SERVER
        End Get
    End Property
    ' <summary>
    ' Gets the port.
    ' </summary>
    ' <value> The port. </value>
    Public ReadOnly Property GetPort() As String
        Get
            Return PORT
        End Get
    End Property
    ' <summary>
    ' Gets the pasword.
    ' </summary>
    ' <value> The pasword. </value>
    Public ReadOnly Property GetPasword() As String
        Get
            Return PASS
        End Get
    End Property

    ' <summary>
    ' Gets the old prefix.
    ' </summary>
    ' <value> The old prefix. </value> 
    Public ReadOnly Property GetOldPrefix() As String
        Get
            Return OLD_DBPREFIX
        End Get
    End Property
    ' <summary>
    ' Gets the DB prefix.
    ' </summary>
    ' <value> The DB prefix. </value>
    Public ReadOnly Property GetDBPrefix() As String
        Get
            Return DBPREFIX
        End Get
    End Property
    ' <summary>
    ' Gets the user.
    ' </summary>
    ' <value> The user. </value>
    Public ReadOnly Property GetUser() As String
        Get
            Return USERPREFIX
        End Get
    End Property

#Region "PRIVATE METHOD"

    ' <summary>
    ' Reads the default configuration.
    ' </summary>
    Private Sub ReadDefaultConfig()
        Try
            Me.SERVER = ConfigRead.Item(serverconfiguration.xmlTag.SHOST)

            Me.PORT = ConfigRead.Item(serverconfiguration.xmlTag.SPORT)

            Me.PASS = ConfigRead.Item(serverconfiguration.xmlTag.SPASSWORD)

            Me.DBPREFIX = ConfigRead.Item(serverconfiguration.xmlTag.DAB_PREFIX)

            ' Keeps the prefix as read before any edit, so GetOldPrefix can still return it after
            ' OK overwrites DBPREFIX.
            Me.OLD_DBPREFIX = Me.DBPREFIX

            Me.USERPREFIX = ConfigRead.Item(serverconfiguration.xmlTag.USR_PREFIX)

            ' Replaces the status text set in ShowMeNow. A host of "DB01" gives "Could not connect
            ' to the server : db01", and a blank or all-space host gives "Could not connect to the
            ' server.". If SERVER is Nothing, Trim throws and the catch below shows the error
            ' before the text boxes are filled.
            lbl_msg.Text = "Could not connect to the server" & IIf(Me.SERVER.Trim.Length = 0, ".", " : " & Me.SERVER.ToLower)
            Me.txt_server.Text = Me.SERVER
            Me.txt_port.Text = Me.PORT
            Me.txt_pass.Text = Me.PASS
            Me.txt_dbprefix.Text = Me.DBPREFIX
            Me.txt_userprefix.Text = Me.USERPREFIX

            ' When CheckBaseString accepts the stored key, the field is locked and greyed so it is
            ' not edited. Otherwise it stays editable in black.
            If Secutiries.CheckBaseString(txt_pass.Text) Then
                Me.txt_pass.ReadOnly = True
                Me.txt_pass.ForeColor = Color.LightGray
            Else
                Me.txt_pass.ReadOnly = False
                Me.txt_pass.ForeColor = Color.Black
            End If

            ' A locked key field drops out of the tab order, so Tab and the Enter-to-Tab handler
            ' both skip it.
            Me.txt_pass.TabStop = Not Me.txt_pass.ReadOnly

        Catch ex As Exception
            MessageBox.Show(ex.Message, "HUB [ReadDefaultConfig]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

    ' <summary>
    ' Shows me now.
    ' </summary>
    Public Sub ShowMeNow()
        Me.Text = My.Application.Info.Title
        lbl_app.Text = My.Application.Info.Title
        lbl_msg.Text = "Could not connect to the server"
        ReadDefaultConfig()
        Me.ShowDialog()
    End Sub

    ' <summary>
    ' Handles the FormClosing event of the frmWriter control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.Windows.Forms.FormClosingEventArgs" /> instance containing the event data. </param>
    Private Sub frmWriter_FormClosing(ByVal sender As Object, ByVal e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing disposes the helpers and the form itself, so an instance can be shown only once.
        Secutiries.Dispose()
        ConfigRead.Dispose()

        Me.Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    ' <summary>
    ' Handles the KeyDown event of the frmWriter control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.Windows.Forms.KeyEventArgs" /> instance containing the event data. </param>
    Private Sub frmWriter_KeyDown(ByVal sender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is set on the form, so F8 and F9 arrive here whichever control has focus.
        If e.KeyCode = Keys.F8 Then
            Me.btn_ok.PerformClick()
        End If

        If e.KeyCode = Keys.F9 Then
            btn_Cancel.PerformClick()
        End If
    End Sub

    ' <summary>
    ' Handles the Load event of the frmWriter control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.EventArgs" /> instance containing the event data. </param>
    Private Sub frmWriter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ' <summary>
    ' Handles the Click event of the btn_ok control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.EventArgs" /> instance containing the event data. </param>
    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Try
            SERVER = txt_server.Text.Trim
            PORT = txt_port.Text.Trim
            ' The key is stored as typed. Unlike the other fields, it is not trimmed, so
            ' surrounding spaces are kept.
            PASS = txt_pass.Text
            DBPREFIX = txt_dbprefix.Text.Trim
            USERPREFIX = txt_userprefix.Text.Trim

            ' The five values are written one by one. If a later call throws, the earlier ones
            ' have already run, and the form stays open with the error shown.
            ConfigRead.ReplaceElementValue(serverconfiguration.xmlTag.SHOST, SERVER)
            ConfigRead.ReplaceElementValue(serverconfiguration.xmlTag.SPORT, PORT)
            ConfigRead.ReplaceElementValue(serverconfiguration.xmlTag.SPASSWORD, PASS)
            ConfigRead.ReplaceElementValue(serverconfiguration.xmlTag.DAB_PREFIX, DBPREFIX)
            ConfigRead.ReplaceElementValue(serverconfiguration.xmlTag.USR_PREFIX, USERPREFIX)

            ' Closing is reached only after every write succeeds, and CANCEL_CLICK stays False
            ' here.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "HUB [Write]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ' <summary>
    ' Handles the Enter event of the btn_ok control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.EventArgs" /> instance containing the event data. </param>
    Private Sub btn_ok_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Enter, btn_Cancel.Enter
        ' Marks the focused button in red. The Leave handler restores black.
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    ' <summary>
    ' Handles the Leave event of the btn_ok control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.EventArgs" /> instance containing the event data. </param>
    Private Sub btn_ok_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Leave, btn_Cancel.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    ' <summary>
    ' Handles the Click event of the btn_Cancel control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.EventArgs" /> instance containing the event data. </param>
    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        CANCEL_CLICK = True
        Me.Close()
    End Sub

    ' <summary>
    ' Handles the KeyPress event of the txt_server control.
    ' </summary>
    ' <param name="sender"> The source of the event. </param>
    ' <param name="e"> The <see cref="System.Windows.Forms.KeyPressEventArgs" /> instance containing the event data. </param>
    Private Sub txt_server_KeyPress(ByVal sender As Object, ByVal e As Windows.Forms.KeyPressEventArgs) Handles txt_server.KeyPress, txt_port.KeyPress, txt_pass.KeyPress, txt_dbprefix.KeyPress, txt_userprefix.KeyPress
        ' Character 13 is Enter. It is turned into Tab so Enter moves focus to the next field.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.SendWait("{TAB}")
        End If
    End Sub
End Class
