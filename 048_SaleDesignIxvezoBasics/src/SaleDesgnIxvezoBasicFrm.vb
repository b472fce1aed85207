' Declares the controls and private state of a Windows Forms form whose class is marked as
' designer-generated: menu items and separators, grids, panels, labels, text and masked boxes, a
' calendar, error and help providers and a filmstrip control, followed by option flags, data
' holders, helper objects and a MySQL connection field. Every control is declared Friend
' WithEvents, so handler methods in the class can bind to its events with Handles clauses, and any
' code in the same assembly can reach it. No field is given a starting value, so reference fields
' begin as Nothing, Boolean fields as False and numeric fields as zero.
Imports ExpressionEv
Imports System.Data.OleDb
Imports ColumnCheckEx
Imports C1.Win.C1FlexGrid
Imports RaldaDor.Services
Imports MySql.Data
Imports MySql.Data.MySqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mitm_Inserthere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mitm_Removerow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RecalculateWithDefaultvaluesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' An ErrorProvider shows an icon beside a control when an error text is set for that control,
    ''' and removes it when the text is cleared.
    ''' </summary>
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' A HelpProvider links controls to help strings or help-file topics shown when the user asks
    ''' for help on them, for example by pressing F1.
    ''' </summary>
    Friend WithEvents hlpProvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents MCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents pnl_AccList As System.Windows.Forms.Panel
    Friend WithEvents flx_AccList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshALDescriptionListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshItemQualityListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewItemQualityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_ItemList As System.Windows.Forms.Panel
    Friend WithEvents flx_designList As C1.Win.C1FlexGrid.C1FlexGrid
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
    Friend WithEvents txtmsk_chDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_chDate As System.Windows.Forms.Label
    Friend WithEvents txtPurPrder As System.Windows.Forms.TextBox
    Friend WithEvents lbl_pOrdr As System.Windows.Forms.Label
    Friend WithEvents pnl_desPrew As System.Windows.Forms.Panel
    Friend WithEvents fsctrl As Filmstrip.FilmstripControl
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

#Region "Private Members"

    ''' <summary>
    ''' Every field in this region is Private, so only code in this class reads or writes it. The
    ''' uppercase names are ordinary variables, not constants, and can change while the form runs.
    ''' </summary>
    Private IMAGE_PATH As String
    Private NET_AMOUNT As Double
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
    ''' <summary>
    ''' The DataTable stays Nothing until something assigns it, so reading its Rows before then
    ''' raises a NullReferenceException.
    ''' </summary>
    Private ITEMWISE_VAT_TABLE As DataTable

    ''' <summary>
    ''' The DataSet and the ArrayList both start as Nothing and must be created before rows or items
    ''' are added to them.
    ''' </summary>
    Private dsBills As DataSet
    Private aListBill As ArrayList
    Private EvaluatEv As ComputeExpressions
    Private ColCheckEx As CheckColumn
    Private flxALCols As AddLessCols
    Private CopiedString As String
    Private EditMode As Boolean
    Private Services As Fetch
    ''' <summary>
    ''' No New appears here, so the connection is Nothing until one is assigned. Calling Open on it,
    ''' or passing it to a MySqlCommand that is then run, fails until that happens.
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
    ''' Date is a value type, so this field starts at Date.MinValue rather than Nothing, and a test
    ''' for an unset date has to compare against that value.
    ''' </summary>
    Private _SelectedDate As Date
    Private _TDSPercentage As Double
    ''' <summary>
    ''' Color is a structure, so this field starts as an empty color whose IsEmpty property is True,
    ''' not as Nothing.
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
    ''' <summary>
    ''' The name starts as Nothing, not an empty string, so String.IsNullOrEmpty is the check that
    ''' covers both the unset and the blank case.
    ''' </summary>
    Private _DatabaseName As String

#End Region

End Class
