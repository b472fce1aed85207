' Sets up a purchase-entry window: a few form-level fields, an error dialog helper and the
' constructor that puts the form's shared state into a known starting condition. The constructor
' first builds the designer controls, then zeroes amount totals and turns option flags off. After
' that it creates the data helpers from the database name, opens a MySQL connection, and loads
' company and year options over that open connection. Grid-drag fields hold the mouse position and
' drag state between mouse events.
Imports SAA = GARRETRA.Accounts
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports ExpressionEv
Imports GARRETRA.Printing
Imports GARRETRA.Common
Imports GARRETRA.Options
Imports GARRETRA
Imports GARRETRA.Accounts
Imports System.Net.Mail
Imports GARRETRA.Validators
Imports System.Drawing.Printing
Imports ColumnCheckEx
Imports C1.Win.C1FlexGrid.Util
Imports GARRETRA.Accounts.accountLister
Imports sysmanage
Imports MySql.Data.MySqlClient
Imports GARRETRA.Users
Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

#Region "Variable Declerations"
    '---------------Expression Evaluator Class Object
    Dim EvaluatEv As New ComputeExpressions
    ''' <summary>
    ''' Column checking helper, created once with the form and kept for its lifetime.
    ''' </summary>
    Dim ColCheckEx As New ColumnCheckEx.CheckColumn
    '---Connection Object for the form
    '------------Property To Specify That Is Page Is In Modification Mode
#Region "Arbitrary Amount Information"
#End Region
#Region "AMOUNT FORMAT SETTINGS For FLX_"
#End Region
    '------------PROPERTY TO FLAG LOADING IS MADE FROM PURCHASE RECEIPT
    '------------SO THAT ITEM ROW CLICK EVENT IS SUPPRESSED
    Dim mstrSalesAcName As String
    '---------In Re-Entry Mode, Specified The Account Of Customer
#Region "OPTIONS"
#End Region
    Dim mstrNatureOfCustomer As String
#End Region
    '------ac listing date settings for alike screens
    '----------------IF THIS OPTION IS SELECTED, SINGLE PARTY A/C WILL BE GENNERATED acc_id = 999
    '------------------

#Region "classes"

    '---------------Class COMMON Functions Object For forms
    '---------------VALIDATORS
    '---------------Server Data Save Object
    '---------------FETCh Services
#End Region

#Region "Variables"

    Dim _Excelpath As String
    Dim _bckGRRBill As String
#End Region
#Region "GRID MOVING"
    '------------------        Variable to hold the initial position of mouse(where mouse is pressed first)
    Dim mouseDownX As Integer
    '-------------------       Variable to hold if the drag is started.
    Dim dragStarted As Boolean
#End Region
#Region "TEXTBOX INFOs"
#End Region


#Region "Vatinfo"
   
#End Region
#Region "Form Type_ Edit Or New"
#End Region

#Region "New Purchase Deu Table"
#End Region


    ''' <summary>
    ''' Shows one exclamation dialog titled with the application title, putting the caller-supplied
    ''' location in brackets above the raw message so the user can report both.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbNewLine + _
                        "Please contact the Software Vendor to inform about this exception." + vbNewLine + _
                        "Sorry for the inconvenience." + vbNewLine + vbNewLine + _
                        "Exception Description: [ " + ErrGeneratedIN + " ]" + vbNewLine + ErrMsg, _
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Order matters here: InitializeComponent must run before any control Tag is set, and company,
    ''' year and connection must be ready before the options object is built.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal pREFERENCE_AC_ID As Integer)
        InitializeComponent()
        PARENT_FORM = ParentFrm
        LOADING = False
        NET_AMOUNT = 0.0R
        mdDifference = 0.0R
        ACTUAL_NET_AMOUNT = 0.0R
        EXCNG_AMT = 0.0R
        EXCNG_RATE = 0.0R
        ' A "0" format string shows amounts with no decimal places until the company setting
        ' changes it.
        COMPANY_DESIMALS_FORMAT = "0"
        ROUNDOFF_NET_AMT = False
        _ITEMWISE_GST = False
        LOADING_FROM_RECEIPT = False
        REFERENCE_AC_ID = pREFERENCE_AC_ID
        ALLOW_DESPATCH_DETAILS = True
        AC_POSTING = "YES"
        EPT_NATURE = ""
        _DISC_PERC = 0
        _Days_Percentage = 0
        MERGE_SIMILAR_ENTRIES = False
        BARCODE_ENTRY = False
        BILL_MOVE_SELECTED_ACTION = ""
        SINGLE_ACCOUNT_POSTING = False
        ACCOUNT_AUTO_CASTING = False
        REPEAT_PARTY_ACCOUNT = False
        ITEMWISE_VAT_POSTING = False
        ITEMWISE_VAT = False
        ITEMWISE_VAT_TABLE = New DataTable
        COPY_GRD = Nothing
        INV_TYPE_ENABLE = False
        TAX_TYPE_ENABLE = False
        DHARA_SUB_LIST_ENBL = False
        _EPT_DTBLE = New DataTable
        _ComnFunc = New GARRETRA.Common.comfunc
        ' Control Tags serve as small state slots; they start at 0, empty text or False.
        btn_Refresh.Tag = 0
        LISTERTYPE = ""
        Label1.Tag = ""
        Label2.Tag = ""
        Label16.Tag = 0
        _DataBaseName = DataBaseName
        validator = New GARRETRA.Validators.verify
        _DATASERVER = New GARRETRA.Common.DataSaver
        ' The fetch service is built from the database name and supplies the connection string on
        ' the next line.
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        ' The form opens this connection itself and keeps it open for later queries, including the
        ' options load below.
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()
        _AcYear = AcYear
        _CompanyID = CompanyID
        _UserID = UserID
        ShowMessageIfReservered = True
        ' Reads the serial number of drive C at construction, so the form cannot be created where
        ' that lookup fails.
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        GeneratedBill = ""
        _EPTemplateID = EPTID
        _mnuAccountName = ""
        _mnuMasterAcID = 0
        _Days_Percentage = 0
        CopiedString = ""
        _mnuType = 0
        _mnuName = ""
        _TDSPercentage = 0
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        _BrokerCode = 0
        FirstRun_for_textChange_AccountList = True
        EditMode = False
        _bckColor = Color.Wheat
        ' Makes the form an MDI child of the given parent, which must be an MDI container or the
        ' assignment throws.
        MdiParent = ParentFrm
        dsBills = New DataSet
        aListBill = New ArrayList
        _REPEAT_ITM_ROW = 0
        ' Needs the open connection plus the company ID and year set above, so it has to stay
        ' after them.
        APP_OPTIONS = New GetOption(_CompanyID, _AcYear, conn, "defaultsas") '----app_options new class
        _AUTO_UPD_BREAK = False
        _AUTO_UPDATE = False
        state_code = 0
        lbl_TDS_msg.Tag = False
    End Sub

#Region "Option Values"


#End Region

End Class
