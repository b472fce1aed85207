' Creates the form's helper objects and a fetch service for the given database, then opens a MySQL
' connection from that service's connection string and keeps it in _CONN; if creating or opening
' it throws, the error is shown and CloseMe is called.
Imports MySql.Data.MySqlClient.MySqlConnection
Imports MySql.Data.MySqlClient.MySqlCommand
Imports MySql.Data.MySqlClient.MySqlDataAdapter
Imports MySql.Data.MySqlClient.MySqlDataReader
Imports MySql.Data.MySqlClient

Imports GARRETRA.Common
Imports GARRETRA.Validators

Imports RaldaDor

Imports System.IO.File
Imports System.Transactions

Imports System.Net.Mail
Imports System.Net.Mime

Imports System.ComponentModel
Imports Newtonsoft

Imports System.Web.HttpUtility

Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports DevExpress.Export

Imports DevExpress.Charts.Native
Imports Newtonsoft.Json

Imports Microsoft.Win32

Partial Public Class xtrarRconcileGSTR2
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Built from the application's own folder, so reports are looked up in its Reports\GSTR2RECON
    ''' subfolder.
    ''' </summary>
    Private _ReportPath As String = My.Application.Info.DirectoryPath & "\Reports\GSTR2RECON"
    Private _ReportTag As Integer = -3695

    Sub New(ByVal databasename As String)

        ' This call is required for designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMON = New GARRETRA.Common.comfunc
        _VALIDATOR = New GARRETRA.Validators.verify

        _CTRLBIND = New GARRETRA.Common.ControlBindings
        ' Must exist before the connection below, which takes its connection string.
        _Services = New RaldaDor.Services.Fetch(databasename)

        Try

            _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()

        Catch myerror As Exception
            ' The "[Connection Open]" prefix tells the user which step failed.
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & myerror.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
            Exit Sub
        End Try

    End Sub

End Class
