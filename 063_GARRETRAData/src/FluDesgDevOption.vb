' Hosts developer maintenance tools behind a daily passcode, sharing one MySQL connection that the
' constructor opens. XShow must run next: it stores the company id, collapses and disables the
' accordion menu, and shows the form. A matching passcode enables the menu. Most menu items then
' place a singleton page in FormContainer and bring it to the front; the reset and remove items
' instead run SQL batches on the shared connection. CloseMe clears those page instances and
' disposes the connection when the form closes or the connection fails to open.
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Navigation
Public Class FluDesgDevOption
    ''' <summary>
    ''' Opened once in the constructor and handed to each page the first time that page is added, so
    ''' every page works on this same connection until CloseMe disposes it.
    ''' </summary>
    Private MySqlConn As MySqlConnection
    Private Services As RaldaDor.Services.Fetch
    Private ComnFunc As GARRETRA.Common.comfunc
    Private CtrlBinding As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Set only by XShow and passed only to the accrual-posting page.
    ''' </summary>
    Private company_id As Integer
    Public Sub New(ByVal database As String)
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch(database)
        ComnFunc = New GARRETRA.Common.comfunc
        CtrlBinding = New GARRETRA.Common.ControlBindings
        Try
            'Connection
            MySqlConn = New MySqlConnection(Services.GetConnectionString)
            MySqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a failed open the form disposes itself here, which is why XShow checks IsDisposed
            ' before doing anything.
            CloseMe()
        End Try
    End Sub
    Public Sub XShow(ByVal parent As Form, ByVal CompanyID As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "GARRETRA Developer Options"
        Me.company_id = CompanyID
        ' The menu stays collapsed and unusable until Btn_PassCode_Click accepts the passcode.
        AccordionCtrl.OptionsMinimizing.State = AccordionControlState.Minimized
        AccordionCtrl.Enabled = False
        CheckDefaultValues()
        Me.Show(parent)
        Txt_PassCode.SelectAll()
        Txt_PassCode.Focus()
    End Sub
    Private Sub CheckDefaultValues()
        ' Only offered when a master password exists; the remove handler disables it again after
        ' it succeeds.
        AcCtrl_RemoveMstPass.Enabled = ComnFunc.IsMasterPasswordSet(MySqlConn) = True
    End Sub
    Private Sub CloseMe()
        Try
            Services = Nothing
            ComnFunc = Nothing
            CtrlBinding = Nothing

            ' Clears the shared instance of every page, each of which may have been given this
            ' form's connection.
            ucBlank.instance = Nothing
            ucDelALPosting.instance = Nothing
            ucCleanData.instance = Nothing
            uceInvEWBCounter.instance = Nothing
            ucSQLEditor.instance = Nothing
            uceWhatsAppSettings.instance = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' Runs even when Dispose throws, and exceptions in the Try are discarded, so the
            ' connection is disposed on every path.
            If Not IsNothing(MySqlConn) Then
                MySqlConn.Dispose()
            End If
        End Try
    End Sub
    Private Sub FluDesgDevOption_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub ACtrl_AddRemoveALPost_Click(sender As Object, e As EventArgs) Handles ACtrl_AddRemoveALPost.Click
        ' Connection and company id are assigned only on the first add; later clicks just bring
        ' the existing page forward.
        If Not FormContainer.Controls.Contains(ucDelALPosting.instance) Then
            ucDelALPosting.instance.MySqlConnection = MySqlConn
            ucDelALPosting.instance.CompanyID = company_id
            FormContainer.Controls.Add(ucDelALPosting.instance)
        End If
        ucDelALPosting.instance.BringToFront()
    End Sub
    Private Sub ACtrl_CleanDb_Click(sender As Object, e As EventArgs) Handles AcCtrl_CleanDB.Click
        If Not FormContainer.Controls.Contains(ucCleanData.instance) Then
            ucCleanData.instance.MySqlConnection = MySqlConn
            FormContainer.Controls.Add(ucCleanData.instance)
        End If
        ucCleanData.instance.BringToFront()
    End Sub
    Private Sub Btn_PassCode_Click(sender As Object, e As EventArgs) Handles Btn_PassCode.Click
        Dim Pass As String = Txt_PassCode.Text
        ' The expected code is a fixed prefix followed by today's month and day, so on 5 March the
        ' suffix is "0305" and yesterday's code no longer matches.
        Dim ConstPass As String = "<DEV_PASSCODE_PREFIX>" & Now.Date.ToString("MMdd")
        If Pass = ConstPass Then
            AccordionCtrl.Enabled = True
            ' On success the menu is expanded to 320 pixels, the text colour is reset from red,
            ' and the blank page is shown.
            AccordionCtrl.OptionsMinimizing.State = AccordionControlState.Normal
            AccordionCtrl.Width = 320
            Txt_PassCode.ForeColor = Color.FromArgb(72, 70, 68)
            LoadBlankPage()
        Else
            Txt_PassCode.ForeColor = Color.Red
            Txt_PassCode.Focus()
        End If
    End Sub
    Private Sub LoadBlankPage()
        If Not FormContainer.Controls.Contains(ucBlank.instance) Then
            FormContainer.Controls.Add(ucBlank.instance)
        End If
        ucBlank.instance.BringToFront()
    End Sub
    Private Sub ACtrl_ResetUserMst_Click(sender As Object, e As EventArgs) Handles ACtrl_ResetUserMst.Click
        Dim Qry As String = ""

        ' Puts the blank page in front so no tool page stays visible behind the confirmation.
        LoadBlankPage()

        ' The second button, No, is the default, so pressing Enter cancels.
        Dim ret As DialogResult = XtraMessageBox.Show("Are you sure you want to reset user master to default?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If ret = Windows.Forms.DialogResult.Yes Then
            ' All statements are sent as one batch: both user tables are emptied, then the master
            ' is rebuilt with only uid 1 and uid 2.
            Qry = "delete from defaultsas.usermster; commit;"
            Qry = Qry & "delete from defaultsas.usersub; commit;"
            Qry = Qry & "insert into defaultsas.usermster (uid,uname,ulogname,ulogpass,uimage,utype,sysuser) values (1,'GARRETRA','garretra','<ENCRYPTED_SYSTEM_USER_PASSWORD>','garretra.png','GARRETRA','1'); commit;"
            Qry = Qry & "insert into defaultsas.usermster (uid,uname,ulogname,ulogpass,uimage,utype,sysuser) values (2,'ADMIN','admin','<ENCRYPTED_ADMIN_PASSWORD>','admin.png','ADMINISTRATORS','0'); commit;"
            If ComnFunc.ExecuteQry(Qry, MySqlConn) = True Then
                XtraMessageBox.Show("Process has been finished successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub ACtrl_GSTINHitCounter_Click(sender As Object, e As EventArgs) Handles ACtrl_GSTINHitCounter.Click
        Dim ovrSplash As IOverlaySplashScreenHandle = Nothing

        LoadBlankPage()
        Dim Cnt As Integer = 0
        Dim Msg As String = ""
        ' The overlay covers the form during the web-service call and is closed before any message
        ' box appears.
        ovrSplash = ComnFunc.ShowProgressPanel(Me)
        Dim objLic As New GARRETRA.License.WebService
        Cnt = objLic.GetGSTINAPITotalHitCount(Msg)
        ComnFunc.CloseProgressPanel(ovrSplash)
        ' A blank Msg after the call is treated as success and the count is shown; otherwise Msg
        ' itself is shown.
        If Msg.Trim.Length = 0 Then
            XtraMessageBox.Show("Total " & Cnt.ToString() & " GSTIN search hit(s).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            XtraMessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        objLic = Nothing
    End Sub
    Private Sub ACtrl_SQLEditor_Click(sender As Object, e As EventArgs) Handles ACtrl_SQLEditor.Click
        If Not FormContainer.Controls.Contains(ucSQLEditor.instance) Then
            ucSQLEditor.instance.MySqlConnection = MySqlConn
            FormContainer.Controls.Add(ucSQLEditor.instance)
        End If
        ucSQLEditor.instance.BringToFront()
    End Sub

    Private Sub AcCtrl_RemoveMstPass_Click(sender As Object, e As EventArgs) Handles AcCtrl_RemoveMstPass.Click
        Dim Qry As String = ""

        LoadBlankPage()

        Dim ret As DialogResult = XtraMessageBox.Show("Are you sure you want to remove master password?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If ret = Windows.Forms.DialogResult.Yes Then
            ' No WHERE clause, so the master password is cleared on every row of the table.
            Qry = "update defaultsas.comapnytypemaster set mstpass=''; commit;"
            If ComnFunc.ExecuteQry(Qry, MySqlConn) = True Then
                XtraMessageBox.Show("Master password removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                AcCtrl_RemoveMstPass.Enabled = False
            End If
        End If
    End Sub

    Private Sub ACtrl_ExtendEWB_Click(sender As Object, e As EventArgs) Handles ACtrl_ExtendEWB.Click
        ' Same add-once, bring-to-front pattern as the other pages; only the connection is passed.
        If Not FormContainer.Controls.Contains(uceInvEWBCounter.instance) Then
            uceInvEWBCounter.instance.MySqlConnection = MySqlConn
            FormContainer.Controls.Add(uceInvEWBCounter.instance)
        End If
        uceInvEWBCounter.instance.BringToFront()
    End Sub

    Private Sub ACtrl_WAppSettings_Click(sender As Object, e As EventArgs) Handles ACtrl_WAppSettings.Click
        If Not FormContainer.Controls.Contains(uceWhatsAppSettings.instance) Then
            uceWhatsAppSettings.instance.MySqlConnection = MySqlConn
            FormContainer.Controls.Add(uceWhatsAppSettings.instance)
        End If
        uceWhatsAppSettings.instance.BringToFront()
    End Sub
End Class
