' Prepares and shows the account-finalizing form for one company. The constructor opens a MySQL
' connection for the named database, and ShowMeNow runs every check through that connection: it
' ensures final-account codes exist, asks for the master password when one is set, and lets only
' administrators go on. For administrators it fills the period dates, grid, decimal format and
' company list, shows the form, and sets the remove button and first two tabs by whether the
' company is already finalized. A failed password or administrator check closes the form.
Imports System.Data.Odbc
Imports System.Data
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraEditors

Partial Public Class fnalizefrm
    Inherits System.Windows.Forms.Form

    Dim COMPANY_ID As Integer = 0
    Dim USER_ID As Integer = 0
    Dim AC_YEAR As String = ""
    Dim GROSS_AMT As Double = 0.0
    Dim NET_AMT As Double = 0.0
    Dim LOADING_AC_NAMES As Boolean = False
    Dim COMPANY_DESIMALS_FORMAT As String = "0.00"
    Dim DTBLE_COMPANY As New DataTable

    Dim validator As New verify
    Dim common As New ControlBindings
    Dim _COMNFNC As New comfunc

    Public Sub New(ByVal databasename As String, CoNature As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Services = New RaldaDor.Services.Fetch(databasename)
        ' The connection is opened here and stays open, because every call in ShowMeNow reuses it.
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
        _CoNature = CoNature
    End Sub

    Public Sub ShowMeNow(ByVal parent As Form, coid As Integer, userd As Integer, acyear As String)
        Me.MdiParent = parent

        USER_ID = userd
        ' This uses coid directly, because COMPANY_ID stays 0 until the administrator check
        ' passes.
        _COMNFNC.CheckFinalAccounts(coid, CONN)
        LoadFinalCodes()
        If _COMNFNC.IsMasterPasswordSet(CONN) Then

            Using fpass As New xtramstpass
                ' A rejected password closes the form before any field or control is set.
                If Not fpass.xShow(MdiParent, CONN, False) Then
                    CloseMe()
                    Exit Sub
                End If
            End Using
        End If
        Using Privy As New Users.Privileges
            If Privy.IsThisAdmin(USER_ID, CONN) Then

                Me.Text = "Finalize Account"
                COMPANY_ID = coid
                lbl_hlp.Text = ""
                AC_YEAR = acyear
                lbl_errmsg.Visible = False
                TXT_FOM_DT.Text = validator.GetCompanyPediodStart(COMPANY_ID, CONN)
                txt_to_date.Text = validator.GetCompanyPediodEnd(COMPANY_ID, CONN)
                btn_final.Enabled = False

                InitializeGrd()
                Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

                ' The format gets one zero per decimal place used, so 3 places give "0.000".
                COMPANY_DESIMALS_FORMAT = "0." & VB.Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")
                ShowProcess(False)

                If GetCompanyData() Then
                    LoadFinalCodes()
                    ' CHECKS IF THE ACCOUNT IS ALREADY FINALISED.
                    common.SetCompanyCheckedCmbList(chkcmbCompany, COMPANY_ID, CONN, USER_ID)
                    Me.Show()
                    ' A finalized company can only be un-finalized, so the two entry tabs are
                    ' hidden and only the remove button is enabled.
                    If Services.IsFinalized(COMPANY_ID, CONN) Then
                        btn_remove.Enabled = True

                        tc.Tabs(0).Visible = False
                        tc.Tabs(1).Visible = False
                    Else
                        btn_remove.Enabled = False
                        tc.Tabs(0).Visible = True
                        tc.Tabs(1).Visible = True
                    End If
                    txt_stock.Select()
                End If

            Else
                Windows.Forms.MessageBox.Show("Only Administrators can access this option.", My.Application.Info.Title & " UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                CloseMe()
            End If
        End Using
    End Sub
End Class
