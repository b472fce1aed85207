' A bank reconciliation screen: the user picks a bank account, one or more companies, a date range
' and a layout file, and the result is shown as a DevExpress report in the embedded print control.
' The constructor opens one MySQL connection, and every later lookup and save reuses it. xShow
' stores the company and user, fills the controls through SetCtrls and LoadLayouts, and then shows
' the form. When an account id is passed in, it also fills the dates and runs the preview itself.
' Preview validates the dates, then PrintCall builds the data, binds it to a fresh report and
' renders it. CloseMe releases the report and closes the connection.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient

Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor.Services
Imports System.IO

Partial Public Class xtraReconciliation
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents cmbbnkac As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtFrmDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtToDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pCtrl As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents PrintPreviewBarCheckItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem5 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem6 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem7 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem8 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem9 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem10 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem11 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem12 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem13 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem14 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem15 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem16 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem17 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents cmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Checked list of companies; when its EditValue text contains a comma, btnPreview_Click treats
    ''' the selection as several companies.
    ''' </summary>
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    ''' <summary>
    ''' Drives the wait form that PrintCall shows around report generation.
    ''' </summary>
    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' _Services must exist before the connection, because it supplies the connection string. The
    ''' connection stays open until CloseMe closes it.
    ''' </summary>
    Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _COMMN = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc
        _Validator = New verify
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub
#Region "Form Variables"
    Private _COMMN As ControlBindings
    Private _COMNFUNC As comfunc
    Private _Validator As verify
    Private _Services As Fetch
    Private _CONN As MySqlConnection
    Private _Companyid As Integer = 0
    ''' <summary>
    ''' Company id list that is passed through to the company combo only when the form is opened for
    ''' a specific account.
    ''' </summary>
    Private _Companyids As String = ""
    ''' <summary>
    ''' Current report instance, Nothing until the first preview; PrintCall replaces it on each run.
    ''' </summary>
    Private _xtraReconciliationrepo As xtraReconciliationrepo
    Private _USERID As Integer
