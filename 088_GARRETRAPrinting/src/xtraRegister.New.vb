' Builds the register form for a named database, creating its helpers and opening a MySQL
' connection kept in a field.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraBars
Imports GARRETRA.Printer
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DevExpress.Data.Filtering
Imports GARRETRA.Tools
Imports DevExpress.XtraEditors.Repository
Partial Public Class xtraRegister
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _reportTble = New DataTable
        _Validator = New GARRETRA.Validators.verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMMN = New GARRETRA.Common.ControlBindings()
        _COMNFUNC = New GARRETRA.Common.comfunc()
        ' Depends on _Services from the line above for its connection string, so that line must
        ' run first.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' If Open throws, the constructor fails and no form is created.
        _CONN.Open()
    End Sub

End Class
