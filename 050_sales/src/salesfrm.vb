' Declares the state of a Windows Forms window marked with the DesignerGenerated attribute: the
' child controls it hosts and a set of private fields. The controls are chiefly C1FlexGrid grids,
' plus text boxes, masked date boxes, combo boxes, buttons, panels, Infragistics group boxes and
' DevExpress editors. They are Friend and WithEvents, so code in the same assembly can reach them
' and handlers can bind to their events through Handles clauses. The private fields hold Boolean
' switches, identifiers, strings and rates, along with references to DataTables, a DataSet, a
' MySqlConnection and helper objects. No field has an initializer, so each starts at its type's
' default value (Nothing, False, 0, an empty Color or a zero Point) until code assigns it.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports RaldaDor
Imports ExpressionEv
Imports GARRETRA.Core
Imports System.Resources
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports GARRETRA.Validators
Imports GARRETRA.Masters.Items
Imports printdilog
Imports GARRETRA.Printing
Imports PrintSample
Imports GARRETRA.Messaging


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents control field is Nothing until an instance is assigned to it. Assigning a
    ''' new object to the field detaches Handles-bound handlers from the old instance and attaches
    ''' them to the new one.
    ''' </summary>
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents pnl_ALGrd As System.Windows.Forms.Panel
    ''' <summary>
    ''' The add/less grid, and the total grid declared a few lines below it, are separate C1FlexGrid
    ''' instances. A value shown in one is not reflected in the other unless code copies it across.
    ''' </summary>
    Friend WithEvents flx_AddLess As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_ALTotl As System.Windows.Forms.Panel
    Friend WithEvents flx_AlTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_flxTotal As System.Windows.Forms.Panel
    Friend WithEvents flx_ETotals As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents gpBx_Head_1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_VucherNo As System.Windows.Forms.TextBox
    Friend WithEvents txtmsk_Date As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txt_Challan As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Date As System.Windows.Forms.Label
    Friend WithEvents txt_Bill As System.Windows.Forms.TextBox
    Friend WithEvents txt_Account As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Challan As System.Windows.Forms.Label
    Friend WithEvents lbl_Voucher As System.Windows.Forms.Label
    Friend WithEvents lbl_BillNo As System.Windows.Forms.Label
    Friend WithEvents lbl_AcName As System.Windows.Forms.Label
    Friend WithEvents btn_Refresh As System.Windows.Forms.Button
    Friend WithEvents pnl_MainProcess As System.Windows.Forms.Panel
    Friend WithEvents lbl_ProText As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txt_MainAc As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PurcseAc As System.Windows.Forms.Label
    ''' <summary>
    ''' These context menu strips are declared like any other control. A strip appears on a grid
    ''' only when it is assigned to that control's ContextMenuStrip property or shown explicitly.
    ''' </summary>
    Friend WithEvents cntxtMnuSrp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertRowAtLastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertRowAthereToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The ToolStripSeparator fields only draw divider lines between menu items and raise no click
    ''' of their own.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveCurrentRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearCurrentCellDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntxtAddLessmnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mitm_InsertLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitm_Inserthere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mitm_Removerow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RecalculateWithDefaultvaluesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' An ErrorProvider shows an icon beside a control after SetError is called with a non-empty
    ''' message, and clears it when the message is empty. A HelpProvider attaches help text or
    ''' topics to controls.
    ''' </summary>
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents hlpProvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshALDescriptionListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_ItemList As System.Windows.Forms.Panel
    Friend WithEvents flx_ItemList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_GrdEditor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Previous As Button
    Friend WithEvents btn_Next As Button
    Friend WithEvents gpBx_Entry As Panel
    Friend WithEvents gpBx_AddLess As Panel
    Friend WithEvents lbl_NetAmount As Label
    Friend WithEvents gbBx_Misc As Panel
    Friend WithEvents flx_Misc_Defalt As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_flxMic As Panel
    Friend WithEvents flx_Misc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txtmsk_chDate As MaskedTextBox
    Friend WithEvents lbl_chDate As Label
    Friend WithEvents txtPurPrder As TextBox
    Friend WithEvents lbl_pOrdr As Label
    Friend WithEvents pnl_odr_lst As Panel
    Friend WithEvents flx_taka_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_o_ok As Button
    Friend WithEvents btn_o_close As Button
    Friend WithEvents pnl_title As Panel
    Friend WithEvents lbl_taka As Label
    Friend WithEvents flx_purbills As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_search As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_msg As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents pnl_acinfo As Panel
    Friend WithEvents lbl_phone As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lbl_trans As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lbl_tin As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lbl_pan As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents LBL_BROKER As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents LBL_CODE As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents LBL_ADDRESS As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lbl_party As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents pnl_dsg_sblst As Panel
    Friend WithEvents pnl_dsub_title As Panel
    Friend WithEvents lbl_dlist_title As Label
    Friend WithEvents btn_ds_close As Button
    Friend WithEvents btn_ds_OK As Button
    Friend WithEvents flx_subLsts As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_subl_tot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_copybill As Button
    Friend WithEvents cmb_invtype As ComboBox
    Friend WithEvents cmb_taxtype As ComboBox
    Friend WithEvents lbl_invtype As Label
    Friend WithEvents lbl_taxtype As Label
    Friend WithEvents cmb_terms As ComboBox
    Friend WithEvents lbl_terms As Label
    Friend WithEvents cmb_sale_man As ComboBox
    Friend WithEvents lbl_sale_man As Label
    ''' <summary>
    ''' The timer raises Tick only while it is enabled, so handlers bound to it do nothing until it
    ''' is started.
    ''' </summary>
    Friend WithEvents tmr_dhara As Timer
    ''' <summary>
    ''' These group boxes come from Infragistics rather than System.Windows.Forms, so their
    ''' appearance and property names follow that library.
    ''' </summary>
    Friend WithEvents gp_pur_detls As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_pur_detls As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label10 As Label
    Friend WithEvents flx_pur_detls_totl As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txtmsk_LRdt As MaskedTextBox
    Friend WithEvents GP_ORDER As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_orderitems As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label12 As Label
    Friend WithEvents lbl_order_party As Label
    Friend WithEvents pnl_status As Panel
    Friend WithEvents ll_status As LinkLabel
    ''' <summary>
    ''' C1NumericEdit holds a numeric value. It is read through its Value property rather than
    ''' parsed from Text.
    ''' </summary>
    Friend WithEvents txt_encng As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lbl_excng As Label
    Friend WithEvents gp_copyopt As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label17 As Label
    Friend WithEvents pnl_cop As Panel
    Friend WithEvents txt_cop_acc As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txt_cop_mnuac As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_cop_date As MaskedTextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txt_cop_bill As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txt_cop_vher As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cmb_cop_menu As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents cmb_cop_co As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents rb_cop_menu As RadioButton
    Friend WithEvents rb_cop_items As RadioButton
    Friend WithEvents btn_cop_copy As Button
    Friend WithEvents btn_cop_cancel As Button
    Friend WithEvents gpBoxProSrNo As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flxProSrNo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnPSOK As Button
    Friend WithEvents btnPSClearall As Button
    Friend WithEvents Label21 As Label
    Friend WithEvents lbl_INF_dhara As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents lbl_intrate As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents lbl_remarks As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents lblCat As Label
    Friend WithEvents TXT_QTY As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents TXT_PCS As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents CMB_RATE_LVL As ComboBox
    Friend WithEvents Label28 As Label
    Friend WithEvents TXT_TARIF As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents TXT_CFORM As TextBox
    Friend WithEvents TXT_RML_TIME As TextBox
    ''' <summary>
    ''' CheckedComboBoxEdit allows several items to be checked at once, so its edit value can
    ''' represent more than one selection.
    ''' </summary>
    Friend WithEvents cmbCat As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ALRT_CTRL As DevExpress.XtraBars.Alerter.AlertControl
    Friend WithEvents Label31 As Label
    Friend WithEvents TXT_EX_AL As TextBox
    Friend WithEvents BTN_BILL_ARNGE As Button
    Friend WithEvents BTN_EWAY As Button
    Friend WithEvents btnEData As Button
    Friend WithEvents btnWhatApp As Button
    Friend WithEvents Label32 As Label

#Region "ENUMS and PRIVATE VARIABLES"

#Region "EPT Level Variables"
    ''' <summary>
    ''' The party name and address strings are Nothing until assigned. Code concatenating or
    ''' measuring them before then must allow for Nothing.
    ''' </summary>
    Private _PARTYNAME As String
    Private _PARTYADD1 As String
    Private _PARTYADD2 As String
    Private _PARTYADD3 As String

    ''' <summary>
    ''' Boolean state fields start as False, so each behaviour they switch begins off until settings
    ''' are loaded into them.
    ''' </summary>
    Private REPEAT_PARTY_ACCOUNT As Boolean

    Private _mousedown As Boolean
    ''' <summary>
    ''' Starts as the point (0,0) because System.Drawing.Point is a structure.
    ''' </summary>
    Private _mousepos As System.Drawing.Point
    Private LOADING As Boolean
    ''' <summary>
    ''' Remains Nothing until assigned. Passing Nothing as a format string to ToString uses the
    ''' general format.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String
    Private ROUNDOFF_NET_AMT As Boolean
    Private ALLOW_DESPATCH_DETAILS As Boolean
    Private RATE_LVL_ENBLED As Boolean
    Private AC_POSTING As String
    Private SINGLE_ACCOUNT_POSTING As Boolean
    Private PARTYWISE_ITEMS As Boolean
    Private BARCODE_ENTRY As Boolean
    Private MERGE_SIMILAR_ENTRIES As Boolean
    Private ACCOUNT_AUTO_CASTING As Boolean
    Private ITEMWISE_VAT_POSTING As Boolean
    Private ITEMWISE_VAT As Boolean
    ''' <summary>
    ''' A DataTable reference that stays Nothing until assigned. Reading its rows before then raises
    ''' a NullReferenceException.
    ''' </summary>
    Private ITEMWISE_VAT_TABLE As DataTable

    Private LISTERTYPE As String
    Private DATA_SAVING_TABLE As String
    Private DATA_GETTING_TABLE As String
    Private EPT_NATURE As String
    Private BLOCK_ENTRY_GRD As Boolean
    Private REFERENCE_AC_ID As Integer
    ''' <summary>
    ''' Integer fields such as this start at 0. A value of 0 therefore cannot be told apart from one
    ''' that was never set.
    ''' </summary>
    Private COLOR_START_CODE As Integer
    Private ENTRY_STYLE As String
    Private DTBLE_DSUBLIST As DataTable
    ''' <summary>
    ''' Not WithEvents and not placed on the form, so Handles clauses cannot bind to this grid. It
    ''' has no visible presence unless code adds it to a container.
    ''' </summary>
    Private COPY_GRD As C1.Win.C1FlexGrid.C1FlexGrid

    Private INV_TYPE_ENABLE As Boolean
    Private TAX_TYPE_ENABLE As Boolean

    Private DHARA_SUB_LIST_ENBL As Boolean
    Private ENBL_SALES_MAN As Boolean
    Private ENBL_TERMS As Boolean

    Private BTRANS_TRANS_IDS As String

    ''' <summary>
    ''' The options, validator and helper object references are all Nothing until created or passed
    ''' in.
    ''' </summary>
    Private APP_OPTIONS As GARRETRA.Options.GetOption

    Private validator As verify
    Private LRNO_PRESENT_FOR_SMS As String
#End Region

    Private DTBLE_ITEMS As DataTable

    Private _GODWN As String

    ''' <summary>
    ''' Starts at 0 until a bill identifier is stored here.
    ''' </summary>
    Private _BILLID As Integer
    Private _EPT_DTBLE As DataTable
    Private PRINTMODE As String

    Private _ComnFunc As GARRETRA.Common.comfunc
    Private _CTRL_BIND As GARRETRA.Common.ControlBindings
    Private DataSaver As GARRETRA.Common.DataSaver

    ''' <summary>
    ''' Double fields start at 0.0, so a calculation using these percentages before they are set
    ''' yields zero.
    ''' </summary>
    Private _ADAT_PERC As Double
    Private _CALAADAT As Boolean
    Private _TRARIFNO As String
    Private _CATID As Integer
    Private _parantMenu As Integer
    Private _BATCHLIST As Boolean
    Private _ITEMWISE_GST As Boolean
    Private _GST_PERC As Double
    Private _AUTO_UPD_BREAK As Boolean
    Private _AUTO_UPDATE As Boolean

    Private SUBLISTMODE As String
    Private SUBLISTCALCULATIONMODE As String
    Private AUTO_ADD_LESS As Boolean

