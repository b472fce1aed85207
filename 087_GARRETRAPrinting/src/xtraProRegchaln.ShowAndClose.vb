' Sets up and tears down the Product Register from Challan report form. The constructor builds
' helper objects and opens one MySQL connection that the form keeps for its lifetime. xShow must
' then be called to attach the form to an MDI parent, record the company, user, menu tag and
' report file, and show it. The close button, form closing and a failed control setup all end in
' CloseMe, which disposes the helpers and closes the connection.
Imports GARRETRA.Common
Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports MySql.Data.MySqlClient
Imports GARRETRA.GARRETRAEnumrations


Partial Public Class xtraProRegchaln
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

#Region " User Defined Functions "

    Public Sub New(ByVal databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _reportTble = New DataTable
        _Validator = New GARRETRA.Validators.verify()
        'Initialize Classes
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMN_CTRLS = New GARRETRA.Common.ControlBindings()
        _COMN_FUNC = New GARRETRA.Common.comfunc()
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString())
        ' The connection stays open from here until CloseMe closes it in its Finally block.
        _CONN.Open()

    End Sub

    Public Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer)
        Me.MdiParent = parant
        _COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid

        ' Trim means a format name of only spaces counts as blank and gets the default title.
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Product Register from Challan" + " - " + pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Product Register from Challan"
            TXT_REP_TITLE.Text = "PRODUCT REGISTER"
        End If

        ' Saved control data is loaded and the form shown only when SetCtrls returns True;
        ' otherwise the form is torn down without appearing.
        If SetCtrls() = True Then
            _COMN_FUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID)
            Me.Show()
        Else
            CloseMe()
        End If

    End Sub

    Public Sub CloseMe()

        ' Errors from disposal are caught and ignored, and the Finally block still closes the
        ' connection unless it is already closed.
        Try
            _COMN_FUNC.Dispose()
            _reportTble.Dispose()
            _COMN_CTRLS.Dispose()
            _Services.Dispose()
            Me.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub xtraVATFrm201_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

#End Region

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Close raises FormClosing, whose handler runs CloseMe, so the button needs no cleanup of
        ' its own.
        Me.Close()
    End Sub

End Class
