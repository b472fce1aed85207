' Declares the designer-created controls of a DevExpress XtraForm, including layout items, a
' C1FlexGrid, a list box, a memo editor, text and combo editors, labels and buttons. It also
' declares private state for a MySQL connection, three DataTables, company, user and report
' identifiers, grouping column names and a find position. No methods are present, so every field
' keeps its type's default (Nothing for objects and strings, 0 for integers) until it is assigned.
Imports GARRETRA.Validators
Imports System.ComponentModel
Imports GARRETRA.Common
Imports RaldaDor.Services

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on this field receive its events; assigning a
    ''' different grid instance moves those handlers to the new object and detaches them from the
    ''' old one.
    ''' </summary>
    Friend WithEvents FLX_PRO As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lst_fmla_flds As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents txt_fmla_edit As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btn_fmla_save As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_fmla_cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btn_remexps As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_expre As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_save As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents hideContainerRight As DevExpress.XtraBars.Docking.AutoHideContainer
    Friend WithEvents btn_delete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmb_sech_cols As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txt_seachtxt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lbl_fnd_resut As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btn_next As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_prev As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem35 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lc_find As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lbl_sig As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem

    Private Services As Fetch
    ''' <summary>
    ''' The connection is only declared, so it stays Nothing until assigned, and any use before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _DATABASENAME As String
    Private _USERID As Integer
    Private common As ControlBindings
    Private validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' DTBLE_DATA, DTBLE_LEDGER and DTBLE_COMPANY all start as Nothing, so code that reads them
    ''' must assign them first.
    ''' </summary>
    Private DTBLE_DATA As DataTable
    Private DTBLE_LEDGER As DataTable
    Private DTBLE_COMPANY As DataTable
    Private COMPANY_ID As Integer

    Private PARTY_ADDRESS As String
    Private GROUP_1_COL As String
    Private GROUP_2_COL As String

    Private ACTIVE_COMPANY As Integer
    Private FND_RESULT_TEXT As String
    ''' <summary>
    ''' FND_CURRENT_ROW starts at 0 and FND_RESULT_TEXT starts at Nothing until they are assigned.
    ''' </summary>
    Private FND_CURRENT_ROW As Integer

    ''' <summary>
    ''' The square brackets around interface escape the Visual Basic keyword Interface so it can be
    ''' used as a namespace name.
    ''' </summary>
    Private _SETTINGS As GARRETRA.Reports.[interface].Settings
    Private _REP_ID As Integer
    Private _REP_FRM_ID As Integer
    Private _REP_NAME As String
    Private COMPANY_DESIMALS_FORMAT As String
    Private bgrdcol As bgrdcols
End Class
