' Declares fields only, as one part of a partial form class. The fields are the form's on-screen
' controls, marked Friend WithEvents, and its settings, totals, grids, data tables and service
' objects. None of them has an initialiser, so each starts at its type's default until assigned.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports GARRETRA.Options
Imports GARRETRA.Listers
Imports GARRETRA.Users
Imports GARRETRA.Users.Authentications
Imports GARRETRA.MSG
Imports GARRETRA.Printing
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class purchasefrm
    Inherits System.Windows.Forms.Form

    'Don't change this.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers declared with Handles bind to whatever control is assigned
    ''' here. Assigning a new control detaches those handlers from the old one and attaches them to
    ''' the new one.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_cop_co As System.Windows.Forms.ComboBox
    Friend WithEvents txt_cop_vher As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_cop_bill As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_cop_date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_cop_mnuac As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_cop_acc As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_acinfo As System.Windows.Forms.Panel

    Friend WithEvents lbl_INF_dhara As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lbl_intrate As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lbl_remarks As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lbl_phone As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_trans As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_tin As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_pan As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LBL_BROKER As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LBL_CODE As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LBL_ADDRESS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_party As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BTN_BARCOD As System.Windows.Forms.Button
    Friend WithEvents pnl_odr_lst As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbl_msg As System.Windows.Forms.Label
    Friend WithEvents txt_search As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents flx_purbills As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' Names the same C1FlexGrid type as flx_purbills, written short because of the Imports of
    ''' C1.Win.C1FlexGrid.
    ''' </summary>
    Friend WithEvents flx_taka_Entry As C1FlexGrid
    Friend WithEvents btn_o_ok As Button
    Friend WithEvents btn_o_close As Button
    Friend WithEvents pnl_title As Panel
    Friend WithEvents lbl_taka As Label
    Friend WithEvents CHK_RCM As CheckBox
    Friend WithEvents LBL_TDSLESSAMT As Label

    ''' <summary>
    ''' Class-level Dim, as on the fields that follow, is Private just like this explicit Private,
    ''' so none of these fields is reachable from outside the class.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String
    Dim LOADING As Boolean
    Dim ROUNDOFF_NET_AMT As Boolean
    Dim REPEAT_PARTY_ACCOUNT As Boolean
    Dim NET_AMOUNT As Double
    Dim ACTUAL_NET_AMOUNT As Double
    Dim ALLOW_DESPATCH_DETAILS As Boolean
    Dim AC_POSTING As String
    Dim BARCODE_ENTRY As Boolean
    Dim SINGLE_ACCOUNT_POSTING As Boolean
    Dim MERGE_SIMILAR_ENTRIES As Boolean
    Dim BILL_MOVE_SELECTED_ACTION As String
    Dim ACCOUNT_AUTO_CASTING As Boolean
    Dim ITEMWISE_VAT_POSTING As Boolean
    Dim ITEMWISE_VAT As Boolean
    ''' <summary>
    ''' Reference-type fields such as this DataTable hold Nothing until assigned, so any member
    ''' access before then throws NullReferenceException.
    ''' </summary>
    Dim ITEMWISE_VAT_TABLE As DataTable
    Dim LOADING_FROM_RECEIPT As Boolean
    ''' <summary>
    ''' ArrayList stores Object, so items read back need a cast, and value types put in are boxed.
    ''' </summary>
    Dim RETVAL_ARY_RECEIPT As ArrayList
    Dim PARENT_FORM As Form
    Dim LISTERTYPE As String
    Dim INV_TYPE_ENABLE As Boolean
    Dim TAX_TYPE_ENABLE As Boolean
    Dim DHARA_SUB_LIST_ENBL As Boolean
    ''' <summary>
    ''' Unlike the grids above, this grid field is not WithEvents, so Handles clauses cannot bind to
    ''' its events; only AddHandler can.
    ''' </summary>
    Dim COPY_GRD As C1FlexGrid
    Private _EPT_DTBLE As DataTable
    Private _ComnFunc As comfunc
    Private _DATASERVER As DataSaver
    Private _ITEMWISE_GST As Boolean
    Private _AUTO_UPD_BREAK As Boolean 'AUTOMATICALLY UPDATE DESPATCH DETAILS
    Private _AUTO_UPDATE As Boolean
    Private _DISC_PERC As Double
    Dim mdDifference As Double
    Dim grdpbill As pbillgrd
    Dim grddharas As grddhara
    Dim dsBills As DataSet
    Dim aListBill As ArrayList
    Dim flxALCols As AddLessCols
    Dim CopiedString As String          'Flx Grd  -  StringBuilder  : Copy \ Paste 
    Dim EditMode As Boolean             ' CopiedString Purpose
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Holds Nothing until a MySqlConnection is assigned, and that object is IDisposable.
    ''' </summary>
    Dim conn As MySqlConnection
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _DSerial As String
    Private _mnuAccountName As String
    Private _mnuMasterAcID As Integer
    Private _mnuType As Integer
    Private _AcYear As String
    Private _mnuName As String
    Private _EPTemplateID As Integer
    Private _ScreenWidth As Integer
    ''' <summary>
    ''' A Date field starts at Date.MinValue, so it compares earlier than any real date until set.
    ''' </summary>
    Private _SelectedDate As Date
    Private _TDSPercentage As Double
    ''' <summary>
    ''' Color is a structure, so this starts as Color.Empty (IsEmpty is True, ARGB 0), which is
    ''' distinct from Color.Black.
    ''' </summary>
    Private _bckColor As Color
    Dim SchemaDataTable As DataTable
    Private _Days_Percentage As Integer
    Dim GeneratedBill As String
    Private _BrokerCode As Integer
    Dim ShowMessageIfReservered As Boolean
    Dim AddLessDSet As DataSet
    Dim FirstRun_for_textChange_AccountList As Boolean
    Dim RateColEditValue As Double
    Private _DataBaseName As String
    Dim APP_OPTIONS As GetOption
    Dim validator As verify
    Dim EXCNG_AMT As Double
    Dim EXCNG_RATE As Double

    Private _REPEAT_ITM_ROW As Integer 'Repeat last entered ROW NO
    Private _mousedown As Boolean
    ''' <summary>
    ''' Point is a structure, so this starts at (0, 0) rather than Nothing.
    ''' </summary>
    Private _mousepos As Point

    ''' <summary>
    ''' String fields start as Nothing, not as an empty string; String.IsNullOrEmpty treats both
    ''' alike, while a plain equality test against a literal does not.
    ''' </summary>
    Dim EPT_NATURE As String
    Dim REFERENCE_AC_ID As Integer
    ''' <summary>
    ''' Integer fields such as this start at 0 until assigned.
    ''' </summary>
    Dim state_code As Integer
    Private SUBLISTMODE As String
    Private SUBLISTCALCULATIONMODE As String
    ''' <summary>
    ''' Boolean fields such as this start as False until assigned.
    ''' </summary>
    Dim AUTO_ADD_LESS As Boolean
End Class
