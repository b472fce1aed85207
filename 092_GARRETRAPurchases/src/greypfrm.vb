' Declares the controls and private state of a Windows Forms data-entry form: grids, panels,
' masked date boxes, combo boxes, buttons and labels declared WithEvents so handlers can bind to
' them with Handles clauses, plus flags, totals, identifiers and data containers shared by the
' form's methods. No field is initialised here, so every Boolean starts False, every number 0,
' every Date at its minimum and every object reference Nothing until code assigns it. Data access
' spans three providers: SqlClient and OleDb imported here, and a MySQL connection named in full.
' Because this state sits in instance fields, the order in which methods set and read them decides
' what each sees.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Linq
Imports GARRETRA.Options

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets other code in the same assembly reach this calendar directly, not only
    ''' the form's own methods.
    ''' </summary>
    Friend WithEvents MCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshALDescriptionListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshItemQualityListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_ItemList As System.Windows.Forms.Panel
    ''' <summary>
    ''' One of several C1FlexGrid fields; each is a separate grid instance, so the item list, taka
    ''' entry, taka total, misc and inward grids share no rows unless code copies them across.
    ''' </summary>
    Friend WithEvents flx_ItemList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_GrdEditor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Previous As System.Windows.Forms.Button
    Friend WithEvents btn_Next As System.Windows.Forms.Button
    Friend WithEvents gpBx_Entry As System.Windows.Forms.Panel
    Friend WithEvents gpBx_AddLess As System.Windows.Forms.Panel
    Friend WithEvents lbl_NetAmount As System.Windows.Forms.Label
    Friend WithEvents gbBx_Misc As System.Windows.Forms.Panel
    Friend WithEvents flx_Misc_Defalt As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_flxMic As System.Windows.Forms.Panel
    Friend WithEvents flx_Misc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_delivery As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Checker As System.Windows.Forms.Label
    ''' <summary>
    ''' A MaskedTextBox yields text shaped by its mask rather than a Date, so any conversion has to
    ''' cope with an entry that is still incomplete.
    ''' </summary>
    Friend WithEvents txtmsk_ChkrDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_Chker_Date As System.Windows.Forms.Label
    Friend WithEvents cmb_Checker As System.Windows.Forms.ComboBox
    Friend WithEvents txtmsk_ChlnDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_ChDate As System.Windows.Forms.Label
    Friend WithEvents cmb_Godwn As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Godwn As System.Windows.Forms.Label
    Friend WithEvents CopyCurrentRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteCurrentRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_odr_lst As System.Windows.Forms.Panel
    Friend WithEvents flx_taka_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_o_ok As System.Windows.Forms.Button
    Friend WithEvents btn_o_close As System.Windows.Forms.Button
    Friend WithEvents pnl_title As System.Windows.Forms.Panel
    Friend WithEvents lbl_taka As System.Windows.Forms.Label
    Friend WithEvents flx_taka_total As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chkbx_Auto As System.Windows.Forms.CheckBox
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
    Friend WithEvents lbl_iweht As System.Windows.Forms.Label
    Friend WithEvents numedt_we As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents nedit_porder As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lbl_porder As System.Windows.Forms.Label
    Friend WithEvents gp_vhlister As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ll_select As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_cancel As System.Windows.Forms.LinkLabel
    Friend WithEvents flx_inw_items As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_inw_vhers As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbl_outvhnos As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TDS_msg As System.Windows.Forms.Label

    ''' <summary>
    ''' Starts False; its partner _mousepos starts as Point.Empty, which is (0, 0), until assigned.
    ''' </summary>
    Private _mousedown As Boolean
    Private _mousepos As Point
    ''' <summary>
    ''' Starts as Nothing; a Double formatted with a Nothing format string falls back to the general
    ''' "G" format, so output is unformatted until this is set.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String
    Private ROUNDOFF_NET_AMT As Boolean
    Private REPEAT_PARTY_ACCOUNT As Boolean
    ''' <summary>
    ''' Being a Double, sums held here carry binary rounding, for example 0.1 + 0.2 gives
    ''' 0.30000000000000004 unless rounded before display or storage.
    ''' </summary>
    Private NET_AMOUNT As Double                                                    'Global Variable To Transfer value From Proecdure To Proceduer
    Private ACTUAL_NET_AMOUNT As Double                                             'Global Variable to hold Net Amount of the bills
    Private ALLOW_DESPATCH_DETAILS As Boolean                                       'GLOBAL VARIABLE TO ALLOW DESPATCH DETAILS TO BE STORE IN TABLE OUT_DESPATCH
    Private BILL_MOVE_SELECTED_ACTION As String                                     'GLOBAL VARIABLE TO HOLD BillMove ACTION Selection
    Private SINGLE_ACCOUNT_POSTING As Boolean
    Private TAKAWISE_PURCHASE_ENABLED As Boolean
    Private SIMPLE_TAKAWISE_PURCHASE As Boolean
    Private ACCOUNT_AUTO_CASTING As Boolean                                     'if True  ===> Account autocorrection will be done
    'if False =====> Account cell will be enabled and updated with selcted bills
    Private ENABLE_AUTO_ENTRY As Boolean
    Private REFERENCE_ACCOUNT_ID As Integer
    Private LOADING_ORDER As Boolean
    Private _ComnFunc As GARRETRA.Common.comfunc
    Private _WEAVER As Integer
    Private _TOTMTRS As Double                                                          'GLOBAL VARIABLE TO STORE TOTAL METERS

    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the neighbouring Private
    ''' declarations.
    ''' </summary>
    Dim PRINTMODE As String
    Private _GET_DATA_TBLE As String
    '~~~~~~~~~~~~~~~~~~~~~!!!*!!!~~~~~~~~~~~~~~~~~~~~~
    ' Enumeration "grdcols"
    ' For Maintaning Column SL in Entry grid
    '~~~~~~~~~~~~~~~~~~~~~~~~~*~~~~~~~~~~~~~~~~~~~~~~~
    Private grdcol As grdcols
    Private ENUMEPTSTYLE As EPTStyleEnum
    '~~~~~~~~~~~~~~~~~~~~~~~~~*~~~~~~~~~~~~~~~~~~~~~~~~~
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    '
    '   Creation Date   :   4 / 4 / 2007
    '   Creation Time   :   10 :38
    '
    ' datatSet for bills in this instance 
    ' Each Inward Bill must have a dataset with
    ' reocord of all the details
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Private dsBills As DataSet                                      ' datatSet for bills in this instance 
    ''' <summary>
    ''' ArrayList stores elements as Object, so each read needs a cast and a wrong element type
    ''' fails only at run time, not at compile time.
    ''' </summary>
    Private aListBill As ArrayList
    Private validator As GARRETRA.Validators.verify
    Private flxALCols As AddLessCols
    Private CopiedString As String
    Private EditMode As Boolean
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Kept as a field and reused across calls, so commands run through it only while it is open,
    ''' and closing it in one place affects every later use.
    ''' </summary>
    Private conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Starts at 0 until a company is chosen, so code reading it earlier sees 0 rather than a real
    ''' ID.
    ''' </summary>
    Private _CompanyID As Integer                                                       'Holds Global ID OF SElected Company
    Private _UserID As Integer
    Private _AcFromDateYear As Integer
    Private _AcToDateYear As Integer
    Private _DSerial As String
    Private _mnuAccountName As String
    Private _mnuMasterAcID As Integer
    Private _mnuType As Integer
    Private _AcYear As String
    Private _mnuName As String
    Private _EPTemplateID As Integer                                                    'THIS IS GLOBAL TEMPLATE ID FOR EACH MENU ACCORDING CHANGE
    Private _ScreenWidth As Integer
    ''' <summary>
    ''' Starts at 1/1/0001 until assigned, a value outside the range of SQL Server's datetime type,
    ''' which begins in 1753.
    ''' </summary>
    Private _SelectedDate As Date
    Private _TDSPercentage As Double
    Private _bckColor As Color
    ''' <summary>
    ''' Nothing until a DataTable is assigned; reading its Rows or Columns before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private SchemaDataTable As DataTable
    Private _SDays As Integer
    Private GeneratedBill As String
    Private _BrokerCode As Integer
    Private ShowMessageIfReservered As Boolean
    Private AddLessDSet As DataSet                                                      'HOLDS ADD LESS DESCRIPTION DATASET WHILE EDITING
    Private FirstRun_for_textChange_AccountList As Boolean
    Private RateColEditValue As Double
    Private ACTIVATEOUTWARDENTRY As Boolean
    Private _DatabaseName As String
    ''' <summary>
    ''' Same rule as SchemaDataTable: Nothing until a table is assigned, so any access before that
    ''' throws.
    ''' </summary>
    Private TAKA_TABLE As DataTable
    Private LOADING As Boolean
    ''' <summary>
    ''' GetOption resolves through the GARRETRA.Options import at the top, so no namespace prefix is
    ''' needed here.
    ''' </summary>
    Private APP_OPTION As GetOption
    Private AC_POSTING As String
    Private _DISC_PERC As Double

    ''' <summary>
    ''' Starts False, so automatic add-less stays off until code sets this flag.
    ''' </summary>
    Private AUTO_ADD_LESS As Boolean                                         'HOLDS GLOBAL VALUE TO ENABLE AUTO ADD LESS
End Class
