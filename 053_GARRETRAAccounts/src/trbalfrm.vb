' Declares the window's controls (date boxes, filter and result grids, checked company and
' account-group selectors, balance range boxes and action buttons) together with the form-level
' fields that hold its connection, data tables and print state. Dispose is the only method here,
' and it releases the designer container before the base form. With Option Strict Off, late
' binding and implicit narrowing conversions are allowed, while Option Explicit On still requires
' every variable to be declared.
Option Strict Off
Option Explicit On
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports GARRETRA.Lister
Imports GARRETRA.Printing.FinalRepots
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class trbalfrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on the Dispose() path (disposing True). The finalizer path
        ' passes False and skips them, because managed objects may already have been finalized.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not components was Nothing, so the form's own handle and
        ' child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls. Each field stays
    ''' Nothing until a control is assigned to it.
    ''' </summary>
    Friend WithEvents gpbx_Filter As System.Windows.Forms.GroupBox
    Friend WithEvents txtmak_FromDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtmak_toDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cmb_types As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_show As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents flxtot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbl_promsg As System.Windows.Forms.Label
    Friend WithEvents chkbx_woop As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_proce As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_names As System.Windows.Forms.Label
    Friend WithEvents probar As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_filters As System.Windows.Forms.Panel
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents pnl_f_head As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkbx_setdefault As System.Windows.Forms.CheckBox
    Friend WithEvents flx_filters As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chkbx_selall As System.Windows.Forms.CheckBox
    Friend WithEvents ll_filters As System.Windows.Forms.LinkLabel
    Friend WithEvents rb_gcontseach As System.Windows.Forms.RadioButton
    Friend WithEvents rb_all As System.Windows.Forms.RadioButton
    Friend WithEvents txt_csearch As System.Windows.Forms.TextBox
    Friend WithEvents btn_load As System.Windows.Forms.Button
    Friend WithEvents btn_export As System.Windows.Forms.Button
    Friend WithEvents lbl_message As System.Windows.Forms.Label
    Friend WithEvents flx_cos As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flxtrbal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chk_mobile As System.Windows.Forms.CheckBox
    Friend WithEvents txt_city As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkSortCity As CheckBox
    Friend WithEvents rbAllCompany As RadioButton
    Friend WithEvents rbActiveCo As RadioButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents rbDtails As RadioButton
    Friend WithEvents rbSummary As RadioButton
    Friend WithEvents SHOW_PAN As CheckBox
    Friend WithEvents SHOW_CITY As CheckBox
    Friend WithEvents CHK_SHOW_SPERC As CheckBox
    Friend WithEvents SHOW_CODE As CheckBox
    Friend WithEvents BTN_JORNL As Button
    Friend WithEvents BTN_GRPCHNG As Button
    Friend WithEvents LBL_SEARCH As Label
    Friend WithEvents TXT_SEARCH As TextBox
    Friend WithEvents LBL_SRCH_MSG As Label
    ''' <summary>
    ''' A CheckedComboBoxEdit lets several account groups be checked at once rather than just one.
    ''' </summary>
    Friend WithEvents CMB_AC_GRP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label7 As Label
    ''' <summary>
    ''' TXT_BAL_FRM and TXT_BAL_TO are plain TextBoxes, so whatever is typed reaches the code as
    ''' text and must be converted before any numeric range comparison.
    ''' </summary>
    Friend WithEvents TXT_BAL_FRM As TextBox
    Friend WithEvents TXT_BAL_TO As TextBox
    Friend WithEvents CHK_SEL_ALL As CheckBox
    ''' <summary>
    ''' Like CMB_AC_GRP, this lets more than one company be checked.
    ''' </summary>
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents Label8 As Label
    Friend WithEvents BTN_LOAD_LDGER As Button
    Friend WithEvents chk_preyearbal As CheckBox
    Friend WithEvents BTN_SET_CHCKED As Button

    ''' <summary>
    ''' Dim at class level declares Private fields, so these are visible only inside this class and
    ''' its partial parts.
    ''' </summary>
    Dim bgrdCols As GrdCol, filtercol As filterGrd
    Dim Services As RaldaDor.Services.Fetch
    Dim conn As MySqlConnection
    Dim validator As verify
    ''' <summary>
    ''' Defaults to 0 until assigned, which is a value a real company ID lookup would have to tell
    ''' apart from an unset one.
    ''' </summary>
    Dim iCompanyID As Integer

    Dim iAcFromDateYear As Integer, iAcToDateYear As Integer
    Dim sAcYear As String
    ''' <summary>
    ''' All of these DataTables start as Nothing. Any member reading their Rows before they are
    ''' filled would throw a NullReferenceException.
    ''' </summary>
    Dim DTBLE_TRIAL As DataTable, DTBLE_AC_DISTINT As DataTable
    Dim DTBLE_AC_BALANCE As DataTable, DTBLE_OPENING As DataTable, DTBLE_GROUPS As DataTable
    Dim COMPANY_DESIMALS_FORMAT As String
    Dim USER_ID As Integer
    Dim oPrint As MIVOTOR.DosPrint


    Dim nPageNo As Integer
    Dim nPrintPageCtr As Integer

    ''' <summary>
    ''' The company selection is held in two forms: this String, and the Integer iCompanyID above.
    ''' </summary>
    Dim COMPANY_IDS As String
    Dim DTBLE_COMPANY As DataTable
    Dim _CoNature As String
    ''' <summary>
    ''' Both totals are Doubles and start at 0, so any sum built on them accumulates from zero
    ''' unless they are reset or assigned first.
    ''' </summary>
    Dim _TOTAL_SALES As Double, _TOTAL_PURCHASE As Double
    Dim _CtrlBind As ControlBindings
    Dim comnFunc As comfunc
End Class
