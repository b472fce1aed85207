' Runs the Final Ledger form's startup, layout discovery and shutdown. The constructor opens a
' MySQL connection that the rest of the form uses until CloseMe closes it. XtraShow stores the
' company and user, then SetCtrls fills the date range, the account, group and company pickers,
' and both layout combos before the form is shown. Each layout combo lists the .repx files in its
' folder under the application directory, behind a blank first entry, and preselects the stored
' default when that file is present. Closing the form disposes the report objects and the ledger
' table and closes the connection.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSplashScreen
Imports System.IO

Partial Public Class frmFinalLedger
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents SCMNGR As DevExpress.XtraSplashScreen.SplashScreenManager

#Region "Declarations"
    Private _LayOutPath As String = ""
    Private _CompanyID As Integer = 0
    Private _UserID As Integer = 0
    Private _INDEX_PREVIEW As Boolean = False
    ''' <summary>
    ''' In-memory table named "LEDGER"; CloseMe disposes it when the form closes.
    ''' </summary>
    Private DTBLE_LEDGER As New DataTable("LEDGER")
    Private _Validator As New Validators.verify
    Private _Common As New ControlBindings
    Private _COMNFUNC As New comfunc
#End Region

    Public Sub New(ByVal databasename As String)
        MyBase.New()
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' The connection is opened here and stays open for the form's lifetime, because SetCtrls
        ' and both layout loaders query through it.
        _CONN.Open()
    End Sub
    Public Sub XtraShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        Me.MdiParent = parant
        Me.Text = "Final Ledger"
        _LayOutPath = My.Application.Info.DirectoryPath & "\Reports\FLedger"
        _IndxLayOutPath = My.Application.Info.DirectoryPath & "\Reports\LIndex"
        ' Company and user must be stored before SetCtrls runs, because every lookup below filters
        ' by them.
        _CompanyID = CompanyID
        _UserID = UserID
        ' Controls are filled before Show, so the form never appears with empty lists.
        Call SetCtrls()
        Me.Show()
    End Sub
    Private Sub SetCtrls()
        Try

            CMB_PARTY_TYPE.SelectedIndex = 0
            ' The default date range is the company's period start and end, read through the open
            ' connection.
            Me.txtFrom.Text = _Validator.GetCompanyPediodStart(_CompanyID, _CONN)
            Me.txtTo.Text = _Validator.GetCompanyPediodEnd(_CompanyID, _CONN)
            Call _Common.SetAccountLookUp(Me.lupAccount, Enumerations.ACCOUNTTYPES.ALL, _CompanyID, _CONN)
            Call _Common.SetAccountGroupCheckedCmbList(Me.cmbGroups, _CONN)
            Call _Common.SetCompanyCheckedCmbList(Me.cmbCompany, _CompanyID, _CONN, _UserID)
            ' Both controls start disabled.
            Me.lupAccount.Enabled = False : Me.btnIndex.Enabled = False
            ' Any error in the steps above skips both layout loaders, and the catch shows a
            ' warning with the method name as prefix.
            Call AddLayouts()
            Call AddIndexLayouts()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Sub
    Private Sub AddLayouts()
        Dim _DirectoryInfo As IO.DirectoryInfo = Nothing
        Dim files() As IO.FileInfo = Nothing
        With cmbLayouts.Properties.Items
            Try
                .BeginUpdate()
                .Clear()
                ' The blank first entry lets the user choose no layout, and it is the fallback
                ' selection.
                .Add("")
                _DirectoryInfo = New IO.DirectoryInfo(_LayOutPath)
                If _DirectoryInfo.Exists Then
                    files = _DirectoryInfo.GetFiles("*.repx", IO.SearchOption.TopDirectoryOnly)
                    If files.Length > 0 Then
                        For itr As Integer = 0 To files.Length - 1
                            .Add(files(itr).Name)
                        Next
                    End If
                Else
                    ' A missing folder is created, and the list keeps only the blank entry.
                    _DirectoryInfo.Create()
                End If
                ' The stored default is looked up with the code -23, while the index list uses
                ' -22. For example, a default of "A.repx" is selected only if A.repx was found
                ' above. Otherwise index 0, the blank entry, is chosen.
                Dim _LayOut As String = _COMNFUNC.GetDefaultPrintFormat(-23, _CompanyID, _CONN, "WIN", -1, True)
                If _LayOut.Trim.Length > 0 Then
                    If .Contains(_LayOut) Then
                        Me.cmbLayouts.Text = _LayOut
                    Else
                        Me.cmbLayouts.SelectedIndex = 0
                    End If
                Else
                    Me.cmbLayouts.SelectedIndex = 0
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[AddLayouts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                .EndUpdate()
                files = Nothing
                _DirectoryInfo = Nothing
            End Try
        End With
    End Sub
    Private Sub AddIndexLayouts()
        Dim _DirectoryInfo As IO.DirectoryInfo = Nothing
        Dim files() As IO.FileInfo = Nothing
        With cmbIndexLayout.Properties.Items
            Try
                ' When the index folder is missing, it is created and the combo is neither cleared
                ' nor refilled.
                If IO.Directory.Exists(_IndxLayOutPath) Then
                    .BeginUpdate()
                    .Clear() : .Add("")
                    _DirectoryInfo = New IO.DirectoryInfo(_IndxLayOutPath)
                    If _DirectoryInfo.Exists Then
                        files = _DirectoryInfo.GetFiles("*.repx", IO.SearchOption.TopDirectoryOnly)
                        If files.Length > 0 Then
                            For itr As Integer = 0 To files.Length - 1
                                .Add(files(itr).Name)
                            Next
                        End If
                    Else
                        _DirectoryInfo.Create()
                    End If
                    ' Same default rule as AddLayouts, but with the code -22.
                    Dim _LayOut As String = _COMNFUNC.GetDefaultPrintFormat(-22, _CompanyID, _CONN, "WIN", -1, True)
                    If _LayOut.Trim.Length > 0 Then
                        If .Contains(_LayOut) Then
                            Me.cmbIndexLayout.Text = _LayOut
                        Else
                            Me.cmbIndexLayout.SelectedIndex = 0
                        End If
                    Else
                        Me.cmbIndexLayout.SelectedIndex = 0
                    End If
                Else
                    IO.Directory.CreateDirectory(_IndxLayOutPath)
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[AddIndexLayouts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                .EndUpdate()
                files = Nothing
                _DirectoryInfo = Nothing
            End Try
        End With
    End Sub
    Private Sub CloseMe()
        Try

            ' Report objects may never have been built, so each one is disposed only if it exists.
            If Not IsNothing(_finalLedger) Then _finalLedger.Dispose()
            If Not IsNothing(_xr_LIndex) Then _xr_LIndex.Dispose()
            DTBLE_LEDGER.Dispose()
            _Common = Nothing : _Services = Nothing : _COMNFUNC = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                ' State converts to True for any state other than Closed, so the connection is
                ' closed whenever it is not already closed.
                If _CONN.State Then _CONN.Close()
            End If
        End Try
    End Sub
    Private Sub frmCofirmac_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
    Private Sub frmCofirmac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Shortcuts act only without Ctrl and Shift: F5 runs Show and F9 runs Close. Ctrl+P alone,
        ' with no Shift, triggers Print.
        If Not e.Control And Not e.Shift And e.KeyCode = Keys.F5 Then btnShow.PerformClick()
        If Not e.Control And Not e.Shift And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        If e.Control And Not e.Shift And e.KeyCode = Keys.P Then btnPrint.PerformClick()
    End Sub
    Private Sub frmCofirmac_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtFrom_Enter(sender As Object, e As EventArgs) Handles txtFrom.Enter, txtTo.Enter
        ' Entering either date box sends the caret to the start of the text.
        SendKeys.Send("{HOME}")
    End Sub

End Class
