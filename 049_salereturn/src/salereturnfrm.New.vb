' Builds the sale return form: a constructor sets its defaults and opens its database connection,
' and a helper shows any caught error as a warning box. The constructor runs in a fixed order:
' first the designer controls, then the field defaults, then the open connection, which the
' options loader uses at once, and last the combo selection.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators
Imports System.Windows.Forms
Imports System.Drawing
Imports GARRETRA.Common
Imports GARRETRA.Listers.all
Imports GARRETRA.Options
Imports sysmanage

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Joins the location label and the message under a fixed notice, titled with the application
    ''' title. It only shows the box: nothing is logged or rethrown.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


    Dim EvaluatEv As ExpressionEv.ComputeExpressions = New ExpressionEv.ComputeExpressions()
    Dim ColCheckEx As New ColumnCheckEx.CheckColumn

    ''' <summary>
    ''' Controls must exist before any field that touches them, so InitializeComponent comes first.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As System.Windows.Forms.Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer)
        InitializeComponent()
        Me.NET_AMOUNT = 0.0R

        Me.txt_sbill.Tag = ""
        Me.ACTUAL_NET_AMOUNT = 0.0
        Me.PACK_RATE = 0.0R
        Me.COMPANY_DESIMALS_FORMAT = "0"
        Me.ROUNDOFF_NET_AMT = False
        Me.LOADING = False
        Me._LOAD_FRM_LEDGER = False
        Me.LISTERTYPE = ""
        Me.ENTRY_STYLE = ""
        Me._ITEMWISE_GST = False
        Me.AC_POSTING = "YES"
        Me.REFERENCE_ACCOUNT_ID = 0
        Me.ALLOW_DESPATCH_DETAILS = True
        Me.MERGE_SIMILAR_ENTRIES = False
        Me.BARCODE_ENTRY = False
        Me.BILL_MOVE_SELECTED_ACTION = ""
        Me.SINGLE_ACCOUNT_POSTING = False
        Me.ACCOUNT_AUTO_CASTING = False
        Me.REPEAT_PARTY_ACCOUNT = False
        Me.ITEMWISE_VAT_POSTING = False
        Me.ITEMWISE_VAT_TABLE = New DataTable

        _ComnFunc = New comfunc
        _DATASAVE = New DataSaver

        _DataBaseName = DataBaseName
        _DISC_PERC = 0.0R
        _FLX_ENTER_BLOCK = False
        validator = New verify
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        ' The connection is opened here and left open for later use.
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        conn.Open()

        ' AcYear must hold a hyphen: "X-Y" splits into "X" and "Y". With no hyphen, bits(1) throws
        ' IndexOutOfRangeException.
        Dim bits = AcYear.Split("-")
        _AcYear = AcYear
        _AcFromDateYear = bits(0)
        _AcToDateYear = bits(1)
        _CompanyID = CompanyID
        _UserID = UserID
        ShowMessageIfReservered = True
        _DSerial = DriveInformation.GetDriveSerialNumber("C")
        ' Needs the connection opened above.
        APP_OPTIONS = New GetOption(CompanyID, _AcYear, conn, "defaultsas")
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
        ' ParentFrm must be an MDI container, or WinForms throws ArgumentException.
        MdiParent = ParentFrm
        bits = Nothing

        dsBills = New DataSet
        AddLessDSet = New DataSet
        aListBill = New ArrayList


        SHOW_ITEM_LISTER = True
        RG_ADJ_BALANCE = 0.0R
        state_code = 0
        ' Any SelectedIndexChanged handler runs now, with every field above already set. The combo
        ' needs at least one item.
        cmb_invtype.SelectedIndex = 0
    End Sub


End Class
