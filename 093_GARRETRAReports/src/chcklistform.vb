' Declares the controls and per-instance state of a DevExpress form built around a C1 FlexGrid, a
' formula editor fed by a field list, find controls with previous and next buttons, and
' checked-combo filters for users, records and account groups. Each control is declared
' WithEvents, so methods of the class can handle its events through Handles clauses. The fields
' after the controls hold the MySQL connection, the database name, the user and company ids, the
' loaded data tables, the grouping columns and the find position. Every method of the form shares
' these fields.
Imports RaldaDor.Services
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraExport
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports System.Text.RegularExpressions
Imports GARRETRA


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class chcklistform
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' FLX_PRO is the only C1FlexGrid on the form; every other control declared here is a
    ''' DevExpress type.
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
    ''' <summary>
    ''' The search-column combo, search text, result label and next and previous buttons carry find
    ''' names that match the FND_RESULT_TEXT and FND_CURRENT_ROW fields declared below.
    ''' </summary>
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
    ''' <summary>
    ''' A CheckedComboBoxEdit lets the user check several items, so each of these three filters can
    ''' hold more than one selection at once.
    ''' </summary>
    Friend WithEvents cmb_user As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmb_records As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmb_ac_groups As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lbl_sig As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btn_proper As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem

#Region "classlevel Declarations"
    Private Services As Fetch
    ''' <summary>
    ''' CONN is kept at instance level, so one connection object lives as long as the form rather
    ''' than being created for each call.
    ''' </summary>
    Private CONN As MySqlConnection
    Private _DATABASENAME As String
    Private _USERID As Integer
    Private common As GARRETRA.Common.ControlBindings
    Private validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' Dim at class scope declares Private fields, so these have the same access as the Private
    ''' fields above them.
    ''' </summary>
    Dim DTBLE_DATA As DataTable
    Dim DTBLE_LEDGER As DataTable
    Dim DTBLE_COMPANY As DataTable
    Dim COMPANY_ID As Integer
    Dim PARTY_ADDRESS As String
    ''' <summary>
    ''' String fields start as Nothing until assigned, so code that reads a group column must cope
    ''' with Nothing before one is set.
    ''' </summary>
    Dim GROUP_1_COL As String   'Group By Column
    Dim GROUP_2_COL As String   'Group By Column
    ''' <summary>
    ''' COMPANY_ID and ACTIVE_COMPANY are separate Integers that both start at 0 until set.
    ''' </summary>
    Dim ACTIVE_COMPANY As Integer 'For id of selected company from company drop down
    Dim FND_RESULT_TEXT As String 'For result text
    ''' <summary>
    ''' FND_CURRENT_ROW also starts at 0 until a search assigns it.
    ''' </summary>
    Dim FND_CURRENT_ROW As Integer 'For current row
#End Region

    ''' <summary>
    ''' The square brackets escape the reserved word Interface, so the namespace can be named
    ''' interface.
    ''' </summary>
    Private _SETTINGS As [interface].Settings
    Private _REP_ID As Integer
    Private _REP_FRM_ID As Integer
    Private _REP_NAME As String
    Private COMPANY_DESIMALS_FORMAT As String
    Private bgrdcol As bgrdcols

End Class
