' Builds the list form in two steps: New creates the helpers and opens a MySQL connection for the
' named database, then XShow stores the company and user ids, sets the MDI parent and shows the
' form only if SetCtrls succeeds.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraBars


Partial Public Class xtraMillPendlst
        Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    Public Sub New(ByVal databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        common = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' The connection stays open for the form's use, and a failed connect throws here, before
        ' XShow can run.
        _CONN.Open()
    End Sub
    Public Sub XShow(parant As Form, companyid As Integer, ByVal UserID As Integer)
        Me.Text = "Mill Outstanding List"
        _COMPANYID = companyid
        Me.MdiParent = parant
        _USERID = UserID
        ' If SetCtrls returns False, the form is closed instead of shown.
        If SetCtrls() Then
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub
End Class
