' Shows a modal login dialog that decides whether the caller may go on, limited to the user type
' set beforehand. Callers set SET_USER_TYPE and, if they like, SET_CURRENT_USER_ID, then call
' LoadMeNow. LoadMeNow opens a MySQL connection through Server and then either skips the dialog or
' blocks in ShowDialog. btn_login_Click checks the name with Users.ValidateUser, then the password
' with ValidatePassword, and sets LOGGED, which LoadMeNow returns. CloseMe releases Users, the
' form and the Server connection, whether the dialog closes or is skipped.
Imports MySql.Data.MySqlClient

Public Class uLoginfrm

    ''' <summary>
    ''' Result handed back by LoadMeNow; it becomes True only after a successful name and password
    ''' check or when the prompt is skipped.
    ''' </summary>
    Private LOGGED As Boolean
    Private CURRENT_USER_ID As Integer
    Private USER_TYPE As Annals.USER_TYPE_ENUM
    Private uServer As Server
    Private uUsers As Users
    Private CONN As MySqlConnection
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LOGGED = False
        uServer = New Server("defaultsas")
        uUsers = New Users
        ' With these defaults, LoadMeNow always shows the dialog, because a user id of 0 never
        ' takes the skip path.
        USER_TYPE = Annals.USER_TYPE_ENUM.ALL
        CURRENT_USER_ID = 0
    End Sub
    Public WriteOnly Property SET_USER_TYPE() As Annals.USER_TYPE_ENUM
        Set(ByVal value As Annals.USER_TYPE_ENUM)
            USER_TYPE = value
        End Set
    End Property
    Public WriteOnly Property SET_CURRENT_USER_ID() As Integer
        Set(ByVal value As Integer)
            CURRENT_USER_ID = value
        End Set
    End Property
    ''' <summary>
    ''' ShowDialog blocks until the form closes, so LOGGED is read only after btn_login_Click or
    ''' btn_cancel_Click has set it.
    ''' </summary>
    Public Function LoadMeNow(ByVal parant As Form) As Boolean
        Me.Text = My.Application.Info.Title & " - Authentication required"
        lbl_app.Text = My.Application.Info.Title
        Select Case USER_TYPE
            Case Annals.USER_TYPE_ENUM.ADMINISTRATORS
                lbl_user_type.Text = "Only Administrators can login here"
            Case Annals.USER_TYPE_ENUM.MANAGERS
                lbl_user_type.Text = "Only Managers can login here"
            Case Annals.USER_TYPE_ENUM.OPERATORS
                lbl_user_type.Text = "Only Operators can login here"
            Case Annals.USER_TYPE_ENUM.SUPERVISORS
                lbl_user_type.Text = "Only Supervisors can login here"
            Case Annals.USER_TYPE_ENUM.ALL
                lbl_user_type.Text = "All users can login here"
            Case Annals.USER_TYPE_ENUM.GARRETRA
                lbl_user_type.Text = "Only GARRETRA Software Vendors can login here"
        End Select
        ' Must come before UserLoginRequired, which queries through CONN.
        CONN = uServer.CreateConnection
        LOGGED = False
        ' An id of 0 means no known current user, so the prompt is always shown.
        If CURRENT_USER_ID = 0 Then
            Me.ShowDialog(parant)
        Else
            If UserLoginRequired(CURRENT_USER_ID) Then
                Me.ShowDialog(parant)
            Else
                ' Skip path: the form is released without ever being shown, and LOGGED is set
                ' afterwards so True is returned.
                CloseMe()
                LOGGED = True
            End If
        End If
        Return LOGGED
    End Function
    ''' <summary>
    ''' Returns False, meaning no prompt, when any type may log in or when the stored utype is
    ''' ADMINISTRATORS or GARRETRA after trimming and upper-casing. For example, " garretra "
    ''' becomes "GARRETRA" and gives False. A missing row, a null utype or any exception gives True,
    ''' so failures fall back to showing the dialog.
    ''' </summary>
    Private Function UserLoginRequired(ByVal userid As Integer) As Boolean
        Dim retval As Boolean = True
        Dim sql As String = ""
        Dim str_ut As String = ""
        Dim MySqlReader As MySqlDataReader = Nothing
        Try
            If USER_TYPE = Annals.USER_TYPE_ENUM.ALL Then
                retval = False
                Exit Try
            End If
            sql = "SELECT utype FROM `usermster` WHERE (`usermster`.uid = @uid);"
            Using MySqlCommand As New MySqlCommand(sql, CONN)
                MySqlCommand.Parameters.AddWithValue("@uid", userid)
                MySqlReader = MySqlCommand.ExecuteReader()
                ' If several rows match, the last non-null utype read is the one used.
                While MySqlReader.Read
                    If Not MySqlReader.IsDBNull(0) Then
                        str_ut = MySqlReader.GetString("utype")
                    End If
                End While
                If MySqlReader.IsClosed = False Then MySqlReader.Close()
            End Using

            str_ut = str_ut.ToUpper.Trim
            If str_ut.Length > 0 Then
                If str_ut = "ADMINISTRATORS" Or str_ut = "GARRETRA" Then
                    retval = False
                Else
                    retval = True
                End If
            Else
                retval = True
            End If
        Catch ex As Exception
            retval = True
            Exit Try
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' The Finally block closes and disposes the Server even if disposing Users or the form throws;
    ''' those exceptions are swallowed. The method runs from FormClosing after a shown dialog and
    ''' directly on the skip path.
    ''' </summary>
    Private Sub CloseMe()
        Try
            uUsers.Dispose()
            Me.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            uServer.CloseConnection()
            uServer.Dispose()
        End Try
    End Sub
    Private Sub uLoginfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub uLoginfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F8 and F9 act as keyboard shortcuts for Login and Cancel.
        If e.KeyCode = Keys.F8 Then btn_login.PerformClick()
        If e.KeyCode = Keys.F9 Then btn_cancel.PerformClick()
    End Sub
    Private Sub uLoginfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        LOGGED = False
        Me.Close()
    End Sub
    Private Sub btn_cancel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Enter, _
                                                                                            btn_login.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_cancel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Leave, _
                                                                                            btn_login.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub
    Private Sub txt_u_name_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_u_name.Enter, _
                                                                                              txt_u_pass.Enter
        CType(sender, TextBox).SelectAll()
    End Sub
    Private Sub btn_login_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_login.Click
        ' Suffix added to the error messages, naming the required user type; it is empty when all
        ' types are allowed.
        Dim vsg As String = ""
        Try
            Select Case USER_TYPE
                Case Annals.USER_TYPE_ENUM.ALL
                    vsg = ""
                Case Annals.USER_TYPE_ENUM.ADMINISTRATORS
                    vsg = "Administrators login required."
                Case Annals.USER_TYPE_ENUM.MANAGERS
                    vsg = "Managers login required."
                Case Annals.USER_TYPE_ENUM.OPERATORS
                    vsg = "Operators login required."
                Case Annals.USER_TYPE_ENUM.GARRETRA
                    vsg = My.Application.Info.Title & " vendor login required."
                Case Annals.USER_TYPE_ENUM.SUPERVISORS
                    vsg = "Supervisors login required."
            End Select
            Me.Cursor = Cursors.WaitCursor
            ' Only the exact result "USER_OK" moves on to the password check; any other string is
            ' reported as an invalid user name.
            Select Case uUsers.ValidateUser(txt_u_name.Text, "", "", False, USER_TYPE)
                Case "USER_OK"
                    If uUsers.ValidatePassword(txt_u_name.Text, txt_u_pass.Text) Then
                        LOGGED = True
                        ' Closing here ends ShowDialog in LoadMeNow, which then returns True.
                        Me.Close()
                        Exit Try
                    Else
                        LOGGED = False
                        MessageBox.Show("Invalid Password. " & vsg, My.Application.Info.Title & " - User Authentication", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txt_u_pass.Focus()
                    End If
                Case Else
                    LOGGED = False
                    MessageBox.Show("Invalid User name. " & vsg, My.Application.Info.Title & " - User Authentication", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_u_name.Focus()
            End Select
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub txt_u_name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_u_name.KeyPress
        ' Pressing Enter in the name box moves focus onward with a simulated Tab, as if Tab had
        ' been pressed.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txt_u_name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_u_name.TextChanged
        ' Each TextChanged handler looks only at its own box, so the Login button follows
        ' whichever box was edited last.
        btn_login.Enabled = txt_u_name.Text.Trim.Length > 0
    End Sub
    Private Sub txt_u_pass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_u_pass.KeyPress
        ' Pressing Enter in the password box submits the login.
        If Asc(e.KeyChar) = 13 Then btn_login.PerformClick()
    End Sub
    Private Sub txt_u_pass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_u_pass.TextChanged
        btn_login.Enabled = txt_u_pass.Text.Trim.Length > 0
    End Sub

End Class
