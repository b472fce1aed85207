' Declares a Windows Forms form's designer-managed controls and its private working state. The
' controls are buttons, text boxes, labels, panels, several ComponentOne C1FlexGrid grids, two
' context menus, an ErrorProvider, a HelpProvider and a MonthCalendar. The state is Double,
' Integer, String and Boolean fields, plus DataTables, DataSets, an ArrayList, a MySQL connection
' and helper objects. The controls are Friend WithEvents fields, so handlers can bind to them with
' Handles clauses and any code in the same assembly can reach them. The private fields keep their
' type defaults (False, 0, Nothing, DateTime.MinValue, Color.Empty) until code assigns them, so
' anything that reads them must run after that assignment.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves the Handles-bound handlers from the old
    ''' instance to the new one, so replacing one of these fields also rewires its events.
    ''' </summary>
    Friend WithEvents btn_Print As Button
    Friend WithEvents btn_Save As Button
    Friend WithEvents btn_Close As Button
    Friend WithEvents pnl_ALGrd As Panel
    ''' <summary>
    ''' C1FlexGrid is the ComponentOne grid control; this grid and the next three are each declared
    ''' right after a Panel field.
    ''' </summary>
    Friend WithEvents flx_AddLess As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_ALTotl As Panel
    Friend WithEvents flx_AlTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel2 As Panel
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_flxTotal As Panel
    Friend WithEvents flx_ETotals As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents gpBx_Head_1 As GroupBox
    Friend WithEvents txt_VucherNo As TextBox
    Friend WithEvents txtmsk_Date As MaskedTextBox
    Friend WithEvents txt_LotNo As TextBox
    Friend WithEvents lbl_ChDate As Label
    Friend WithEvents txt_Bill As TextBox
    Friend WithEvents txt_Account As TextBox
    Friend WithEvents lbl_lotNo As Label
    Friend WithEvents lbl_Voucher As Label
    Friend WithEvents lbl_Challan As Label
    Friend WithEvents lbl_PartyAc As Label
    Friend WithEvents btn_Refresh As Button
    Friend WithEvents pnl_MainProcess As Panel
    Friend WithEvents lbl_ProText As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents txt_MainAc As TextBox
    Friend WithEvents lbl_PurcseAc As Label
    Friend WithEvents lbl_CustBal As Label
    ''' <summary>
    ''' Each of the two ContextMenuStrip fields is followed by ToolStripMenuItem and
    ''' ToolStripSeparator fields; a separator is a non-clickable divider between items.
    ''' </summary>
    Friend WithEvents cntxtMnuSrp As ContextMenuStrip
    Friend WithEvents InsertRowAtLastToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertRowAthereToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents RemoveCurrentRowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cntxtAddLessmnu As ContextMenuStrip
    Friend WithEvents mitm_InsertLast As ToolStripMenuItem
    Friend WithEvents mitm_Inserthere As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mitm_Removerow As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents RecalculateWithDefaultvaluesToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' ErrorProvider shows an error icon with a message beside a control after SetError is called
    ''' with non-empty text, and clears it when the text is empty; HelpProvider attaches help
    ''' strings or topics to controls.
    ''' </summary>
    Friend WithEvents ErrProvdr As ErrorProvider
    Friend WithEvents hlpProvdr As HelpProvider
    ''' <summary>
    ''' MonthCalendar reports its selection as DateTime values, the same type as the _SelectedDate
    ''' field.
    ''' </summary>
    Friend WithEvents MCalendar As MonthCalendar
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents RefreshALDescriptionListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents RefreshItemQualityListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pnl_ItemList As Panel
    Friend WithEvents flx_ItemList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_GrdEditor As TextBox
    Friend WithEvents btn_Previous As Button
    Friend WithEvents btn_Next As Button
    Friend WithEvents gpBx_Entry As Panel
    Friend WithEvents gpBx_AddLess As Panel
    Friend WithEvents lbl_NetAmount As Label
    Friend WithEvents gbBx_Misc As Panel
    Friend WithEvents flx_Misc_Defalt As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnl_flxMic As Panel
    Friend WithEvents flx_Misc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_delivery As TextBox
    Friend WithEvents txt_REFAC As TextBox
    Friend WithEvents lbl_purcVhrs As Label
    Friend WithEvents txt_remarks As TextBox
    Friend WithEvents lbl_Remarks As Label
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
    Friend WithEvents pnl_odr_lst As Panel
    Friend WithEvents lbl_totltaks As Label
    Friend WithEvents flx_taka_total As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_taka_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_o_ok As Button
    Friend WithEvents btn_o_close As Button
    Friend WithEvents pnl_title As Panel
    Friend WithEvents lbl_taka As Label
    Friend WithEvents flx_p_vhers As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents txt_search_vh As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents pnl_dout_taka As Panel
    Friend WithEvents flx_dout_tot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flx_dout_takas As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents txt_sbill As TextBox

    ''' <summary>
    ''' These hold False and Point (0,0) until they are assigned.
    ''' </summary>
    Private _mousedown As Boolean
    Private _mousepos As Point
    ''' <summary>
    ''' Double fields start at 0.0, so reading one before assignment gives zero rather than an
    ''' error.
    ''' </summary>
    Private NET_AMOUNT As Double
    ''' <summary>
    ''' A String field starts as Nothing, not as an empty string.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String
    Private ROUNDOFF_NET_AMT As Boolean
    Private ACTUAL_NET_AMOUNT As Double
    Private ALLOW_DESPATCH_DETAILS As Boolean
    Private BILL_MOVE_SELECTED_ACTION As String
    Private REFERENCE_ACCOUNT_ID As Integer
    Private TAKAWISE_ENTRY As Boolean
    Private ACCOUNT_AUTO_CASTING As Boolean
    Private LOADING As Boolean
    Private REPEAT_PARTY_ACCOUNT As Boolean
    Private _DatabaseName As String
    ''' <summary>
    ''' DataTable fields start as Nothing, so touching Rows or Columns before a table is created
    ''' throws NullReferenceException.
    ''' </summary>
    Private TAKA_TABLE As DataTable
    Private NON_PURCHASE_ENTRY As Boolean
    Private TAKA_SMALLA_TABLE As DataTable
    Private AC_POSTING As String

    Private grdvhcol As grdvhcols

    ''' <summary>
    ''' The DataSet and ArrayList also start as Nothing and must be created before items or tables
    ''' are added.
    ''' </summary>
    Private dsBills As DataSet
    Private aListBill As ArrayList
    Private EvaluatEv As ExpressionEv.ComputeExpressions
    Private ColCheckEx As ColumnCheckEx.CheckColumn
    Private flxALCols As AddLessCols
    Private CopiedString As String
    Private EditMode As Boolean
    Private validator As GARRETRA.Validators.verify
    Private Services As RaldaDor.Services.Fetch
    Private _ComnFunc As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Connection object from MySQL Connector/NET; it is Nothing until created and must be opened
    ''' before commands can run on it.
    ''' </summary>
    Private conn As MySql.Data.MySqlClient.MySqlConnection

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
    ''' A DateTime field defaults to DateTime.MinValue, not to the current date.
    ''' </summary>
    Private _SelectedDate As DateTime
    Private _TDSPercentage As Double
    ''' <summary>
    ''' A Color field defaults to Color.Empty, whose IsEmpty is True; it differs from both
    ''' Color.Black and Color.Transparent.
    ''' </summary>
    Private _bckColor As Color

    Private SchemaDataTable As DataTable

    '26/9/2014
    Private _SDays As Integer
    Private GeneratedBill As String
    Private _BrokerCode As Integer

    Private ShowMessageIfReservered As Boolean
    ''' <summary>
    ''' This DataSet is also Nothing until assigned.
    ''' </summary>
    Private AddLessDSet As DataSet

    Private FirstRun_for_textChange_AccountList As Boolean

    Private RateColEditValue As Double
    Private _parantMenu As Integer

    Private SHOW_ITEM_LISTER As Boolean

End Class
