' Declares the Windows Forms controls and private state fields of one part of the partial class
' salereturnfrm, which the DesignerGenerated attribute marks as designer-managed code. The
' controls are Friend WithEvents fields, so any member of the class can bind to their events with
' a Handles clause, and any code in the same assembly can reach them. The private fields hold
' option flags, running amounts, data tables and connection objects that the class's members share
' between calls. Nothing here assigns them, so each keeps its type's default until some member of
' the class sets it.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a different control to a WithEvents field detaches the Handles-bound handlers from
    ''' the old control and attaches them to the new one, so replacing any of these controls at run
    ''' time keeps its event handling in place.
    ''' </summary>
    Friend WithEvents txt_GrdEditor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Previous As System.Windows.Forms.Button
    Friend WithEvents btn_Next As System.Windows.Forms.Button
    Friend WithEvents gpBx_Entry As System.Windows.Forms.Panel
    Friend WithEvents gpBx_AddLess As System.Windows.Forms.Panel
    Friend WithEvents lbl_NetAmount As System.Windows.Forms.Label
    Friend WithEvents gbBx_Misc As System.Windows.Forms.Panel
    ''' <summary>
    ''' flx_Misc_Defalt and flx_Misc share one grid control type from the C1 FlexGrid library, so
    ''' only their names tell them apart in handlers and layout code.
    ''' </summary>
    Friend WithEvents flx_Misc_Defalt As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MiscFlexPanel As System.Windows.Forms.Panel
    Friend WithEvents flx_Misc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_acinfo As System.Windows.Forms.Panel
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
    Friend WithEvents txt_sbill As System.Windows.Forms.TextBox
    Friend WithEvents lbl_sbill As System.Windows.Forms.Label
    Friend WithEvents txt_totrg As System.Windows.Forms.TextBox
    Friend WithEvents lbl_totrg As System.Windows.Forms.Label
    ''' <summary>
    ''' The Text of a MaskedTextBox can still hold prompt or literal characters when the entry is
    ''' only partly typed, and its MaskCompleted property reports whether every required position
    ''' has been filled.
    ''' </summary>
    Friend WithEvents txtmsk_LRdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CMB_COMPANY As System.Windows.Forms.ComboBox
    Friend WithEvents TXT_REFDT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LBL_REFDT As System.Windows.Forms.Label
    Friend WithEvents RcmCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_ORG_DT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents OrgDateLabel As System.Windows.Forms.Label
    Friend WithEvents TXT_TARIF As System.Windows.Forms.TextBox
    Friend WithEvents LBL_TARIFNO As System.Windows.Forms.Label
    Friend WithEvents cmb_invtype As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_invtype As System.Windows.Forms.Label
    Friend WithEvents LBL_TDSLESSAMT As System.Windows.Forms.Label
    Friend WithEvents btnEData As System.Windows.Forms.Button

    ''' <summary>
    ''' Until assigned, the Boolean fields here start False, the Double and Integer fields start 0,
    ''' and the String, DataTable, DataSet and other object fields start as Nothing.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String
    Private ROUNDOFF_NET_AMT As Boolean
    Private LOADING As Boolean
    Private REPEAT_PARTY_ACCOUNT As Boolean
    ''' <summary>
    ''' NET_AMOUNT and ACTUAL_NET_AMOUNT are separate Double values; because Double is binary
    ''' floating point, amounts such as 0.1 are not held exactly, so two totals reached by different
    ''' sums can differ by a tiny margin when compared with =.
    ''' </summary>
    Private NET_AMOUNT As Double
    Private ACTUAL_NET_AMOUNT As Double
    Private ALLOW_DESPATCH_DETAILS As Boolean
    Private BARCODE_ENTRY As Boolean
    Private SINGLE_ACCOUNT_POSTING As Boolean
    Private MERGE_SIMILAR_ENTRIES As Boolean
    Private BILL_MOVE_SELECTED_ACTION As String
    Private ACCOUNT_AUTO_CASTING As Boolean
    Private ITEMWISE_VAT_POSTING As Boolean
    Private REFERENCE_ACCOUNT_ID As Integer
    Private ITEMWISE_VAT_TABLE As DataTable
    Private SHOW_ITEM_LISTER As Boolean
    Private RG_ADJ_BALANCE As Double
    Private AC_POSTING As String
    Private ENTRY_STYLE As String
    Private LISTERTYPE As String
    ''' <summary>
    ''' An Enum field starts at the underlying value 0, whether or not EnumEPTStyle names a member
    ''' with that value, so code that reads it before it is assigned sees 0.
    ''' </summary>
    Private EPT_STYLE_ENUM As EnumEPTStyle
    Private DTBLE_DSUBLIST As DataTable
    Private _ComnFunc As GARRETRA.Common.comfunc
    Private _DATASAVE As DataSaver
    Private PACK_RATE As Double
    Private ITEMWISE_VAT As Boolean
    Private _ITEMWISE_GST As Boolean
    Private _DISC_PERC As Double
    Private _FLX_ENTER_BLOCK As Boolean
    Private saveStateCodeInBill As Boolean
    Private dsBills As DataSet
    ''' <summary>
    ''' An ArrayList stores its elements as Object, so each item read back from aListBill has to be
    ''' cast to its real type before use.
    ''' </summary>
    Private aListBill As ArrayList
    Private flxALCols As AddLessCols
    Private CopiedString As String
    Private EditMode As Boolean
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' conn is a MySqlConnection, an IDisposable object whose server session is released when it is
    ''' closed or disposed.
    ''' </summary>
    Private conn As MySqlConnection
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _AcFromDateYear As Integer
    Private _AcToDateYear As Integer
    Private _DSerial As String
    Private _mnuAccountName As String
    Private _mnuMasterAcID As Integer
    Private _mnuType As Integer
    Private _AcYear As String
    Private _mnuName As String
    Private _EPTemplateID As Integer
    Private _ScreenWidth As Integer
    ''' <summary>
    ''' A DateTime field starts at DateTime.MinValue, so a date check made before assignment
    ''' compares against that value.
    ''' </summary>
    Private _SelectedDate As DateTime
    Private _TDSPercentage As Double
    ''' <summary>
    ''' A Color field starts as Color.Empty, not as a visible colour, until something assigns it.
    ''' </summary>
    Private _bckColor As Color
    Private SchemaDataTable As DataTable
    Private _SDays As Integer
    Private GeneratedBill As String
    Private _BrokerCode As Integer
    Private ShowMessageIfReservered As Boolean
    Private AddLessDSet As DataSet
    Private FirstRun_for_textChange_AccountList As Boolean
    ''' <summary>
    ''' RateColEditValue is a Double, so a rate taken from a grid cell or text box must be converted
    ''' from its Object or String form before it is stored here.
    ''' </summary>
    Private RateColEditValue As Double
    Private _DataBaseName As String
    Private validator As GARRETRA.Validators.verify
    Private _LOAD_FRM_LEDGER As Boolean
    Private APP_OPTIONS As GARRETRA.Options.GetOption
    ''' <summary>
    ''' state_code is declared as Int32, which is the same type as the Integer used by the other
    ''' whole-number fields.
    ''' </summary>
    Private state_code As Int32
    Private SUBLISTMODE As String
    Private SUBLISTCALCULATIONMODE As String
    Private AUTO_ADD_LESS As Boolean
    Private mdDifference As Double
End Class
