' Sets up the sale order entry form and opens it in one of three ways: as a new order, as an
' existing bill looked up by its id, or as a bill being edited by voucher number. The constructor
' resets the form's fields, opens one MySQL connection and splits the accounting year. Every later
' query reuses that connection. Each entry point runs the same chain of InitializeObjects,
' CommonSettings and RefreshAllData, and each step runs only if the one before it returned True.
' Any failure in the chain shows a message, calls the closed handler directly and closes the form.
Imports GARRETRA.Options
Imports GARRETRA.Common
Imports GARRETRA.Listers

Imports Infragistics.Win

Imports System.Data.SqlClient

Imports ColumnCheckEx
Imports ExpressionEv
Imports GARRETRA.Users.GARRETRA_RIGHTS

Imports DevExpress.Utils

Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports RaldaDor
Imports sysmanage

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to "OUTWARD" in the constructor and not changed again anywhere in these methods.
    ''' </summary>
    Private _MENU_TRN_TYPE As String = ""
    Private EvaluatEv As New ExpressionEv.ComputeExpressions
    Private ColCheckEx As New ColumnCheckEx.CheckColumn

    ''' <summary>
    ''' Only reports the error in a warning box. It does not rethrow, so callers go on and return
    ''' their own failure value.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & _
                            "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                            "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                               "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                               ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' The order of steps matters here. Services must exist before the connection, because it
    ''' supplies the connection string. APP_OPTIONS needs both conn and _CompanyID, so it is built
    ''' last. AcYear must be two integers joined by a hyphen. Without a hyphen, yes(1) is out of
    ''' range, and non-numeric parts make CInt throw.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal pREFERENCE_ACCOUNT As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        _MENU_TRN_TYPE = "OUTWARD"
        ' Add any initialization after the InitializeComponent() call.
        NET_AMOUNT = 0
        LOADING = False

        ACTUAL_NET_AMOUNT = 0

        _PARTYNAME = ""
        _PARTYADD = ""

        _parantMenu = 0
        PACK_RATE = 0
        COMPANY_DESIMALS_FORMAT = "0"


        ALLOW_DESPATCH_DETAILS = True
        MERGE_SIMILAR_ENTRIES = False
        DTBLE_ITEMS = New DataTable
        BARCODE_ENTRY = False
        BILL_MOVE_SELECTED_ACTION = ""
        SINGLE_ACCOUNT_POSTING = False
        PARTYWISE_ITEMS = False
        ACCOUNT_AUTO_CASTING = False
        REPEAT_PARTY_ACCOUNT = False
        ROUNDOFF_NET_AMT = False
        ITEMWISE_VAT_POSTING = False
        _REPEAT_ITM_ROW = 0

        REFERENCE_ACCOUNT = pREFERENCE_ACCOUNT

        DATA_SAVING_TABLE = ""
        DATA_GETTING_TABLE = ""
        EPT_NATURE = ""
        LISTERTYPE = ""

        ORDER_DT = Now.Date
        pTAX_TYPE = ""
        pINV_TYPE = ""

        ITEMWISE_VAT = False
        ITEMWISE_VAT_TABLE = New DataTable

        ARLIST_CARTONS = New ArrayList

        CATLOG_ENBL = False
        RATE_LVL_ENBLED = False
        DT_ORDER_VOUCHERS = New DataTable
        DT_ORDER_ITEMS = New DataTable

        _ComnFunc = New GARRETRA.Common.comfunc

        Services = New RaldaDor.Services.Fetch(DataBaseName)
        ' The connection is opened once here and passed as conn to every Services call and query
        ' in these methods.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        _DatabaseName = DataBaseName
        Dim yes As String() = AcYear.Split("-"c)
        _AcYear = AcYear
        _AcFromDateYear = CInt(yes(0))
        _AcToDateYear = CInt(yes(1))

        _CompanyID = CompanyID
        _UserID = UserID
        ShowMessageIfReservered = True

        ' The drive serial identifies this machine when voucher numbers are reserved and released
        ' in AutoGenerations.
        _DSerial = DriveInformation.GetDriveSerialNumber("C"c)

        GeneratedBill = ""
        _EPTemplateID = EPTID


        _mnuAccountName = ""
        _mnuMasterAcID = 0
        _SDays = 0
        CopiedString = ""

        _mnuType = 0
        _mnuName = ""
        _TDSPercentage = 0.0

        _ScreenWidth = My.Computer.Screen.Bounds.Width
        _BrokerCode = 0
        FirstRun_for_textChange_AccountList = True

        EditMode = False
        _bckColor = Color.Wheat

        ' Makes the form open as an MDI child of the caller's form.
        Me.MdiParent = ParentFrm

        yes = Nothing


        dsBills = New DataSet
        aListBill = New ArrayList

        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        APP_OPTIONS = New GetOption(_CompanyID, _AcYear, conn, "defaultsas")
        ' AutoGenerations reads this tag and falls back to _CompanyID when it is zero.
        ' SetLoadingVer overwrites it with the bill's company.
        cmb_co.Tag = _CompanyID
    End Sub

#Region "Loading Voucher"

    ''' <summary>
    ''' Opens a saved bill by its id. SetLoadingVer first fills the menu, account and company fields
    ''' from the bill, so the later steps see that bill's company rather than the one passed to the
    ''' constructor.
    ''' </summary>
    Public Sub LoadMeNow(ByVal challnid As Integer)
        If SetLoadingVer(challnid) = True Then
            If InitializeObjects() = True Then
                If CommonSettings(EditMode) = True Then
                    If RefreshAllData(EumRefresh.All) = True Then

                        ' Limits the calendar to the accounting year. The from-year gives the
                        ' start bound and the to-year gives the end bound, and both strings are
                        ' read by Date.Parse.
                        MCalendar.MinDate = Date.Parse("01/04/" & _AcFromDateYear.ToString)
                        MCalendar.MaxDate = Date.Parse("31/03/" & _AcToDateYear.ToString)

                        txtmsk_Date.Text = Now.Date.Date.ToString
                        txt_MainAc.Text = _mnuAccountName
                        txt_MainAc.Tag = _mnuMasterAcID
                        ShowCurrentBalances(_mnuMasterAcID, False)
                        ' The bill id is kept on txt_Bill.Tag, and row 4's UserData is reset,
                        ' before PrepareToLoadBill runs.
                        txt_Bill.Tag = challnid
                        flx_Misc_Defalt.Rows(4).UserData = 0
                        PrepareToLoadBill()
                        Me.Show()
                    Else
                        MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' The closed handler is called directly with Nothing arguments before
                        ' Close, so its cleanup runs even though the form was never shown.
                        SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                        Me.Close()
                    End If
                Else
                    MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                    Me.Close()
                End If
            Else
                MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                Me.Close()
            End If
        Else
            MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the bill by TrnasID, joining its menu and its main account. It takes the first row
    ''' and copies the account, menu, company and template into the form's fields. It returns False
    ''' when no row matches, or after reporting any exception. The id is an Integer, so the
    ''' concatenated SQL holds only digits. The table is disposed in Finally on every path.
    ''' </summary>
    Private Function SetLoadingVer(ByVal id As Integer) As Boolean
        SetLoadingVer = False
        Dim str As String = ""
        Dim dt As New DataTable

        Try

            str = "SELECT `billmaster`.CoID,`billmaster`.mnuAcTransID,`accountmaster`.AcName, `menumaster`.MenuType,`menumaster`.TemplateID,`menumaster`.MenuDesc FROM `billmaster` INNER JOIN `menumaster` ON (`billmaster`.MenuType = `menumaster`.MenuType) INNER JOIN `accountmaster` ON (`billmaster`.mnuAcTransID = `accountmaster`.TrnasID) WHERE (`billmaster`.TrnasID =" & id & ");"
            dt = Services.ExecuteQuery(str, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                _mnuAccountName = CStr(dt.Rows(0)("AcName"))
                _mnuMasterAcID = CInt(dt.Rows(0)("mnuAcTransID"))
                _mnuType = CInt(dt.Rows(0)("MenuType"))
                _mnuName = CStr(dt.Rows(0)("MenuDesc"))
                _CompanyID = CInt(dt.Rows(0)("CoID"))
                cmb_co.Tag = _CompanyID
                _EPTemplateID = CInt(dt.Rows(0)("TemplateID"))

                ' Space(n) gives n blanks, which are then turned into zeros. For example, 2
                ' decimals gives "0.00", and 0 decimals gives "0.".
                COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")

                SetLoadingVer = True
            End If


        Catch ex As Exception
            SetLoadingVer = False
            Exceptions(ex.Message, "SetLoadingVer")
        Finally
            dt.Dispose()
        End Try


    End Function
#End Region

#Region "Displaying Menu"

    ''' <summary>
    ''' Starts a new order from menu values the caller passes in. The decimal format is built from
    ''' the constructor's company before the chain runs. AutoGenerations then reserves a voucher
    ''' number just before the form is shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal parantMenu As Integer)

        _mnuAccountName = MenuAcName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuName = MenuName
        _parantMenu = parantMenu

        EditMode = False
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If InitializeObjects() = True Then

            If CommonSettings(EditMode) = True Then
                If RefreshAllData(EumRefresh.All) = True Then

                    MCalendar.MinDate = Date.Parse("01/04/" & _AcFromDateYear.ToString)
                    MCalendar.MaxDate = Date.Parse("31/03/" & _AcToDateYear.ToString)


                    txtmsk_Date.Text = Now.Date.Date.ToString
                    txt_MainAc.Text = _mnuAccountName
                    txt_MainAc.Tag = _mnuMasterAcID
                    ShowCurrentBalances(_mnuMasterAcID, False)
                    AutoGenerations()
                    Me.Show()
                Else
                    MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                    Me.Close()
                End If
            Else
                MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                Me.Close()
            End If
        Else
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Releases any reservation held in Me.Tag before asking for a new one, so reopening keeps at
    ''' most one reservation. On the first call Me.Tag is Nothing, and CInt turns that into 0.
    ''' </summary>
    Private Sub AutoGenerations()
        Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSerial, conn)

        Dim yest() As String
        ' IIf evaluates both branches and returns Object. The company is cmb_co.Tag when it is
        ' non-zero, else _CompanyID. The reply is split on semicolons: part 0 is the voucher
        ' number, part 1 is the bill number and part 2 is the reservation id.
        yest = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, IIf(Val(cmb_co.Tag) = 0, _CompanyID, Val(cmb_co.Tag)), conn, _parantMenu).Split(";"c)

        ' At least three parts are needed. Otherwise the fields keep their old values and only the
        ' error box is shown.
        If yest.Length > 2 Then
            GeneratedBill = yest(1)
            txt_VucherNo.Text = yest(0)
            txt_Bill.Text = GeneratedBill
            Me.Tag = Integer.Parse(yest(2)) 'reserved
            Me.Text = "New Sale Order of " & _mnuName & " [ Voucher " & yest(0) & " ]"
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbCrLf & "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub


