' Declares the payment voucher form's controls and private state. The controls are labels, a text
' box, a check box, two buttons, a panel, Infragistics group boxes and a C1FlexGrid that show
' account, bill, interest and TDS figures. The private fields cover a MySQL connection, several
' DataTables, column-definition helpers, an expression evaluator, a validator and Boolean mode
' flags. No field here has an initialiser, so each starts at its type's default value (Nothing,
' False, 0 or Date.MinValue) until code assigns it.
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports C1.Win.C1FlexGrid
Imports ExpressionEv
Imports GARRETRA.Users.Manager
Imports MySql.Data.MySqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents so that handlers can attach through Handles clauses.
    ''' Assigning a different control to one of these fields moves those handlers from the old
    ''' control to the new one.
    ''' </summary>
    Friend WithEvents txt_bal As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chk_movparty As System.Windows.Forms.CheckBox
    Friend WithEvents btn_prev As System.Windows.Forms.Button
    Friend WithEvents btn_next As System.Windows.Forms.Button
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
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TinLabel As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PanLabel As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LBL_BROKER As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LBL_CODE As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LBL_ADDRESS As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LBL_PARTY_INFO As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LBL_CHEQ_DAYS As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' gb_bill_info and GP_RG_DATA are Infragistics UltraGroupBox controls rather than standard
    ''' WinForms GroupBoxes.
    ''' </summary>
    Friend WithEvents gb_bill_info As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_binf_remarks As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lbl_binf_broker As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbl_binf_delto As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GP_RG_DATA As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' RgGrid is a C1FlexGrid, the only grid control declared on this form.
    ''' </summary>
    Friend WithEvents RgGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents InterestAmountLabel As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblIntDays As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblSDays As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblDhara As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblIntRate As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents BillDateLabel As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lblIntMonths As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents LBL_PACKING As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents LBL_INT_TOTAL As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lbl_party_rmk As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblTotalTDS As System.Windows.Forms.Label

    ''' <summary>
    ''' _mousedown starts as False, and _mousepos starts as Point.Empty, which is (0, 0), until they
    ''' are assigned.
    ''' </summary>
    Private _mousedown As Boolean
    Private _mousepos As Point


    ''' <summary>
    ''' The two Integer fields start at 0 and the two String fields start as Nothing, so any code
    ''' that reads the strings must allow for Nothing.
    ''' </summary>
    Private _mnuType As Integer
    Private _mnuAcTransID As Integer

    Private _mnuName As String
    Private _mnuAcName As String


    ''' <summary>
    ''' The Integer fields default to 0 and the String fields default to Nothing before they are
    ''' assigned.
    ''' </summary>
    Private _coid As Integer
    Private _UserID As Integer
    Private _AcYear As String
    Private _DSerial As String

    ''' <summary>
    ''' EditMode defaults to False.
    ''' </summary>
    Private EditMode As Boolean

    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The MySqlConnection starts as Nothing. It must be created and opened before any MySqlCommand
    ''' can run on it.
    ''' </summary>
    Private conn As MySqlConnection
    Private TABLE_NARATIONS As DataTable

    Private DTABLE_BILLS As DataTable
    Private DTBLE_ACMASTER As DataTable
    Private DTBLE_COMPANY As DataTable
    ''' <summary>
    ''' At class level, Dim declares a Private field. This format string starts as Nothing.
    ''' </summary>
    Dim COMPANY_DESIMALS_FORMAT As String
    Private LOADED_FROM_LEDGER As Boolean
    Private ALIST_BILLS As ArrayList 'COL DEF ALIST_BILLS
    Private _ComnFnc As comfunc  ''COL DEF _ComnFnc
    Private frgcols As frgcol   ''COL DEF frgcols
    Private fcolMain As fmastercol  ''COL DEF fcolMain
    Private fcolbills As fchild ''COL DEF fcolbills
    Private fcolold As OldGridRow  ''COL DEF fcolold
    Private fcolentry As fentry  ''COL DEF fcolentry 
    ''' <summary>
    ''' Until it is assigned, _SelectedDate holds Date.MinValue, which is 1 January 0001.
    ''' </summary>
    Dim _SelectedDate As Date

    Private DTBLE_ADDLESS As DataTable
    Private DTBLE_RECENT_BILL_PAY As DataTable

    Private DTBLE_PAYMENTS As DataTable    'MAIN PAYMENT TABLE

    Private EvaluatEv As ExpressionEv.ComputeExpressions

    ''' <summary>
    ''' The three String fields here and the three "1"-suffixed fields below are separate, so
    ''' setting one set leaves the other unchanged. All six start as Nothing.
    ''' </summary>
    Private garretra_clearingdate As String
    Private garretra_slipno As String
    Private garretra_tallied As String

    Private garretra_clearingdate1 As String
    Private garretra_slipno1 As String
    Private garretra_tallied1 As String

    ''' <summary>
    ''' CAL_CHQ_AMT_FRM_PAY defaults to False.
    ''' </summary>
    Private CAL_CHQ_AMT_FRM_PAY As Boolean

    ''' <summary>
    ''' The validator is declared as GARRETRA.Validators.verify and starts as Nothing.
    ''' </summary>
    Private validator As GARRETRA.Validators.verify
End Class
