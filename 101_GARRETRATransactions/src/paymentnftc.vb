' Declares the fields of a designer-generated Windows Forms form: labels, a text box, a check box,
' buttons, group boxes and a C1FlexGrid, plus state for a MySQL connection, several DataTables,
' grid column schemas and mouse tracking. No methods or initializers appear, so every field starts
' at its language default: Nothing for references and strings, False for Booleans and zero for
' Integers. Declaring the controls WithEvents lets methods of this class handle their events with
' Handles clauses.
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access makes each control below reachable from any code in the same assembly, not
    ''' only from this form.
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
    Friend WithEvents gb_bill_info As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_binf_remarks As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lbl_binf_broker As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lbl_binf_delto As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GP_RG_DATA As Infragistics.Win.Misc.UltraGroupBox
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

    ''' <summary>
    ''' Point is a structure, so _mousepos holds (0,0), the same as Point.Empty, until it is
    ''' assigned, while _mousedown starts False.
    ''' </summary>
    Private _mousedown As Boolean
    Private _mousepos As Point

    ''' <summary>
    ''' The three Integer fields in this group start at zero and the five String fields start as
    ''' Nothing, so string members such as Length cannot be read before assignment without a
    ''' NullReferenceException.
    ''' </summary>
    Private _mnuType As Integer
    Private _mnuAcTransID As Integer
    Private _mnuName As String
    Private _mnuAcName As String
    Private _coid As Integer
    Private _UserID As Integer
    Private _AcYear As String
    Private _DSerial As String

    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private fields around
    ''' it.
    ''' </summary>
    Dim EditMode As Boolean
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' conn starts as Nothing, so it must be assigned a MySqlConnection and opened before any
    ''' command can run on it.
    ''' </summary>
    Dim conn As MySqlConnection
    Dim TABLE_NARATIONS As DataTable
    Dim DTABLE_BILLS As DataTable
    Dim DTBLE_ACMASTER As DataTable
    Dim DTBLE_COMPANY As DataTable
    Dim COMPANY_DESIMALS_FORMAT As String
    Dim LOADED_FROM_LEDGER As Boolean

    ''' <summary>
    ''' ArrayList stores items as Object, so Integers and other value types are boxed when added and
    ''' each item read back needs a cast.
    ''' </summary>
    Private ALIST_BILLS As ArrayList

    Private _ComnFnc As GARRETRA.Common.comfunc
    'Flex Schema
    Dim frgcols As frgcol
    Dim fcolMain As fmastercol
    Dim fcolbills As fchild
    Dim fcolold As OldReceiptColumns
    Dim fcolentry As fentry

    ''' <summary>
    ''' As a DateTime structure, _SelectedDate holds DateTime.MinValue until it is set, not Nothing.
    ''' </summary>
    Private _SelectedDate As DateTime
    Private DTBLE_ADDLESS As DataTable
    Dim DTBLE_RECENT_BILL_PAY As DataTable
    Private DTBLE_PAYMENTS As DataTable
    Private EvaluatEv As ExpressionEv.ComputeExpressions
    ''' <summary>
    ''' The three fields with the suffix 1 pair one for one by name with the three before them, and
    ''' all six are Strings that start as Nothing.
    ''' </summary>
    Dim garretra_clearingdate As String
    Dim garretra_slipno As String
    Dim garretra_tallied As String
    Dim garretra_clearingdate1 As String
    Dim garretra_slipno1 As String
    Dim garretra_tallied1 As String
    ''' <summary>
    ''' Starts False, so any branch that tests this flag takes its False path until the flag is set.
    ''' </summary>
    Private CAL_CHQ_AMT_FRM_PAY As Boolean
    ''' <summary>
    ''' validator stays Nothing until it is assigned, so calling any of its members before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Private validator As GARRETRA.Validators.verify

End Class
