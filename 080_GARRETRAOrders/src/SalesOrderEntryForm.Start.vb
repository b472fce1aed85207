Imports MySql.Data.MySqlClient

' How the garment sales order screen is made and opened, as the main window opens its twin, the
' purchase order (porderform): New(parent, database, company, year, user, entry template,
' reference account), then ShowMeNow(menu, menu account id, menu type, menu account).
Partial Public Class SalesOrderEntryForm

    ''' <summary>
    ''' The defaults hold until the entry pad template and options replace them: net amount
    ''' round-off and add/less charges on. The connection and the company options are opened
    ''' here; when that fails the error is shown and the form closes.
    ''' </summary>
    Public Sub New(ByVal parentform As Form, ByVal databasename As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal REFERENCE_ACCOUNT As Integer)
        InitializeComponent()
        PARENT_FRM = parentform
        REF_ACCOUNT = REFERENCE_ACCOUNT
        DATABSAE_NAME = databasename
        COMPANY_ID = CompanyID
        USER_ID = UserID
        _eptId = EPTID
        AC_YEAR = AcYear
        MENU_TYPE = 0 : MENU_NAME = "" : MENU_AC_NAME = ""
        LOADING = False : EDITMODE = False : EDIT_MODE = False
        COMPANY_DESIMALS_FORMAT = "0.00"
        BILL_MOVE_SELECTED_ACTION = ""
        SCREEN_WIDTH = My.Computer.Screen.Bounds.Width
        GENERATEDBILL = ""
        PARTY_TDS_PERC = 0
        PRINTMODE = "WINDOWS"
        ROUNDOFF_NET_AMT = True
        ADDLESS_ENABLE = True
        TRANSACTION_DETAILS_SHOW = True
        NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
        DTBLE_ADDLESS = New DataTable
        _BCKCOLOR = Color.LightSkyBlue
        _DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        EvaluatEv = New ExpressionEv.ComputeExpressions
        VALIDATOR = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(DATABSAE_NAME)
        Try
            CONN = New MySqlConnection(Services.GetConnectionString)
            CONN.Open()
            APP_OPTIONS = New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
        Catch ex As Exception
            Exceptions(ex.Message, "Connection couldn't be opened")
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the screen for a menu: its settings, grids (from the entry pad template) and lists
    ''' are set up in turn and the first voucher number taken; any step that fails closes the
    ''' form instead.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        Me.MdiParent = PARENT_FRM
        MENU_TYPE = MenuType
        MENU_NAME = MenuName
        MENU_AC_NAME = MenuAcName
        txt_MainAc.Text = MENU_AC_NAME
        txt_MainAc.Tag = MenuAcID
        If CommonSettings() AndAlso InitializeObj() AndAlso RefreshData() Then
            AutoGenerations()
            If REPEAT_PARTY_ACCOUNT Then SetLastBillParty()
            MyBase.Show()
        Else
            CloseMe()
        End If
    End Sub

    Private Function CommonSettings() As Boolean
        Try
            gp_vhlister.Visible = False
            pnl_ItemList.Visible = False
            ShowItemLister(False)
            txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
            ' The company's decimals give the number format, e.g. 2 gives "0.00".
            COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CommonSettings")
            Return False
        End Try
    End Function

    ''' <summary>The entry, item-list and totals grids' base layout, then the entry pad; False when the pad fails.</summary>
    Private Function InitializeObj() As Boolean
        Try
            With flx_Entry
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Fixed = 1 : .Rows.MinSize = 20
            End With
            flx_ItemList.Rows.Count = 1 : flx_ItemList.Rows.Fixed = 1 : flx_ItemList.Cols.Fixed = 0
            flx_ETotals.Rows.Count = 1 : flx_ETotals.Cols.Fixed = 1
            Dim ok As Boolean = SetEntryPad()
            Services.SetFlexGridAppearance(Me, _BCKCOLOR)
            Return ok
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeObj")
            Return False
        End Try
    End Function

End Class
