' Drives the trial balance report form. The constructor builds the helper objects and opens one
' MySQL connection that stays open while the form lives. xShow records the parent form, company
' and user, then calls SetCtrls to fill the filters and column pickers from that connection. The
' form is shown only if SetCtrls succeeds; otherwise CloseMe tears it down. Every close path runs
' CloseMe, which releases the helpers and finally closes the connection.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports RaldaDor.Services
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports GARRETRA.Printer

Partial Public Class xtraTrialBal
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents scManger As DevExpress.XtraSplashScreen.SplashScreenManager

    Sub New(databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _ReportTable = New DataTable
        _Validator = New verify
        _Services = New Fetch(databasename)
        _COMNCTRL = New ControlBindings
        _COMNFUNC = New comfunc
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' SetCtrls and the rest of the form reuse this open connection, and only CloseMe closes
        ' it.
        _CONN.Open()
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal compaid As Integer, ByVal UserID As Integer)
        Me.MdiParent = parant
        _CompanyID = compaid
        _USERID = UserID
        Me.Text = "Final Reports : Trial Balance"
        ' SetCtrls shows its own error message and returns False on any exception, so a failed
        ' setup is disposed without ever appearing.
        If SetCtrls() Then
            LoadLayouts()
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub

    Public Sub CloseMe()
        ' Errors during cleanup are swallowed, so closing the form never raises.
        Try
            _COMNFUNC = Nothing
            _ReportTable.Dispose()

            _COMNCTRL = Nothing
            _Services = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception

        Finally
            ' Runs even if disposal throws. The null and state checks let CloseMe run more than
            ' once, for example from CloseMe and then FormClosing, without failing.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Both the Close button and any other way of closing the form end up in CloseMe.
    ''' </summary>
    Private Sub xtraVATFrm201_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Function SetCtrls() As Boolean
        ' Stays False unless every step below completes.
        SetCtrls = False

        Try

            cmbSortType.SelectedIndex = 0

            mskfrmDt.Text = _Validator.GetCompanyPediodStart(_CompanyID, _CONN)
            mskTodt.Text = _Validator.GetCompanyPediodEnd(_CompanyID, _CONN)

            _COMNCTRL.SetCompanyCheckedCmbList(cmbCompany, _CompanyID, _CONN, _USERID)
            _COMNCTRL.SetAccountGroupCheckedCmbList(cmbAcGroups, _CONN)
            _COMNCTRL.SetCityCheckedComboList(CMB_CITY, _CONN)
            _COMNCTRL.SetAccountCheckedCmbList(CMB_ACCOUNT, _CONN, Enumerations.ACCOUNTTYPES.ALL)

            ' The returned table is used here only for its column names, which feed the condition
            ' and sort lists.
            _ReportTable = GetTrialData(True)

            ' Updates on all three lists are suspended until they are filled and resumed together
            ' below.
            With cmbCondCols1
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
            End With
            With cmbCondCols2
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
            End With
            With cmbSortCols
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
            End With

            ' "NONE" sits at index 0 of each list, so setting SelectedIndex to 0 afterwards
            ' selects no column by default.
            cmbCondCols1.Properties.Items.Add("NONE")
            cmbCondCols2.Properties.Items.Add("NONE")
            cmbSortCols.Properties.Items.Add("NONE")
            For Each col As DataColumn In _ReportTable.Columns
                ' Columns whose names contain "_HEADER", for example "GROUP_HEADER", are kept out
                ' of all three lists.
                If col.ColumnName.Contains("_HEADER") = False Then
                    cmbCondCols1.Properties.Items.Add(col.ColumnName)
                    cmbCondCols2.Properties.Items.Add(col.ColumnName)
                    cmbSortCols.Properties.Items.Add(col.ColumnName)
                End If
            Next

            With cmbCondCols1
                .Properties.EndUpdate()
            End With
            With cmbCondCols2
                .Properties.EndUpdate()
            End With
            With cmbSortCols
                .Properties.EndUpdate()
            End With

            cmbCondCols1.SelectedIndex = 0
            cmbCondCols2.SelectedIndex = 0
            cmbSortCols.SelectedIndex = 0

            SetCtrls = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    Private Sub mskfrmDt_Enter(sender As System.Object, e As System.EventArgs) Handles mskfrmDt.Enter, mskTodt.Enter
        ' Puts the caret at the start of either date box when it gets focus.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub mskfrmDt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles mskfrmDt.KeyPress, mskTodt.KeyPress
        ' Pressing Enter in a date box moves focus to the next control, as Tab would.
        If (Asc(e.KeyChar) = Keys.Return) Then SendKeys.Send("{TAB}")
    End Sub

End Class
