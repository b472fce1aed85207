' Opens a MySQL connection for the named database when the form is built, and shows the form as an
' MDI child only when SetCtrls reports success, otherwise tearing it down at once. CloseMe
' releases the helper objects and always closes the connection. It is called both directly and
' from the FormClosing handler, which sets a flag first so the form is not disposed while it is
' still closing.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports

Partial Public Class xtraMasterList
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager
    Private _inFormClosing As Boolean

    Sub New(ByVal databasename As String)
        ' THIS CALL IS REQUIRED BY THE DESIGNER.
        InitializeComponent()
        ' ADD ANY INITIALIZATION AFTER THE INITIALIZECOMPONENT() CALL.
        _CONFIG = New GARRETRA.Core.ConfigReader
        _ReportTable = New DataTable
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMMN = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc
        ' The connection stays open for the form's whole lifetime and is closed only in CloseMe.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal compaid As Integer, ByVal coNature As String)
        Me.MdiParent = parant
        _CompanyID = compaid
        ' Keeps the first three characters, uppercased and then trimmed: "company" gives "COM", "
        ' ab" gives "AB".
        _NATURE = Mid(coNature, 1, 3).ToUpper.Trim
        Me.Text = "Account Master List"
        If SetCtrls() = True Then
            LoadLayouts()
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub

    Public Sub CloseMe()
        Try
            _CONFIG = Nothing
            _ReportTable.Dispose()
            _COMMN = Nothing
            _COMNFUNC = Nothing
            _Services = Nothing
            ' Skipped when FormClosing is already running, since closing a non-modal form disposes
            ' it anyway.
            If Not _inFormClosing Then
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            End If
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub xtraVATFrm201_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _inFormClosing = True
        CloseMe()
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Raises FormClosing, which in turn runs CloseMe.
        Me.Close()
    End Sub

End Class