#End Region
#Region "Form Methods"
    ''' <summary>
    ''' A positive acid switches to the drill-in path, where frmDate and toDate are used and the
    ''' preview runs at once. Otherwise the dates come from the company period and the user previews
    ''' manually.
    ''' </summary>
    Public Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal Companyid As Integer, ByVal UserID As Integer, Optional ByVal acid As Integer = 0, Optional ByVal frmDate As String = "", Optional ByVal toDate As String = "", Optional ByVal Companyids As String = "", Optional ByVal dbName As String = "")
        Me.Text = "Bank Reconciliation"
        Me.MdiParent = parant
        _USERID = UserID
        _Companyid = Companyid
        _Companyids = Companyids
        If dbName.Trim.Length > 0 Then
            ' The database name gets a fixed prefix and loses its dashes, so "x-y" switches the
            ' connection to "garretraxy". This happens before SetCtrls, so every lookup below
            ' reads that database.
            _CONN.ChangeDatabase("garretra" & dbName.Replace("-", ""))
        End If
        ' If SetCtrls fails, because no accounts were found or an exception was raised, the form
        ' is released without ever being shown.
        If SetCtrls(acid) = True Then
            LoadLayouts()
            If acid > 0 Then
                txtFrmDate.Text = frmDate
                txtToDate.Text = toDate
                ' Show runs before the click so that the preview renders into a visible form.
                Me.Show()
                btnPreview.PerformClick()
            Else
                Me.Show()
            End If
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the account query yields rows; every other outcome, including an
    ''' exception, returns False after a message.
    ''' </summary>
    Private Function SetCtrls(ByVal acid As Integer) As Boolean
        SetCtrls = False
        Dim _QRY As String = ""
        Dim _comdt As New DataTable
        Dim cname As String = _Services.GetCompanyName(_Companyid, _CONN)
        Dim acname As String = ""
        Try
            ' On the drill-in path, the company list is limited by _Companyids, and the dates are
            ' left for xShow to set from its arguments.
            If acid > 0 Then
                acname = _Services.GetAccountName(acid, _CONN)
                _COMMN.SetCompanyCheckedCmbList(cmbCompany, _Companyid, _CONN, _USERID, "", False, , _Companyids)
            Else
                _COMMN.SetCompanyCheckedCmbList(cmbCompany, _Companyid, _CONN, _USERID)
                txtFrmDate.Text = _Validator.GetCompanyPediodStart(_Companyid, _CONN)
                txtToDate.Text = _Validator.GetCompanyPediodEnd(_Companyid, _CONN)
            End If
            _QRY = "select trnasid,concat(acname,' [',accode,']') as acname from accountmaster order by acname;"
            ' The columns are read back as "AcName" and "TrnasID"; DataRow name lookup ignores
            ' case, so this matches the lowercase query aliases.
            _comdt = _Services.ExecuteQuery(_QRY, _CONN).Tables(0)
            If _comdt.Rows.Count > 0 Then
                With cmbbnkac
                    .Properties.BeginUpdate()
                    .Properties.Items.Clear()
                    For Each Row As DataRow In _comdt.Rows
                        ' Each item holds the display text "name [code]" together with the numeric
                        ' TrnasID.
                        .Properties.Items.Add(New ItemData2(Row.Item("AcName"), CInt(Row.Item("TrnasID"))))
                    Next
                    .Properties.EndUpdate()
                    If acid > 0 Then
                        ' Finds the requested account by comparing each item's text with acname,
                        ' ignoring case. If no item matches, the loop leaves the selection
                        ' unchanged.
                        For i As Integer = 0 To .Properties.Items.Count - 1

                            If .Properties.Items(i).ToString.ToUpper = acname.ToUpper Then
                                .SelectedIndex = i
                                Exit For
                            End If
                        Next
                        Me.Text = "Reconciliation : " & acname
                    Else
                        ' Selecting the first account raises SelectedIndexChanged, so Tag is set
                        ' even when the user never touches the combo.
                        .SelectedIndex = 0
                    End If
                End With
                SetCtrls = True
            Else
                MessageBox.Show("Couldn't found any Bank Account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            SetCtrls = False
            MessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on both success and failure, so the lookup table is always disposed.
            _comdt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Shared by form closing and by xShow's failure path. Errors during disposal are swallowed,
    ''' and the Finally block still closes the connection if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMMN = Nothing
            _COMNFUNC = Nothing
            If _xtraReconciliationrepo IsNot Nothing Then _xtraReconciliationrepo.Dispose()
            _Validator = Nothing
            _Services = Nothing
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
#End Region
#Region "Form Event"
    Private Sub xtraReconciliation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts the caret at the start of the date mask each time either field gains focus.
    ''' </summary>
    Private Sub txtFrmDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrmDate.Enter, txtToDate.Enter
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub xtraReconciliation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 closes and F5 previews, but only when no Ctrl, Alt or Shift modifier is held.
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F5 Then
            btnPreview.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Tag mirrors the selection: it holds the selected item's a value, or 0 when the index is
    ''' negative.
    ''' </summary>
    Private Sub cmbbnkac_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbbnkac.SelectedIndexChanged
        If Not cmbbnkac.SelectedIndex < 0 Then
            Dim _selItem As ItemData2 = cmbbnkac.SelectedItem
            cmbbnkac.Tag = _selItem.a
        Else : cmbbnkac.Tag = CInt(0)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The layout list always starts with an empty entry. Leaving that entry selected makes
    ''' PrintCall generate bands instead of loading a .repx file.
    ''' </summary>
    Private Sub LoadLayouts()
        Dim _dirpath As String = ""
        'Get List of Layouts
        With cmbLayout.Properties.Items
            Dim files() As FileInfo
            Dim _digrid As DirectoryInfo
            Dim _defLayout() As String
            Try
                With cmbLayout
                    .Properties.Items.BeginUpdate()
                    .Properties.Items.Clear()
                    .Properties.Items.Add("")
                    ' Layouts are the .repx files directly inside the application's
                    ' Reports\bankrecon folder. If the folder is missing, it is created, which
                    ' leaves the list holding only the blank entry.
                    _dirpath = My.Application.Info.DirectoryPath & "\Reports\bankrecon"
                    _digrid = New DirectoryInfo(_dirpath)
                    If _digrid.Exists Then
                        files = _digrid.GetFiles("*.repx", SearchOption.TopDirectoryOnly)
                        If files.Length > 0 Then
                            For Indx As Integer = 0 To files.Length - 1
                                .Properties.Items.Add(files(Indx).Name)
                            Next
                        End If
                    Else
                        _digrid.Create()
                    End If
                    ' The stored default is split on ";" and only its first part is used. For
                    ' example, "std.repx;x" selects std.repx if that file is listed; otherwise, or
                    ' when the part is blank, index 0 (the blank entry) is selected.
                    _defLayout = _COMNFUNC.GetDefaultPrintFormat(-1177, _Companyid, _CONN, "WIN", -1, True).Split(";")
                    If _defLayout(0).Trim.Length > 0 Then
                        If .Properties.Items.Contains(_defLayout(0)) Then
                            .Text = _defLayout(0)
                        Else : .SelectedIndex = 0
                        End If
                    Else : .SelectedIndex = 0
                    End If

                End With
            Catch ex As Exception
                MessageBox.Show("[LoadLayouts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                ' Placed in Finally so that the BeginUpdate above is always balanced, even after
                ' an error.
                .EndUpdate()
                files = Nothing
                _digrid = Nothing
                _defLayout = Nothing
            End Try
        End With
    End Sub
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' With several companies checked, date validation is skipped. With one company, the
        ' from-date must pass before the to-date is checked, and both must pass before PrintCall
        ' runs.
        If cmbCompany.EditValue.ToString.Contains(",") Then
            PrintCall()
        Else
            If _Validator.ValidateTrasactionDate(txtFrmDate.Text, cmbCompany.EditValue, _CONN, 0, True, False, True) = True Then
                If _Validator.ValidateTrasactionDate(txtToDate.Text, cmbCompany.EditValue, _CONN, 0, True, False, True) = True Then
                    PrintCall()
                End If
            End If
        End If
    End Sub
    Private Sub PrintCall()
        Dim dsPrint As New DataSet
        Try
            scrnMnger.ShowWaitForm()
            Cursor = Cursors.Default
            ' The old report is detached from the print control before it is disposed, so the
            ' control never refers to a disposed printing system.
            If _xtraReconciliationrepo IsNot Nothing Then
                pCtrl.PrintingSystem = Nothing
                _xtraReconciliationrepo.Dispose()
            End If
            _xtraReconciliationrepo = New xtraReconciliationrepo
            dsPrint.Tables.Clear()
            dsPrint.Tables.Add(PopulateData())
            ' The data is written to bankrecon.xml in the layout folder on every run, before the
            ' row check, so the file reflects the latest data even when that data is empty.
            dsPrint.WriteXml(My.Application.Info.DirectoryPath & "\Reports\bankrecon\bankrecon.xml", CType(-1, XmlWriteMode))
            If dsPrint.Tables(0).Rows.Count > 0 Then
                ' The chosen layout, including blank, is saved as the default only when there is
                ' data, so the next LoadLayouts starts from it.
                _COMNFUNC.SetDefaultPrintFormat(-1177, _Companyid, cmbLayout.Text, _CONN, "WIN", -1)
                If cmbLayout.Text.Trim.Length > 0 Then
                    _xtraReconciliationrepo.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\bankrecon\" & cmbLayout.Text)
                End If
                ' With no layout file, bands are generated from the table. Header entries written
                ' as "FIELD|caption {0:0.00}" pair a column with a formatted caption, the second
                ' array gives the detail columns in order, and the third array lists DRAMT and
                ' CRAMT separately.
                If cmbLayout.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraReconciliationrepo, dsPrint.Tables(0), {"BANK_NAME", "RECN_PERIOD", "ACCOUNT_BALANCE|BALANCE AS PER BOOK {0:0.00}", "BALANCE|NOT CLEARED {0:0.00}", "BNK_STMT_BAL|BALANCE AS PER BANK {0:0.00}"},
                                                                                {"TRN_DATE", "BIL_CHQ_NO", "PARTY_AC", "CLG_DT", "DRAMT", "CRAMT", "RUNING_BAL"}, {"DRAMT", "CRAMT"})
                ' The data source is set and the printing system attached before CreateDocument,
                ' so the document renders straight into the preview.
                _xtraReconciliationrepo.DataSource = dsPrint
                pCtrl.PrintingSystem = _xtraReconciliationrepo.PrintingSystem
                _xtraReconciliationrepo.CreateDocument()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor = Cursors.Default
            scrnMnger.CloseWaitForm()
        End Try
    End Sub

    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Try
            ' After the designer closes, the document is rebuilt with any changes, and the layout
            ' list is reloaded so newly saved .repx files appear.
            DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowDesignerDialog(_xtraReconciliationrepo)
            _xtraReconciliationrepo.CreateDocument()
            LoadLayouts()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Change Layout]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtFrmDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFrmDate.KeyPress, txtToDate.KeyPress
        ' Enter in either date field moves focus on as Tab would.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
