' Declares the controls, working fields and public settings of a Windows Forms form. This part
' holds only declarations. Because the class is Partial, every field here is shared with all other
' parts of frmTakaInward. A group box with text boxes, labels, a grid, OK and Cancel buttons and a
' message label comes first. It is followed by private flags, numbers and data holders, and then
' auto-implemented properties that outside code can set before the form is used.
Imports RaldaDor
Imports GARRETRA.Common
Imports GARRETRA.Options
Imports GARRETRA.Printing
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.IO.File
Imports ColumnCheckEx.CheckColumn
Imports GARRETRA.Validators

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container field of the designer pattern. Like every reference field here, it is Nothing
    ''' until code inside the class assigns it, since it is Private.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class attach to these controls' events through
    ''' Handles clauses. Friend exposes the controls to the whole assembly, not just this class.
    ''' </summary>
    Friend WithEvents gp_lotd As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_lotd_challn As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_mill As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_lot As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbl_inw As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_weaver As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_mtrs As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_pcs As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_short As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_shrt_perc As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid type comes from the imported C1.Win.C1FlexGrid library.
    ''' </summary>
    Friend WithEvents flx_lotd As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_lotd_ok As System.Windows.Forms.Button
    Friend WithEvents btn_lotd_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_key_msg As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_outmtrs As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_lotd_outpcs As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label

#Region "VARIABLES AND CONTROLS"
    ''' <summary>
    ''' Value fields start at their language defaults until assigned: False for Boolean, 0 for
    ''' numbers and an origin Point.
    ''' </summary>
    Private _mousedown As Boolean
    Private _mousepos As Point
    '///////////////////////////////////////////////TAKA RELATED VARIABLES //////////////////////////////////////////////////////////
    Private NET_AMOUNT As Double


    Private COMPANY_DESIMALS_FORMAT As String
    Private ROUNDOFF_NET_AMT As Boolean

    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private ACTUAL_NET_AMOUNT As Double
    Private ALLOW_DESPATCH_DETAILS As Boolean
    Private SINGLE_ACCOUNT_POSTING As Boolean
    Private BILL_MOVE_SELECTED_ACTION As String
    Private REFERENCE_ACCOUNT_ID As Integer
    Private ACCOUNT_AUTO_CASTING As Boolean
    Private TAKAWISE_ENTRY As Boolean
    Private LOADING As Boolean
    Private MILL_WRITE_OFF_ENTRY As Boolean

    Private LOT_LOCATOR As String
    Private MILL_PERC As Double

    'USEFUL CONTROLS
    Private fLOT As flxLOT 'LOTS INFO COLUMNS OF FLX_LOTS FLEX GRID
    Private inwCol As inwCols 'COLUMNS OF FLEXGRID
    Private dsBills As DataSet 'Temporary dataset

    ''' <summary>
    ''' ArrayList is non-generic, so items come back as Object and need a cast when read.
    ''' </summary>
    Private aListBill As ArrayList 'Array list of bills
    Private EvaluatEv As ExpressionEv.ComputeExpressions
    Private ColCheckEx As ColumnCheckEx.CheckColumn

    'ADDLESS RELATED VARIABLES
    Private flxALCols As AddLessCols 'columns of al grid
    Private CopiedString As String
    Private EditMode As Boolean

    Private Services As RaldaDor.Services.Fetch
    Private validator As verify
    Private conn As MySqlConnection

    ''' <summary>
    ''' Public auto-implemented properties meant to be filled by whoever creates the form. Any left
    ''' unset keep their defaults: 0, Nothing, Date.MinValue or Color.Empty.
    ''' </summary>
    Public Property CompanyID As Integer
    Public Property UserID As Integer

    Public Property AcFromDateYear As Integer
    Public Property AcToDateYear As Integer
    Public Property DSerial As String
    Public Property mnuAccountName As String
    Public Property mnuMasterAcID As Integer
    Public Property mnuType As Integer
    Public Property AcYear As String
    Public Property mnuName As String

    Public Property EPTemplateID As Integer

    Public Property ScreenWidth As Integer

    Public Property SelectedDate As Date

    Public Property TDSPercentage As Double
    Public Property bckColor As System.Drawing.Color


    Private SchemaDataTable As DataTable
    Private _SDays As Integer
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the neighbouring declarations.
    ''' </summary>
    Dim GeneratedBill As String
    Private _BrokerCode As Integer
    Private ShowMessageIfReservered As Boolean

    Private AddLessDSet As DataSet 'FOR DUMPPING DEFAULT ADD LESS VALUES AND IF DEFAULT ADD LESS VALUES FOUND USE IT
    Private FirstRun_for_textChange_AccountList As Boolean
    Private RateColEditValue As Double
    Private _DatabaseName As String

    Private TAKA_TABLE As DataTable
    Private AC_POSTING As String

#End Region

End Class
