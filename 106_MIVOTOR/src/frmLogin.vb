Imports Account
Imports System.Data.SqlClient
Imports Sysmanage

Public Class frmLogin
    Dim iDateDiff As Int32

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        PerformOKClick()
    End Sub

    Private Sub PerformOKClick()
        Dim sSQL As String
        Dim odCursor As sqlCursor
        Dim Valid As Boolean = True
        Dim bFound As Boolean = False
        Dim cMaxDate As String = ""
        Dim bGranted As Boolean = False
        Try
            bFound = False

            sSQL = " select username, password, UserId from usermst " & _
                        " where username = " & V2C(oUserName.Value)

            odCursor = odDatabase.SqlCursor(sSQL)
            If odCursor.RecordCount = 0 Then
                MessageBox.Show("Invalid Username" & vbCrLf & "Authentication Failed", "Big Solution")
                Valid = False
                oUserName.Focus()
            Else
                oUserName.Cargo = odCursor("UserId")
            End If
            odCursor.Close()

            sSQL = " select username, password, UserId from usermst " & _
                   " where username = " & V2C(oUserName.Value) & _
                    " And Password= " & V2C(oPassword.Value)

            odCursor = odDatabase.SqlCursor(sSQL)
            If odCursor.RecordCount = 0 Then

                MessageBox.Show("Invalid Password " & vbCrLf & "Authentication Failed", "Big Solution")
                Valid = False
                oPassword.Focus()
            Else
                oUserName.Cargo = odCursor("UserId")
            End If
            odCursor.Close()

            If Valid Then
                ' At This point We Grant access to the User.
                ' So we Add Un and USerId to the LogInfo Text Object and display it as the USername.
                bGranted = True
                oLogInFo.Text = oUserName.Value
                cUserName = oUserName.Value
                nUserId = oUserName.Cargo
                oUserInfo = New UserInfo
                ' Rebuild the Menu item  based on the user access rights.
                Dim oReBuild As New ReBuildMenuSystem
                oReBuild.RegenerateMenuSystem(oUserName.Cargo)
                ' Hide the LOgin form
                Me.Visible = False
                MainForm.Activate()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
            If bGranted Then
                Me.Visible = False
                MainForm.Activate()
            End If
        End Try

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub

    Private Sub frmLogin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Application.Exit()
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim odUserCursor As sqlCursor
        Dim sSQL As String
        Dim nId As Int32
        Dim oSql As New SqlStatement

        Try
            sSQL = " Select * from UserMst "
            odUserCursor = odDatabase.SqlCursor(sSQL)

            If odUserCursor.RecordCount = 0 Then
                ' If UserMst is empty then
                ' Add The Administrator to the Usermst and the system will be built with all the 
                ' rights for this administrator.
                ' after that you will have to add user master and create the rigths via the User Security Form.
                nId = GetnewId()
                Dim dtype As UpdtType = 1
                oSql.AddField("UserId", nId, 0, UpdtType.NONE, "")
                oSql.AddField("Username", "ADMIN", 0, UpdtType.NONE, "")
                oSql.PrepareStatment(True, "UserMst", "")
                oSql.Execute(odDatabase)

                oUserName.Text = "ADMIN"
                ' Exit the Login Form
                ' For security Reasons We do not need to Automatically Log
                ' the Administrator.
            End If
            odUserCursor.Close()
            odUserCursor = Nothing
            SetLoginMessage()
            oPassword.PasswordChar = "●"c
            oPassword.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub oPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Enter Then
            PerformOKClick() ' This will launch the validation and access rights to the diferent screens.
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FocusToControl()
        lblUNamePass.Visible = True
        oUserName.Focus()
        oUserName.SelectAll()
    End Sub

    Private Sub SetLoginMessage()
        If DateDiff(DateInterval.Minute, CDate(Format(Now, "yyyy/MM/dd HH:mm")), CDate(Format(Now, "yyyy/MM/dd") + " 12:00"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
            lblLoginMsg.Text = "Good Morning"
        ElseIf DateDiff(DateInterval.Minute, CDate(Format(Now, "yyyy/MM/dd HH:mm")), CDate(Format(Now, "yyyy/MM/dd") + " 16:00"), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
            lblLoginMsg.Text = "Good Afternoon"
        Else
            lblLoginMsg.Text = "Good Evening"
        End If


    End Sub
End Class