#End Region

#Region "Edit Mode"

    ''' <summary>
    ''' Edit mode opens a bill by voucher number. The data sets are recreated so nothing from a
    ''' previous load remains. Unlike the other entry points, it finishes with
    ''' PrepareToLoadExistedBill.
    ''' </summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal BillVoucherNo As Integer)
        EditMode = True
        _mnuType = MenuType
        ' The Integer is implicitly converted to text for the box.
        txt_VucherNo.Text = BillVoucherNo
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If InitializeObjects() = True Then
            If CommonSettings(EditMode) = True Then
                If RefreshAllData(EumRefresh.All) = True Then
                    MCalendar.MinDate = Date.Parse("01/04/" & _AcFromDateYear.ToString)
                    MCalendar.MaxDate = Date.Parse("31/03/" & _AcToDateYear.ToString & "")
                    txtmsk_Date.Text = Now.Date.Date.ToString
                    If PrepareToLoadExistedBill() = True Then
                        Me.Show()
                    Else
                        ' When ShowMessageIfReservered is False, this method neither shows a
                        ' message nor closes the form.
                        If ShowMessageIfReservered = True Then
                            MessageBox.Show("Could not load Bill. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                            Me.Close()
                        End If

                    End If
                Else
                    MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                    Me.Close()
                End If
            Else
                MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                Me.Close()
            End If
        Else
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If

    End Sub

#End Region


#Region "Single Time settings"
    ''' <summary>
    ''' Does the setup shared by all three entry points. It hides the process, item and account
    ''' panels and the calendar, loads the companies, and resets row 0 and row 4 of flx_Misc_Defalt.
    ''' It returns True on success, or False after showing any exception.
    ''' </summary>
    Private Function CommonSettings(ByVal pEditMode As Boolean) As Boolean
        Try
            ShowProcess(False, "")
            ShowItemLister(False)
            ShowAccountInf(False, 0)

            GetCompanies()
            MCalendar.SendToBack()
            MCalendar.Visible = False
            btn_Print.Enabled = True
            flx_Misc_Defalt(4, 1) = ""
            flx_Misc_Defalt.Rows(4).UserData = 0

            flx_Misc_Defalt.Rows(0).UserData = 0


            ' The voucher number box is made editable only in edit mode. New orders leave its
            ' ReadOnly state unchanged.
            If pEditMode = False Then

            Else
                txt_VucherNo.ReadOnly = False

            End If
            ' The net result of these four lines is that the main account box is read-only and
            ' skipped by Tab.
            txt_MainAc.ReadOnly = False
            txt_MainAc.TabStop = True
            txt_MainAc.ReadOnly = True
            txt_MainAc.TabStop = False

            ' The tariff box and its label are enabled only when the company has an excise number.
            Dim blk As Boolean = _ComnFunc.IsCompanyExciseNoExist(_CompanyID, conn)
            TXT_TARIF.Enabled = blk
            Label2.Enabled = blk

            SetHelpOnCtrls()
            ShowOrderListWindow(True)

            ' The reference account comes from the constructor. When it is zero or less, the tag
            ' is set to 0 and no name is looked up.
            If REFERENCE_ACCOUNT > 0 Then
                TXT_REFAC.Text = Services.GetAccountName(REFERENCE_ACCOUNT, conn, True)
                TXT_REFAC.Tag = REFERENCE_ACCOUNT
            Else
                TXT_REFAC.Tag = 0
            End If

            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CommonSettings")
        End Try
        Return False
    End Function
#End Region

End Class
