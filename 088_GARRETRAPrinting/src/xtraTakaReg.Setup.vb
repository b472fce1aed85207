' Builds the filter screen for a Taka register report. The constructor opens a MySQL connection
' from a database name. xShow stores the company, menu tag, report path, layout file and user,
' then sets the titles and calls SetCtrls. SetCtrls fills the date range, layout list, checked
' lists and condition-field lists through that open connection, so the constructor has to run
' before xShow. Saved control data is loaded last, just before the form is shown.
Imports System.ComponentModel
Imports DevExpress.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraPrinting.BarCode
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class xtraTakaReg
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' SetCtrls replaces this with the result of PopulateData(True), and its columns feed both
    ''' condition-field lists.
    ''' </summary>
    Private _reportTble As DataTable = New DataTable
    Dim _COMN_CTRLS As ControlBindings = New ControlBindings
    Dim _COMN_FUNC As comfunc = New comfunc
    Dim validator As Validators.verify = New Validators.verify

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)

        ' The connection is opened here and held in _CONN, and every later query in xShow and
        ' SetCtrls goes through it.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()

    End Sub
    Public Sub xShow(ByVal parant As Form, pCompanyID As Integer, MenuTag As Integer, pRepFilePath As String, pFormatFile As String, userid As Integer)
        ' SetCtrls reads these fields, so they must be assigned before SetCtrls is called.
        Me.MdiParent = parant
        Me._COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid

        ' A format name made only of spaces trims to length zero, so it gets the default titles.
        If (pFormatFile.Trim.Length > 0) Then
            Me.Text = "Taka Register - " & pFormatFile
            TXT_REP_TITLE.Text = pFormatFile
        Else
            Me.Text = "Taka Register"
            TXT_REP_TITLE.Text = "TAKA REGISTER"
        End If
        SetCtrls()
        ' Runs after SetCtrls has filled the controls, passing the same menu tag, layout file,
        ' connection and user.
        _COMN_FUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE, _CONN, _USERID)

        Me.Show()
    End Sub

    Private Sub SetCtrls()
        Try

            loutGrpFilers.Text = "Filters [Press Esc to collapse]"
            TXT_FRM_DT.Text = validator.GetCompanyPediodStart(_COMPANYID, _CONN)
            TXT_TO_DT.Text = validator.GetCompanyPediodEnd(_COMPANYID, _CONN)
            _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, False, False, 0, Nothing)
            _COMN_CTRLS.SetAccountCheckedComboList(CHK_PARTY_AC, Enumerations.ACCOUNTTYPES.PARTY, _COMPANYID, _CONN, True)

            _COMN_CTRLS.SetMenuCheckedCmbList(CHK_CMB_MENUS, _CONN, Enumerations.MENUTYPES.TRANS_ENTRY_MENUS, _USERID)
            _COMN_CTRLS.SetCompanyCheckedCmbList(CKD_CMB_COMP, _COMPANYID, _CONN, _USERID)

            '===========================Column Grid
            CMB_COND_FLDS1.Properties.BeginUpdate()
            CMB_COND_FLDS1.Properties.Items.Clear()
            CMB_COND_FLDS2.Properties.BeginUpdate()
            CMB_COND_FLDS2.Properties.Items.Clear()
            ' "NONE" sits at index 0, so setting SelectedIndex to 0 at the end means no condition
            ' field is chosen.
            CMB_COND_FLDS1.Properties.Items.Add("NONE")
            CMB_COND_FLDS2.Properties.Items.Add("NONE")
            _reportTble = PopulateData(True)
            For Each col As DataColumn In _reportTble.Columns
                ' Any column whose name contains "_HEADER", such as "PARTY_HEADER", is left out of
                ' both lists.
                If Not col.ColumnName.Contains("_HEADER") Then
                    CMB_COND_FLDS1.Properties.Items.Add(col.ColumnName)
                    CMB_COND_FLDS2.Properties.Items.Add(col.ColumnName)
                End If
            Next
            CMB_COND_FLDS1.Properties.EndUpdate()
            CMB_COND_FLDS2.Properties.EndUpdate()
            CMB_COND_FLDS1.SelectedIndex = 0
            CMB_COND_FLDS2.SelectedIndex = 0

        Catch ex As Exception
            ' A failure skips the remaining setup steps and is only shown as a warning, so xShow
            ' still displays the form.
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try


    End Sub

End Class
