' Sets up and opens a sale challan entry form in one of three ways: a new challan (ShowMeNow), an
' existing challan found by its billmaster id (LoadMeNow), or an existing challan picked by menu
' type and voucher number (EditMeNow). The constructor resets the form's shared fields, builds the
' data service and opens one MySQL connection. Every later query, option read and voucher call
' here reuses that connection. Each entry point runs InitializeObjects, CommonSettings and
' RefreshAllData in that order. If any step fails, it shows a message, runs the closing handler
' and closes the form before it is ever shown.
Imports ExpressionEv
Imports ColumnCheckEx
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services.Fetch
Imports GARRETRA.Common

Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Set to OUTWARD by the constructor and not changed anywhere else in this file.
    ''' </summary>
    Dim _MENU_TRN_TYPE As String = ""
    ''' <summary>
    ''' Shared error reporter for the catch blocks below. It shows one exclamation box with the
    ''' routine name in brackets, followed by the exception text. It does not rethrow, so callers go
    ''' on and return their own failure result.
    ''' </summary>
    Private Sub Exceptions(ErrMsg As String, ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + "Please contact the Software Vendor to inform about this exception." + vbCrLf + "Sorry for the inconvenience." + vbCrLf + vbCrLf + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Dim EvaluatEv As New ComputeExpressions
    Dim ColCheckEx As New CheckColumn

    ''' <summary>
    ''' Every field is reset here so each form instance starts from known defaults. AcYear must hold
    ''' two numeric parts joined by a dash. Otherwise the index into the split result or CInt
    ''' throws, and the form is never built.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal pREFERENCE_ACCOUNT As Integer)
        InitializeComponent()
        _MENU_TRN_TYPE = "OUTWARD"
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
        REPEAT_ITM_ROW = False
        REPEAT_ITEMS = False
        ITEM_SUM = False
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
        ' The connection string comes from this service, so Services must be created before conn.
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        validator = New GARRETRA.Validators.verify
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        _DatabaseName = DataBaseName
        Dim d() As String = AcYear.Split("-"c)
        _AcYear = AcYear
        _AcFromDateYear = CInt(d(0))
        _AcToDateYear = CInt(d(1))
        _CompanyID = CompanyID
        _UserID = UserID
        ShowMessageIfReservered = True
        ' The drive serial is passed later to voucher number generation and voucher navigation.
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        GeneratedBill = ""
        _EPTemplateID = EPTID
        _mnuAccountName = ""
        _mnuMasterAcID = 0
        _SDays = 0
        CopiedString = ""
        _mnuType = 0
        _mnuName = ""
        _TDSPercentage = 0
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        _BrokerCode = 0
        FirstRun_for_textChange_AccountList = True
        EditMode = False
        _bckColor = Color.Wheat
        ' Hosts the form as an MDI child, so ParentFrm must be an MDI container for this
        ' assignment to succeed.
        MdiParent = ParentFrm
        d = Nothing
        dsBills = New DataSet
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        ' The options reader receives the company, the year and the open connection, so it must
        ' stay after those assignments and after conn.Open.
        APP_OPTIONS = New GARRETRA.Options.GetOption(_CompanyID, _AcYear, conn, "defaultsas")
    End Sub

    ''' <summary>
    ''' Loads a challan by its billmaster id. Unlike the other entry points, it first resolves the
    ''' menu, account, company and template from the bill itself. It leaves EditMode as it was,
    ''' which is False on a fresh form.
    ''' </summary>
    Public Sub LoadMeNow(ByVal challnid As Integer)
        If Not SetLoadingVer(challnid) Then
            MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If
        If CommonSettings(EditMode) = False Then
            MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If

        If RefreshAllData(EumRefresh.All) = True Then
            txt_MainAc.Text = _mnuAccountName
            txt_MainAc.Tag = _mnuMasterAcID
            ShowCurrentBalances(_mnuMasterAcID, False)


            ' The bill id is stored on txt_Bill.Tag before PrepareToLoadBill runs, and the form is
            ' shown only after that call.
            txt_Bill.Tag = challnid
            flx_Misc_Defalt.Rows(4).UserData = 0
            PrepareToLoadBill()

            Me.Show()
        Else
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reads the bill's company, menu account and template with one joined query and returns False
    ''' when no row matches. The decimal format is built from the company's decimal count. For 2,
    ''' Space gives two blanks, Replace turns them into 00, and the format becomes 0.00. Exceptions
    ''' are reported and also give False, and the table is disposed on every path.
    ''' </summary>
    Private Function SetLoadingVer(ByVal id As Integer) As Boolean
        Dim Q1 As String
        Dim DT As New DataTable
        SetLoadingVer = False
        Try
            Q1 = "SELECT `billmaster`.CoID,`billmaster`.mnuAcTransID,`accountmaster`.AcName, `menumaster`.MenuType," & _
            "`menumaster`.TemplateID,`menumaster`.MenuDesc FROM `billmaster` INNER JOIN `menumaster` ON (`billmaster`.MenuType = `menumaster`.MenuType)" & _
            " INNER JOIN `accountmaster` ON (`billmaster`.mnuAcTransID = `accountmaster`.TrnasID) WHERE (`billmaster`.TrnasID =" & id & ");"
            DT = Services.ExecuteQuery(Q1, conn).Tables(0)
            If DT.Rows.Count > 0 Then
                _mnuAccountName = DT.Rows(0).Item("AcName")
                _mnuMasterAcID = DT.Rows(0).Item("mnuAcTransID")
                _mnuType = DT.Rows(0).Item("MenuType")
                _mnuName = DT.Rows(0).Item("MenuDesc")
                ' The company id is replaced by the bill's own company before the decimal lookup,
                ' so the format follows the bill rather than the company passed to the
                ' constructor.
                _CompanyID = DT.Rows(0).Item("CoID")
                _EPTemplateID = DT.Rows(0).Item("TemplateID")
                COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            SetLoadingVer = False
            Exceptions(ex.Message, "SetLoadingVer")
        Finally
            DT.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Opens a blank challan for the given menu. The decimal format uses the constructor's company.
    ''' After a successful refresh, the date is set to today and the main account and its balances
    ''' are shown. A voucher number is generated before the form is displayed.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal parantMenu As Integer)
        _mnuAccountName = MenuAcName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuName = MenuName
        _parantMenu = parantMenu

        EditMode = False
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If
        If CommonSettings(EditMode) = False Then
            MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If
        If RefreshAllData(EumRefresh.All) = True Then

            txtmsk_Date.Text = Now().Date.ToString
            ' The LR date defaults to the challan date (the misc grid was built before it was set).
            flx_Misc.Item(0, 3) = txtmsk_Date.Text
            txt_MainAc.Text = _mnuAccountName
            txt_MainAc.Tag = _mnuMasterAcID
            ShowCurrentBalances(_mnuMasterAcID, False)
            AutoGenerations()
            Me.Show()
        Else
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Expects a semicolon-separated reply: voucher number, then bill number, then an integer kept
    ''' in Me.Tag. For example, 12;B12;5 gives voucher 12, bill B12 and tag 5. The voucher number
    ''' and tag are then passed to MoveBetweenVouchers along with the previous and next buttons.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim Gen() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn, _parantMenu).Split(";"c)
        If Gen.Length > 0 Then
            GeneratedBill = Gen(1)
            txt_VucherNo.Text = Gen(0)
            txt_Bill.Text = GeneratedBill
            Me.Tag = Integer.Parse(Gen(2))
            Me.Text = "New Sale Challan of " & _mnuName & " [ Voucher " & Gen(0) & " ]"
            _ComnFunc.MoveBetweenVouchers(0, comfunc.MoveTo.NavigateVoucher, CInt(txt_VucherNo.Text), _mnuType, _CompanyID, CInt(Me.Tag), _DSerial, conn, btn_Previous, btn_Next, Nothing, Nothing)
        Else
            Exceptions("Could not generate Voucher Number at this time." + vbCrLf + "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub
    ''' <summary>
    ''' Opens an existing challan by menu type and voucher number, which is written into
    ''' txt_VucherNo before loading. The add/less dataset and schema table are recreated so nothing
    ''' from an earlier load remains. If loading fails while ShowMessageIfReservered is False, no
    ''' message appears and the form stays open but is never shown.
    ''' </summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal BillVoucherNo As Integer)
        EditMode = True

        _mnuType = MenuType
        txt_VucherNo.Text = BillVoucherNo
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If
        If CommonSettings(EditMode) = False Then
            MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If

        If RefreshAllData(EumRefresh.All) = True Then
            txtmsk_Date.Text = Now().Date.ToString
            If PrepareToLoadExistedBill() = True Then
                Me.Show()
            Else
                If ShowMessageIfReservered = True Then
                    MessageBox.Show("Could not load Bill. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                    Me.Close()
                End If
            End If
        Else
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SaleIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Puts the shared controls into their starting state for every entry point. It hides the
    ''' process, item and account panes, loads companies and opens the order list window. Any
    ''' exception is reported and becomes False, which each caller treats as a load failure.
    ''' </summary>
    Private Function CommonSettings(ByVal Editmode As Boolean) As Boolean
        CommonSettings = False

        Try
            ShowProcess(False, "")
            ShowItemLister(False)
            ShowAccountInf(False, 0)
            GetCompanies()

            btn_Print.Enabled = True

            ' ShowMeNow and EditMeNow later overwrite this dd/MM/yyyy text with
            ' Now().Date.ToString, which follows the current culture's format; LoadMeNow keeps
            ' this one.
            txtmsk_Date.Text = Now().Date.ToString("dd/MM/yyyy")

            ' Row 4 of the default misc grid is cleared, and the UserData of rows 0 and 4 is reset
            ' to 0 so no value from an earlier challan carries over.
            flx_Misc_Defalt(4, 1) = ""
            flx_Misc_Defalt.Rows(4).UserData = 0
            flx_Misc_Defalt.Rows(0).UserData = 0


            ' The voucher box is made editable only in edit mode; in new mode its ReadOnly state
            ' is left unchanged.
            If Editmode Then
                txt_VucherNo.ReadOnly = False
            End If


            txt_MainAc.ReadOnly = False
            txt_MainAc.TabStop = True

            ' The tariff box and its label are enabled only when the company has an excise number
            ' on record.
            Dim is_comp_excise_numbr_exist As Boolean = _ComnFunc.IsCompanyExciseNoExist(_CompanyID, conn)
            TXT_TARIF.Enabled = is_comp_excise_numbr_exist
            Label2.Enabled = is_comp_excise_numbr_exist

            SetHelpOnCtrls()

            ShowOrderListWindow(True)

            ' A reference account passed to the constructor is shown by name, with its id in Tag;
            ' otherwise Tag is set to 0.
            If REFERENCE_ACCOUNT > 0 Then
                TXT_REFAC.Text = Services.GetAccountName(REFERENCE_ACCOUNT, conn, True)
                TXT_REFAC.Tag = REFERENCE_ACCOUNT
            Else
                TXT_REFAC.Tag = 0
            End If

            Return True
        Catch ex As Exception
            CommonSettings = False
            Exceptions(ex.Message, "CommonSettings")
        End Try
    End Function

End Class