#End Region

    ''' <summary>
    ''' False until set, so by default the form behaves as if opened directly.
    ''' </summary>
    Private _LoadingFromOutside As Boolean


#Region "Dhara purchase Class"
    ''' <summary>
    ''' Dim at class level inside a class declares a Private field, equivalent to the Private fields
    ''' around it.
    ''' </summary>
    Dim grdpdhara As flxPurDhara
    Private grdpbill As pbillgrd
    Dim dsBills As DataSet
#End Region


#Region " Public common data declarations "
    ''' <summary>
    ''' Nothing until an evaluator instance is created and assigned.
    ''' </summary>
    Dim EvaluatEv As ExpressionEv.ComputeExpressions
#End Region

#Region "FINAL CLASS"

    Private flxALCols As AddLessCols

#End Region

#Region "  Private Classes  "

    Private CopiedString As String

    Private EditMode As Boolean

    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' MySqlConnection is disposable and starts closed when created. It must be opened before
    ''' commands run on it, and should be closed or disposed when no longer needed.
    ''' </summary>
    Private conn As MySqlConnection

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
    ''' A Date field defaults to Date.MinValue, not to the current date.
    ''' </summary>
    Private _SelectedDate As Date
    Private _TDSPercentage As Double
    ''' <summary>
    ''' Defaults to Color.Empty, which reports IsEmpty as True and is not the same as a transparent
    ''' or black colour.
    ''' </summary>
    Private _bckColor As Color

    Private SchemaDataTable As DataTable
    ''' <summary>
    ''' Int32 is the same type as Integer, so this behaves like the other integer fields.
    ''' </summary>
    Private _SDays As Int32


#End Region

    'Get Last generated Bill
    Dim GeneratedBill As String
    Dim _BrokerCode As Integer
    Dim ShowMessageIfReservered As Boolean

    ''' <summary>
    ''' The DataSet is Nothing until built or filled, and its tables exist only after that.
    ''' </summary>
    Dim AddLessDSet As DataSet
    Dim FirstRun_for_textChange_AccountList As Boolean

    Private RateColEditValue As Double

    Private _DatabaseName As String
    Private CASH_SALE As Boolean
    Private CANCEL_BILL As Boolean

    Private FORCE_TO_SMS As Boolean
    ''' <summary>
    ''' Holds a reference to another form, not a copy. Changes made through it act on that form
    ''' directly.
    ''' </summary>
    Private PARENT_FORM As Windows.Forms.Form

    Private RETVAL_ARY_RECEIPT As ArrayList 'To Receive EPT Data from Outside

    ''' <summary>
    ''' An enum field starts at the member whose underlying value is 0, or at plain 0 if the enum
    ''' defines no such member.
    ''' </summary>
    Private EPT_STYLE_ENUM As EnumEPTStyle
    Private PACK_RATE As Double
    Private _DISC_PERC As Double

    Private ORDER_ID As Integer
    Private ITEM_WISE_VAT As Boolean
    Private CATLOG_ENBL As Boolean

    Private _CoNature As String

    Private _REPEAT_ITM_ROW As Integer
    Private _FRIEGHT As String

    Private _ewaygen As String

    Private state_code As Integer

    Dim mdDifference As Double
    ''' <summary>
    ''' False until assigned, so this flag reads as not set until code stores a value in it.
    ''' </summary>
    Private _currentyearentry As Boolean

    Private whatsAppEnabled As Boolean


End Class
