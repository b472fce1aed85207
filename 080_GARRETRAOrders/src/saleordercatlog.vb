' Declares the Windows Forms designer part of the saleordercatlog form: the catalog, barcode,
' quantity and related controls it exposes WithEvents, and the class-level fields that hold its
' state.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Math
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.IO.Ports
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel.TypeConverter
Imports Infragistics.Win
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses,
    ''' and Friend makes them reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TXT_QTY As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TXT_PCS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents PNL_CATLOG As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents TXT_TARIF As TextBox
    Friend WithEvents BTN_BARCOD As Button
    Friend WithEvents TXT_REFAC As TextBox
    Friend WithEvents LBL_REFAC As Label
    Friend WithEvents TXT_BARCODE As TextBox
    Friend WithEvents TXT_CATLOG As TextBox

#Region " Variables "
    ''' <summary>
    ''' Class-level Dim fields are Private; until assigned, Booleans start False, Doubles start at
    ''' 0, and Strings, DataTables and other references start as Nothing, so any code reading them
    ''' first must allow for those defaults.
    ''' </summary>
    Dim NET_AMOUNT As Double
    Dim LOADING As Boolean
    Dim DTBLE_ITEMS As DataTable
    Dim COMPANY_DESIMALS_FORMAT As String
    Dim ROUNDOFF_NET_AMT As Boolean
    Dim ACTUAL_NET_AMOUNT As Double
    Dim ALLOW_DESPATCH_DETAILS As Boolean
    Dim SINGLE_ACCOUNT_POSTING As Boolean
    Dim PARTYWISE_ITEMS As Boolean
    Dim BARCODE_ENTRY As Boolean
    Dim MERGE_SIMILAR_ENTRIES As Boolean
    Dim BILL_MOVE_SELECTED_ACTION As String
    Dim ACCOUNT_AUTO_CASTING As Boolean
    Dim REPEAT_PARTY_ACCOUNT As Boolean
    Dim ITEMWISE_VAT_POSTING As Boolean
    Dim REFERENCE_ACCOUNT As Integer
    Dim EPT_NATURE As String
    ''' <summary>
    ''' These two fields pair a mouse-press flag with a point; both start cleared, at False and at
    ''' (0,0).
    ''' </summary>
    Dim _mousedown As Boolean
    Dim _mousepos As System.Drawing.Point

#End Region
    Dim DT_ORDER_VOUCHERS As DataTable
    Dim DT_ORDER_ITEMS As DataTable
    Dim grdpbill As pbillgrd


    ''' <summary>
    ''' Date is a value type, so this field starts at Date.MinValue rather than Nothing.
    ''' </summary>
    Dim ORDER_DT As Date
    Dim pTAX_TYPE As String
    Dim pINV_TYPE As String

    ''' <summary>
    ''' Explicitly Private, which gives the same access as the Dim fields around it.
    ''' </summary>
    Private APP_OPTIONS As GARRETRA.Options.GetOption
    Dim PACK_RATE As Double
    ''' <summary>
    ''' ArrayList stores its items as Object, so values read back from it need a cast or conversion.
    ''' </summary>
    Dim ARLIST_CARTONS As ArrayList
    Dim _PARTYNAME As String
    Dim _PARTYADD As String
    Dim CATLOG_ENBL As Boolean
    Dim RATE_LVL_ENBLED As Boolean
    Dim _ComnFunc As GARRETRA.Common.comfunc
    Dim LISTERTYPE As String
    Dim _parantMenu As Int32
    Dim _REPEAT_ITM_ROW As Integer
    Dim ITEMWISE_VAT As Boolean
    Dim ITEMWISE_VAT_TABLE As DataTable
    Dim grdOrderVh As ordervh
    Dim grdOrderitem As orderitems
    Dim dsBills As DataSet
    Dim aListBill As ArrayList
    Dim flxALCols As AddLessCols
    Dim CopiedString As String
    Dim EditMode As Boolean
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' This is a MySql.Data connection object; it stays Nothing until one is created and assigned.
    ''' </summary>
    Dim conn As MySqlConnection
    Dim _CompanyID As Integer
    Dim _UserID As Integer
    Dim _AcFromDateYear As Integer
    Dim _AcToDateYear As Integer
    Dim _DSerial As String
    Dim _mnuAccountName As String
    Dim DATA_SAVING_TABLE As String
    Dim DATA_GETTING_TABLE As String
    Dim _mnuMasterAcID As Integer
    Dim _mnuType As Integer
    Dim _AcYear As String
    Dim _mnuName As String
    Dim _EPTemplateID As Integer
    Dim _ScreenWidth As Integer
    ''' <summary>
    ''' Like ORDER_DT, this DateTime starts at DateTime.MinValue when nothing has been assigned.
    ''' </summary>
    Dim _SelectedDate As DateTime
    Dim _TDSPercentage As Double    'percentage to be determined in mastersetup
    Dim _bckColor As System.Drawing.Color
    Dim SchemaDataTable As DataTable
    Dim _SDays As Integer
    Dim GeneratedBill As String
    Dim _BrokerCode As Integer
    Dim ShowMessageIfReservered As Boolean
    Dim AddLessDSet As DataSet
    Dim FirstRun_for_textChange_AccountList As Boolean
    ''' <summary>
    ''' This Double starts at 0 until a value is stored in it.
    ''' </summary>
    Dim RateColEditValue As Double

    Dim _DatabaseName As String    'FOR HALL INTEGRASTION
End Class
