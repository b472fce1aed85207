' Sets up and shows the detailed stock report window. The constructor resets report state, creates
' helper objects and opens a MySQL connection for the named database, so it must run before xShow,
' which uses that connection. xShow stores the caller's company, menu tag, report path, format
' file and user, titles the form, then loads saved control values into the layout before showing
' it.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports GARRETRA.Messages
Imports DevExpress.Data.Linq.Helpers
Imports DevExpress.Data.Helpers
Partial Public Class xtraProStockDetail
    Inherits DevExpress.XtraEditors.XtraForm

    Private LOADSAVEDCTRLDATA As Boolean

    Private reportTble As DataTable
    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    Sub New(ByVal databasename As String)
        InitializeComponent()

        _COMPANYID = 0
        _REP_TAG = 0
        _USERID = 0
        _REPX_PATH = ""
        _LOADSAVEDCTRLDATA = False
        _reportTble = New DataTable

        _COMN_CTRLS = New GARRETRA.Common.ControlBindings
        _COMN_FUNC = New GARRETRA.Common.comfunc()
        _validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)

        ' The connection string comes from the service built for the given database name.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)

        Me._CONN.Open()

    End Sub

    Sub xShow(ByVal parant As System.Windows.Forms.Form,
              ByVal pCompanyID As Integer, ByVal MenuTag As Integer,
              ByVal pRepFilePath As String, ByVal pFormatFile As String,
              ByVal userid As Integer)

        Me.MdiParent = parant
        _REPX_PATH = pRepFilePath
        _COMPANYID = pCompanyID
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        Me._USERID = userid

        ' A blank or whitespace-only format name falls back to the plain title; for example, "  "
        ' gives "Detailed Stock".
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Detailed Stock - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Detailed Stock"
            TXT_REP_TITLE.Text = "Detailed Stock"
        End If


        ' The flag is raised only while controls are set and saved values are loaded, and is
        ' lowered before the form appears.
        _LOADSAVEDCTRLDATA = True
        Call SetCtrls()
        _COMN_FUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, Me._USERID)
        _LOADSAVEDCTRLDATA = False
        Me.Show()

    End Sub
End Class
