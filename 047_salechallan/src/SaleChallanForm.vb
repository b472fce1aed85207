' Declares part of a designer-generated Windows Forms form class. It holds references to the
' form's combo boxes, text boxes, labels, panel and button, plus private numeric, flag, text,
' table, dataset and connection fields that all members of the class share. Because the class is
' Partial, these declarations merge with its other partial declarations into a single form type.
' The MySql import lets conn be declared with the short name MySqlConnection.
Imports GARRETRA.Printing
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of the class attach to these controls' events through Handles
    ''' clauses. Assigning another control to one of these fields detaches those handlers from the
    ''' old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents CMB_RATE_LVL As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TXT_QTY As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TXT_PCS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents PNL_CATLOG As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TXT_TARIF As System.Windows.Forms.TextBox
    Friend WithEvents BTN_BARCOD As System.Windows.Forms.Button
    Friend WithEvents TXT_REFAC As System.Windows.Forms.TextBox
    Friend WithEvents LBL_REFAC As System.Windows.Forms.Label
    Friend WithEvents cmbSalesMan As System.Windows.Forms.ComboBox
    Friend WithEvents lblSalesMan As System.Windows.Forms.Label

    ''' <summary>
    ''' Until assigned, each field holds its type's default: a Double holds 0, a Boolean holds
    ''' False, and a String, DataTable, DataSet or other reference type holds Nothing. Code that
    ''' reads a field before it is set up must allow for these values.
    ''' </summary>
    Private NET_AMOUNT As Double
    Private LOADING As Boolean
    Private DTBLE_ITEMS As DataTable
    Private COMPANY_DESIMALS_FORMAT As String
    Private ROUNDOFF_NET_AMT As Boolean
    Private ACTUAL_NET_AMOUNT As Double
    Private ALLOW_DESPATCH_DETAILS As Boolean
    Private SINGLE_ACCOUNT_POSTING As Boolean
    Private PARTYWISE_ITEMS As Boolean
    Private BARCODE_ENTRY As Boolean
    Private MERGE_SIMILAR_ENTRIES As Boolean
    Private BILL_MOVE_SELECTED_ACTION As String
    Private ACCOUNT_AUTO_CASTING As Boolean
    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private ITEMWISE_VAT_POSTING As Boolean
    Private REFERENCE_ACCOUNT As Integer
    Private EPT_NATURE As String
    Private _mousedown As Boolean
    Private _mousepos As Point
    Private DT_ORDER_VOUCHERS As DataTable
    Private DT_ORDER_ITEMS As DataTable
    Private grdpbill As pbillgrd
    ''' <summary>
    ''' Date is a value type, so ORDER_DT and _SelectedDate start at the minimum Date value, never
    ''' Nothing.
    ''' </summary>
    Private ORDER_DT As Date
    Private pTAX_TYPE As String
    Private pINV_TYPE As String
    Private APP_OPTIONS As GARRETRA.Options.GetOption
    Private PACK_RATE As Double
    ''' <summary>
    ''' ArrayList is untyped, so its items come back as Object and need a cast before use.
    ''' </summary>
    Private ARLIST_CARTONS As ArrayList
    Private _PARTYNAME As String
    Private _PARTYADD As String
    Private CATLOG_ENBL As Boolean
    Private RATE_LVL_ENBLED As Boolean
    Private _ComnFunc As GARRETRA.Common.comfunc
    Private LISTERTYPE As String
    Private _parantMenu As Integer
    Private REPEAT_ITM_ROW As Boolean
    Private ITEMWISE_VAT As Boolean
    Private ITEMWISE_VAT_TABLE As DataTable
    Private SUBLISTMODE As String
    Private SUBLISTCALCULATIONMODE As String
    Private AUTO_ADD_LESS As Boolean
    Private REPEAT_ITEMS As Boolean
    Private ITEM_SUM As Boolean
    Private grdOrderVh As ordervh
    Private grdOrderitem As orderitems
    Private dsBills As DataSet
    Private flxALCols As AddLessCols
    Private CopiedString As String
    Private EditMode As Boolean
    Private Services As RaldaDor.Services.Fetch
    Private conn As MySqlConnection
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _AcFromDateYear As Integer
    Private _AcToDateYear As Integer
    Private _DSerial As String
    Private _mnuAccountName As String
    Private DATA_SAVING_TABLE As String
    Private DATA_GETTING_TABLE As String
    Private _mnuMasterAcID As Integer
    Private _mnuType As Integer
    Private _AcYear As String
    Private _mnuName As String
    Private _EPTemplateID As Integer
    Private _ScreenWidth As Integer
    Private _SelectedDate As Date
    Private _TDSPercentage As Double
    ''' <summary>
    ''' Color is a structure, so _bckColor starts as Color.Empty until it is assigned.
    ''' </summary>
    Private _bckColor As Color
    Private SchemaDataTable As DataTable
    Private _SDays As Integer
    Private GeneratedBill As String
    Private _BrokerCode As Integer
    Private ShowMessageIfReservered As Boolean
    Private AddLessDSet As DataSet
    Private FirstRun_for_textChange_AccountList As Boolean
    Private RateColEditValue As Double
    Private _DatabaseName As String
    Private validator As GARRETRA.Validators.verify
End Class
