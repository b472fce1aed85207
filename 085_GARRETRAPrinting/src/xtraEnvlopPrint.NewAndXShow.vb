' Sets up an envelope-printing form that runs as a child window of an MDI parent. The constructor
' builds a fetch service from a database name and opens a MySQL connection with that service's
' connection string. The caller then calls xShow, which attaches the parent, stores the company id
' and nature, sets the title, calls SetCtrls and shows the form.
#Region "Imports"
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports GARRETRA.Common
Imports C1.Win.C1Input
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors.Repository
Imports System.Drawing
Imports GARRETRA.Validator.Interface
Imports MySql.Data.MySqlClient
Imports GARRETRA.Agency.Lister
#End Region

Partial Public Class xtraEnvlopPrint
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
    ''' <summary>
    ''' Stays 0 until xShow assigns the caller's company id.
    ''' </summary>
    Private _COMPANYID As Integer = 0
    Private _COMN_CTRLS As New GARRETRA.Common.ControlBindings
    Private _COMN_FUNC As New GARRETRA.Common.comfunc
    Private _reportTble As New DataTable

    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager
#End Region

#Region "Constructor"
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' The connection is opened in the constructor, so a connection failure is raised before
        ' xShow can run.
        _CONN.Open()
    End Sub

#End Region

#Region "INITIALIZE MODULE"

    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal conature As String)
        MdiParent = parant
        ' The company id and nature are stored before SetCtrls and Show run, so both values are
        ' already set during those calls.
        _COMPANYID = pCompanyID
        _COMNATURE = conature
        Me.Text = "Print Envelope"
        Call SetCtrls()
        Show()
    End Sub

#End Region

End Class
