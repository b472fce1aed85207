' Runs startup for the application: once the form is shown, it connects to MySQL, shows the
' product and database versions and the licence owner, then opens the main MDI form or moves to a
' login page. If the connection fails, it moves to a server-settings page instead. The tab control
' is driven by index: 0 is the splash page, 1 is server settings and 2 is login. The connection,
' the fetch object and the signed-in user details are shared through InitializeApp. Option Compare
' Text makes the string comparisons in this file case-insensitive.
Option Compare Text
Imports GARRETRA.Common
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Public Class XtraSplash
    Private comn_func As GARRETRA.Common.comfunc
    Private server_config_reader As GARRETRA.Core.serverconfiguration
    ''' <summary>
    ''' Holds the result of the startup connection attempt; only the Shown handler sets it after
    ''' construction.
    ''' </summary>
    Private db_connected As Boolean
    Public Sub New()
        Me.InitializeComponent()
        db_connected = False
        Me.TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        Me.TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
        LBL_VERSION.Text = ""
        LBL_PROCESS.Text = ""
        LBL_LICX.Text = ""
        HlnkSignIn.Enabled = False
        ' Created here so the Shown handler can put server and port in the status text before
        ' connecting; CheckDatabaseConnection then replaces it.
        InitializeApp.service_fetch = New RaldaDor.Services.Fetch("defaultsas")
        comn_func = New GARRETRA.Common.comfunc
        server_config_reader = New GARRETRA.Core.serverconfiguration
    End Sub
    ' Runs on Shown, once the form is on screen, so the splash page shows while it connects.
    Private Sub XTRA_STARTUP_Load(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim app_version As New Version _
                             (My.Application.Info.Version.Major, _
                           My.Application.Info.Version.Minor, _
                           My.Application.Info.Version.Build)
        LBL_VERSION.Text = "Product version: " + app_version.ToString()
        SetProcessStatus("Connecting to the database server [" + InitializeApp.service_fetch.GetServer + ":" + InitializeApp.service_fetch.GetPort + "]")
        ' The form is shown and pending messages are pumped so the labels paint before the
        ' connection attempt blocks the UI thread.
        Me.Show()
        System.Windows.Forms.Application.DoEvents()
        db_connected = CheckDatabaseConnection()
        ' Runs even when not connected; it then adds nothing to the version label, clears the
        ' licence label and still pauses 800 ms.
        start_up(db_connected)
        If Not db_connected Then
            SetProcessStatus("Couldn't connect to the database server...")
        Else
            SetProcessStatus("Starting...")
            ' With the 800 ms pause inside start_up, a successful startup holds the splash for
            ' about 1.6 seconds so the status text can be read.
            System.Threading.Thread.Sleep(800)
        End If

        If db_connected Then
            ' When gbl_NO_LOGIN is set, the login page is skipped and the main form opens at once.
            If Not InitializeApp.gbl_NO_LOGIN Then
                ' Selecting page 2 fires the animation-completed handler, which loads the user
                ' list and focuses the user combo.
                Me.TAB_CTRL.SelectedTabPageIndex = 2
            Else
                Me.LoadMainMDI()
                ' CloseMe acts only past page 0, so the splash page is hidden here.
                Me.Hide()
            End If
        Else
            ' The settings page is filled with the stored values so the user edits them instead of
            ' retyping; selecting page 1 then focuses the server box.
            Me.TXT_SERVER.Text = server_config_reader.GetElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_hostserver)
            Me.TXT_PORT.EditValue = server_config_reader.GetElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_serverport)
            Me.TXT_USER.Text = server_config_reader.GetElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_loginuser)
            Me.TXT_PREFIX.Text = server_config_reader.GetElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_dbprefix)
            Me.TXT_DBKEY.Text = server_config_reader.GetElementValue(GARRETRA.Core.serverconfiguration.xmlTag.dbKey)
            Me.TAB_CTRL.SelectedTabPageIndex = 1
        End If
    End Sub
    ''' <summary>
    ''' Returns False for any exception, including a failed Open, without showing a message; callers
    ''' report the failure themselves.
    ''' </summary>
    Private Function CheckDatabaseConnection() As Boolean
        Dim ret_bool As Boolean = False
        Try
            InitializeApp.service_fetch = Nothing
            InitializeApp.service_fetch = New RaldaDor.Services.Fetch("defaultsas")
            If Not IsNothing(InitializeApp.mysql_conn) Then
                ' CBool of ConnectionState is False only for Closed (0), so a connection in any
                ' other state is disposed before the shared reference is replaced.
                If CBool(InitializeApp.mysql_conn.State) Then InitializeApp.mysql_conn.Dispose()
            End If
            InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
            InitializeApp.mysql_conn.Open()
            ret_bool = True
        Catch ex As Exception
            ret_bool = False
        End Try
        Return ret_bool
    End Function
    Private Sub start_up(ByVal dbconnected As Boolean)
        Dim dbifx As String = ""
        Dim licenxed_owner As String = ""
        Try
            If dbconnected Then
                'Get database version
                dbifx = " | " + "Database version: " + comn_func.GetDatabaseVersion(InitializeApp.mysql_conn)
                'Load licensed product owner
                licenxed_owner = "Product licensed to: " + comn_func.GetApplicationLicensedOwner(InitializeApp.mysql_conn)
            End If
            ' When not connected, dbifx is empty and the version label keeps only the product
            ' version.
            LBL_VERSION.Text += dbifx
            LBL_LICX.Text = licenxed_owner
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(800)
        Catch exp As Exception
            ' Errors from the version or licence queries are shown but do not stop startup; the
            ' caller continues with the page switch.
            XtraMessageBox.Show("[start_up]" + Environment.NewLine + exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub SetProcessStatus(ByVal status_msg As String)
        LBL_PROCESS.Text = status_msg
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub TAB_CTRL_SelectedPageChangeAnimationCompleted(sender As Object, e As DevExpress.XtraTab.TabPageChangeEventArgs) Handles TAB_CTRL.SelectedPageChangeAnimationCompleted
        ' Page names are lowercased before matching, and focus is set only after the page
        ' animation so it lands on a visible control.
        Select Case e.Page.Name.ToLower
            Case "tp_server_config"
                Me.TXT_SERVER.Focus()
                Me.TXT_SERVER.SelectAll()
            Case "tp_login"
                ' The user list is reloaded each time the login page becomes selected.
                Me.LoadUsers()
                Me.CMB_USERS.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Does nothing while the splash page (index 0) is selected. Passing True disposes the form and
    ''' ends the process with End; passing False only hides the form, leaving the main form running.
    ''' </summary>
    Private Sub CloseMe(ByVal end_app As Boolean)
        If Me.TAB_CTRL.SelectedTabPageIndex > 0 Then
            comn_func = Nothing
            server_config_reader = Nothing
            If end_app Then
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
                End
            Else
                Me.Hide()
            End If
        End If
    End Sub
    Private Sub ConnectToServer()
        ' Acts only on the settings page, so F8 on other pages is ignored. If saving the settings
        ' fails, no connection is attempted.
        If Me.TAB_CTRL.SelectedTabPageIndex = 1 Then
            If Me.SaveServerConfig Then
                Me.LblSeverConnectMsg.Text = "Connecting..."
                System.Windows.Forms.Application.DoEvents()
                If Me.CheckDatabaseConnection Then
                    If Not InitializeApp.gbl_NO_LOGIN Then
                        Me.TAB_CTRL.SelectedTabPageIndex = 2
                    Else
                        ' With gbl_NO_LOGIN set, a successful reconnect goes straight to the main
                        ' form and CloseMe hides this form.
                        Me.LoadMainMDI()
                    End If
                Else
                    Me.LblSeverConnectMsg.Text = "Couldn't connect to the database server"
                    System.Windows.Forms.Application.DoEvents()
                    With Me.TXT_SERVER
                        .Focus()
                        .SelectAll()
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Values are written one at a time, so an exception partway leaves the earlier fields written
    ''' and the later ones unchanged.
    ''' </summary>
    Private Function SaveServerConfig() As Boolean
        Dim ret_bool As Boolean = False
        Try
            server_config_reader.ReplaceElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_hostserver, _
                                                    Me.TXT_SERVER.Text.Trim())
            server_config_reader.ReplaceElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_serverport, _
                                                    CStr(Me.TXT_PORT.EditValue))
            server_config_reader.ReplaceElementValue(GARRETRA.Core.serverconfiguration.xmlTag.dbKey, _
                                                    Me.TXT_DBKEY.Text)
            server_config_reader.ReplaceElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_dbprefix, _
                                                    Me.TXT_PREFIX.Text)
            server_config_reader.ReplaceElementValue(GARRETRA.Core.serverconfiguration.xmlTag.server_loginuser, _
                                                    Me.TXT_USER.Text)
            ret_bool = True
        Catch exp As Exception
            ret_bool = False
            XtraMessageBox.Show("[SaveServerConfig]" + Environment.NewLine + exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret_bool
    End Function
    Private Sub LoadUsers()
        Dim sqlstr As String = ""
        Dim dtable As New DataTable
        Try
            ' Rows are sorted by uname, but only the ulogname column is listed; SetUserInfo looks
            ' users up by that login name.
            sqlstr = "select ulogname from defaultsas.usermster order by uname;"
            dtable = Me.comn_func.GetData(sqlstr, InitializeApp.mysql_conn, False)
            With CMB_USERS
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each row As DataRow In dtable.Rows
                    .Properties.Items.Add(row("ulogname"))
                Next
                .Properties.EndUpdate()
            End With
        Catch exp As Exception
            XtraMessageBox.Show("[LoadUsers]" + Environment.NewLine + exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dtable) Then dtable.Dispose()
        End Try
    End Sub
    Private Sub LNLLBL_USER_CANCEL_Click(sender As Object, e As EventArgs)
        Me.CloseMe(True)
    End Sub
    Private Sub LoadMainMDI()
        ' A temporary MDIForm helper sets the menu strip before the default instance of the main
        ' form is shown.
        Dim mdi_menu As New Utilities.MDIForm()
        mdi_menu.SetMenuStrip(False, "")
        mdi_menu = Nothing
        MDI_frm_Main.Show()
        Me.CloseMe(False)
    End Sub
    Private Sub CMB_USERS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_USERS.SelectedIndexChanged
        Me.SetUserInfo()
        Me.TXT_USER_PASS.Text = ""
    End Sub
    ''' <summary>
    ''' The user globals and the picture are reset first, so a failed lookup leaves them empty. If
    ''' no row matches, Rows(0) throws and the error is shown in a message box.
    ''' </summary>
    Private Sub SetUserInfo()
        Dim sqlstr As String = ""
        Dim dtable As New DataTable
        Dim SelectedUser As String = CMB_USERS.Text
        Dim user_image_path As String = My.Application.Info.DirectoryPath + "\images\users\"
        Try
            InitializeApp.gblUserID = 0
            InitializeApp.gblUserImage = ""
            InitializeApp.gblUserName = ""
            PICEDIT_USER.Image = Nothing
            ' The login name is escaped with MySqlHelper.EscapeString before it is placed inside
            ' the quoted literal.
            sqlstr = "select * from defaultsas.usermster where (ulogname='" + MySqlHelper.EscapeString(SelectedUser) + "');"
            dtable = Me.comn_func.GetData(sqlstr, InitializeApp.mysql_conn, False)
            InitializeApp.gblUserID = CInt(dtable.Rows(0).Item("uid"))

            user_image_path &= dtable.Rows(0).Item("uimage")

            InitializeApp.gblUserImage = CStr(dtable.Rows(0).Item("uimage"))
            InitializeApp.gblUserName = CStr(dtable.Rows(0).Item("uname"))
            If Not System.IO.File.Exists(user_image_path) Then
                PICEDIT_USER.Image = My.Resources.person_icon
            Else
                Using f As System.IO.FileStream = New System.IO.FileStream(user_image_path, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                    Using img As System.Drawing.Image = System.Drawing.Image.FromStream(f)
                        ' The image is copied into a new Bitmap because an image loaded with
                        ' FromStream needs its stream to stay open; the copy lets both Using
                        ' blocks close the file.
                        Me.PICEDIT_USER.Image = New System.Drawing.Bitmap(img)
                    End Using
                End Using
            End If

        Catch exp As Exception
            XtraMessageBox.Show("[SetUserInfo]" + Environment.NewLine + exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dtable) Then dtable.Dispose()
        End Try
    End Sub
    Private Sub SignIn()
        If Me.TAB_CTRL.SelectedTabPageIndex = 2 Then
            If Me.ValidateUserPassword Then
                ' Both links are disabled and the form is repainted so they show as inactive while
                ' the main form loads.
                Me.HlnkSignIn.Enabled = False
                Me.HlnkCancel.Enabled = False
                Me.Refresh()
                Me.LoadMainMDI()
            Else
                With Me.TXT_USER_PASS
                    .Focus()
                    .SelectAll()
                End With
            End If
        End If
    End Sub
    Private Function ValidateUserPassword() As Boolean
        Dim ret_bool As Boolean = False
        Dim User As New GARRETRA.Core.Users()
        ' The check is done by Users.ValidatePassword using the combo text as the login name.
        ret_bool = User.ValidatePassword(CMB_USERS.Text, Me.TXT_USER_PASS.Text)
        User = Nothing
        Return ret_bool
    End Function
    Private Sub HlnkConnectDb_Click(sender As Object, e As EventArgs) Handles HlnkConnectDb.Click
        Me.ConnectToServer()
    End Sub
    Private Sub HLnkCloseConnect_Click(sender As Object, e As EventArgs) Handles HLnkCloseConnect.Click
        Me.CloseMe(True)
    End Sub
    Private Sub XTRA_STARTUP_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        'connect [F8]
        If (Not e.Shift) And (Not e.Control) And (Not e.Alt) And e.KeyCode = Keys.F8 Then Me.ConnectToServer()
        'close [F9]
        If (Not e.Shift) And (Not e.Control) And (Not e.Alt) And e.KeyCode = Keys.F9 Then Me.CloseMe(True)
    End Sub
    Private Sub HlnkSignIn_Click(sender As Object, e As EventArgs) Handles HlnkSignIn.Click
        Me.SignIn()
    End Sub
    Private Sub HlnkCancel_Click(sender As Object, e As EventArgs) Handles HlnkCancel.Click
        Me.CloseMe(True)
    End Sub
    Private Sub TXT_USER_PASS_TextChanged(sender As Object, e As EventArgs) Handles TXT_USER_PASS.TextChanged
        ' The sign-in link is enabled only when the password has at least one non-whitespace
        ' character.
        HlnkSignIn.Enabled = TXT_USER_PASS.Text.Trim().Length > 0
    End Sub
    Private Sub TXT_USER_PASS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TXT_USER_PASS.Validating
        ' When focus leaves the password box with a valid password, sign-in starts automatically;
        ' SignIn then checks the password a second time. An invalid password only sets ErrorText
        ' and does not cancel the event, so focus can still leave the box.
        If ValidateUserPassword() Then
            Me.TXT_USER_PASS.ErrorText = String.Empty
            Me.SignIn()
        Else
            Me.TXT_USER_PASS.ErrorText = "Invalid password"
        End If
    End Sub
End Class
