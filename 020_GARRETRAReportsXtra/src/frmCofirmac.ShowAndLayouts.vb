' Runs an account-confirmation form that opens as an MDI child. The constructor opens a MySQL
' connection that the form keeps for its whole life. XtraShow records the company, user and layout
' folders, then SetCtrls fills the date range, account, group, company and layout pickers. The
' Show button reads data only after ValidateEntry passes, and the radio group decides whether
' groups or a single account must be filled. Closing the form goes through CloseMe, which disposes
' report objects and the ledger table and closes the shared connection last.
Imports GARRETRA.Validators.verify
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common
Imports RaldaDor
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports System.Data.SqlClient
Imports DevExpress.XtraReports.UI

Partial Public Class frmCofirmac
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents SCMNGR As DevExpress.XtraSplashScreen.SplashScreenManager

#Region "GlobalVariable"

    ''' <summary>
    ''' Folder scanned for .repx layouts. It stays empty until XtraShow sets it, so AddLayouts must
    ''' run after XtraShow.
    ''' </summary>
    Private _LayOutPath As String = String.Empty
    ''' <summary>
    ''' Zero until XtraShow assigns it; every lookup and validation here passes it together with the
    ''' shared connection.
    ''' </summary>
    Private _CompanyID As Integer = 0
    Private _UserID As Integer = 0

    ''' <summary>
    ''' Set back to False after each successful Show.
    ''' </summary>
    Private _INDEX_PREVIEW As Boolean = False
    Private DTBLE_LEDGER As New DataTable("LEDGER")
#End Region


    Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Validator = New Validators.verify
        _Common = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc
        _Services = New Services.Fetch(databasename)
        ' The connection opened here stays open across all later calls until CloseMe closes it; if
        ' opening throws, the form is not constructed.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub

    Public Sub XtraShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        Me.MdiParent = parant
        Me.Text = "Account Confirmation"

        ' Both folders sit under the application directory and must be set before SetCtrls, which
        ' reaches AddLayouts.
        _LayOutPath = My.Application.Info.DirectoryPath & "\Reports\ConfrmAc"
        _IndxLayOutPath = My.Application.Info.DirectoryPath & "\Reports\LIndex"
        _CompanyID = CompanyID : _UserID = UserID
        SetCtrls()
        Me.Show()

    End Sub

    Private Sub SetCtrls()
        Try
            Application.DoEvents()

            txtFrom.Text = _Validator.GetCompanyPediodStart(_CompanyID, _CONN)
            txtTo.Text = _Validator.GetCompanyPediodEnd(_CompanyID, _CONN)

            'get all accounts 
            _Common.SetAccountLookUp(lupAccount, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, _CompanyID, _CONN)

            '' add groups 
            _Common.SetAccountGroupCheckedCmbList(cmbGroups, _CONN)

            '' add Companies 
            _Common.SetCompanyCheckedCmbList(cmbCompany, _CompanyID, _CONN, _UserID)

            ' Starts disabled; rbGrp_SelectedIndexChanged enables it only for option index 1.
            lupAccount.Enabled = False

            AddLayouts()
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

        Finally

        End Try
    End Sub

    Private Sub AddLayouts()
        Dim dirInf As DirectoryInfo
        Dim sbDirInf() As FileInfo
        With cmbLayouts.Properties.Items
            Try
                .BeginUpdate()
                .Clear()
                ' The blank first entry is the fallback that index 0 selects below.
                .Add("")
                dirInf = New DirectoryInfo(_LayOutPath)
                Dim defLayout As String
                If (dirInf.Exists) Then
                    sbDirInf = dirInf.GetFiles("*.repx", System.IO.SearchOption.TopDirectoryOnly)
                    If (sbDirInf.Length > 0) Then
                        For s As Integer = 0 To sbDirInf.Length - 1
                            .Add(sbDirInf(s).Name)
                        Next
                    End If
                Else
                    ' A missing folder is created, so the list then holds only the blank entry.
                    dirInf.Create()
                End If

                ' The stored default is matched by file name. For example, a default of "A.repx"
                ' is selected only if that file was listed above; otherwise the blank entry is
                ' chosen.
                defLayout = _COMNFUNC.GetDefaultPrintFormat(enModules.FINANCIALACCOUNTING, _CompanyID, _CONN, "WIN", -1, True)
                If (defLayout.Trim.Length > 0) Then

                    If Not .Contains(defLayout) Then
                        Me.cmbLayouts.SelectedIndex = 0
                        ' Exit Sub still runs Finally, so EndUpdate always pairs with BeginUpdate.
                        Exit Sub
                    End If
                    Me.cmbLayouts.Text = defLayout

                Else
                    Me.cmbLayouts.SelectedIndex = 0
                End If

            Catch ex As Exception
                XtraMessageBox.Show("[AddLayouts]" & vbCrLf & ex.Message, My.Application.Info.Title,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation)
            Finally
                .EndUpdate()
                sbDirInf = Nothing : dirInf = Nothing
            End Try
        End With
    End Sub

    Private Sub CloseMe()
        Try
            _confledger.Dispose()
            If Not IsNothing(_xr_LIndex) Then _xr_LIndex.Dispose()
            DTBLE_LEDGER.Dispose()
            _Common = Nothing
            _Services = Nothing
            _COMNFUNC = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            'just ignore
        Finally
            ' Kept in Finally so the connection is closed even when a Dispose call above throws.
            If Not (IsNothing(_CONN)) Then
                If (_CONN.State <> ConnectionState.Closed) Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub frmCofirmac_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub frmCofirmac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F5 and F9 act only with neither Ctrl nor Shift held; Ctrl+P prints only when Shift is
        ' not held.
        If (e.Control = False And e.Shift = False And e.KeyCode = Keys.F5) Then btnShow.PerformClick()
        If (e.Control = False And e.Shift = False And e.KeyCode = Keys.F9) Then btnClose.PerformClick()
        If (e.Control = True And e.Shift = False And e.KeyCode = Keys.P) Then btnPrint.PerformClick()
    End Sub

    Private Sub frmCofirmac_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrom.Enter, txtTo.Enter
        ' Moves the caret to the start of the date text on entering the box.
        System.Windows.Forms.SendKeys.Send("{HOME}")
    End Sub

#Region "Validation Function -ValidateEntry()-"

    Private Sub rbGrp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGrp.SelectedIndexChanged
        ' Index 0 selects by groups and parties, and index 1 selects a single account. The
        ' controls of the other mode are disabled.
        cmbGroups.Enabled = Me.rbGrp.SelectedIndex = 0 : cmbParties.Enabled = Me.rbGrp.SelectedIndex = 0
        Me.lupAccount.Enabled = Me.rbGrp.SelectedIndex = 1
    End Sub

    Private Sub txtFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFrom.KeyPress, txtTo.KeyPress
        Select Case Asc(e.KeyChar)
            ' Enter (code 13) is sent on as Tab, moving focus to the next field.
            Case 13 : Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShow.Click
        If (ValidateEntry()) Then
            ReadData()
            _INDEX_PREVIEW = False
        End If
    End Sub

    Private Function ValidateEntry() As Boolean
        Dim bValidate As Boolean = False
        Try
            ' Each date is checked against the company through the validator. On failure, focus
            ' goes to that box and the function returns False.
            If Not _Validator.ValidateTrasactionDate(txtFrom.Text, _CompanyID, _CONN, 0, True, False, True) Then
                txtFrom.Focus() : Exit Function
            End If
            If Not _Validator.ValidateTrasactionDate(txtTo.Text, _CompanyID, _CONN, 0, True, False, True) Then
                txtTo.Focus() : Exit Function
            End If
            If (cmbCompany.EditValue.ToString.Trim.Length = 0) Then
                XtraMessageBox.Show("At least one Company should be specified.", My.Application.Info.Title,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
                cmbCompany.Focus() : Exit Function
            End If
            ' Only the active mode's input is required: groups for index 0, the account for index
            ' 1. Any other index adds no check.
            Select Case Me.rbGrp.SelectedIndex
                Case 0
                    If (cmbGroups.EditValue.ToString.Trim.Length = 0) Then
                        XtraMessageBox.Show("At least one Group should be specified.", My.Application.Info.Title,
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Information)
                        cmbGroups.Focus() : Exit Function
                    End If
                Case 1
                    If (lupAccount.EditValue.ToString.Trim.Length = 0) Then
                        XtraMessageBox.Show("Party Account should be specified.", My.Application.Info.Title,
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Information)
                        lupAccount.Focus() : Exit Function
                    End If
            End Select

            bValidate = True
        Catch ex As Exception
            ' Any exception during the checks is shown and counts as failed validation.
            bValidate = False
            XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation)
        End Try
        Return bValidate
    End Function

#End Region


End Class
