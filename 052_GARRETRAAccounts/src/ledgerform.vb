' Declares the fields of a partial Form: tool-strip menu items, combo boxes, check boxes, text
' boxes, a group box with labels, and private per-instance state. That state covers company, year
' and report identifiers, a date range, three DataTables, several mode flags, settings and two
' print objects. There is no logic here, and each field holds its type's default until assigned.
' Option Strict Off allows late binding and implicit narrowing conversions without compile errors.
Option Strict Off
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports GARRETRA.Inventories
Imports GARRETRA.Reports.interface
Imports GARRETRA.Options.Interface

Imports GARRETRA.Retail.Purchases
Imports GARRETRA.Sales
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-generated forms keep their non-control components in this container so they can be
    ''' released together when the form is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents makes each control reachable within the assembly and lets methods attach
    ''' to its events through Handles clauses; assigning a new instance to the field moves those
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents gp_cell_cal As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_cell_sum As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_cell_cnt As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ttsm_del_trns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRecon As System.Windows.Forms.Button
    Friend WithEvents cmbACGroup As System.Windows.Forms.ComboBox
    Friend WithEvents ttsmLoadLedger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CHK_CO_ALL As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_acyear As System.Windows.Forms.ComboBox
    Friend WithEvents rb_sf_grp As System.Windows.Forms.CheckBox
    Friend WithEvents ttsm_del_alldata As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tms_chqreturn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CHK_DT_DESC As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_BRKER As System.Windows.Forms.CheckBox
    Friend WithEvents tms_changerefac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT_DESTI As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangeAccountCheckedStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' With no initializer, the text starts as Nothing and the row index as 0.
    ''' </summary>
    Private FND_RESULT_TEXT As String
    
    Private FND_CURRENT_ROW As Integer
    
    Private _bckColor As Color
    Private cogrdcol As cogrdcols
    Private navgrdcol As navgrdcols
    Private COMPANY_ID As Integer
    ''' <summary>
    ''' Date is a value type, so both dates hold Date.MinValue rather than Nothing until they are
    ''' assigned.
    ''' </summary>
    Private FROM_DATE As Date
    Private TO_DATE As Date
    Private validator As verify
    Private SCREENWIDTH As Integer
    ''' <summary>
    ''' The three tables are Nothing until created, so any member access before then raises
    ''' NullReferenceException.
    ''' </summary>
    Private DTBLE_LEDGER As DataTable
    Private DTBLE_UNIQUE As DataTable
    Private DTBLE_OPENING As DataTable
    Private COMPANY_IDS_FOR_LEDGER_LOAD As String
    Private MAIN_AC_IDS As String
    ''' <summary>
    ''' An Enum field starts at whichever member has the value zero.
    ''' </summary>
    Private LEDGER_TYPE As LedgerTypeEnum
    ''' <summary>
    ''' All four flags start False.
    ''' </summary>
    Private SHIFT_ENTER_MODE As Boolean
    Private ENTER_ON_TICK As Boolean
    Private MULT_AC_SELECT As Boolean
    Private MENU_CR_SORT_ORDER As Boolean
    Private PERM_COID As Integer
    Private PERM_ACYEAR As String
    Private _REP_ID As Integer
    Private _REP_FRM_ID As Integer
    Private _REP_NAME As String
    Private _SETTINGS As GARRETRA.Reports.interface.Settings
    
    Private oPrint As MIVOTOR.DosPrint
    Private oPrints As MIVOTOR.SLPrint
    Private _CoNature As String
End Class
