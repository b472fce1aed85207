' Declares the fields of a DevExpress XtraForm: the controls it shows, and the connection,
' company, report and search values its code works with. Because the class is Partial, the
' compiler merges it with any other declaration of itemregierfrm into one form. The visible
' controls are a C1FlexGrid, a list box and memo editor with save and cancel buttons, a search
' area with a column combo, text box, result label and next/previous buttons, and other buttons.
' LayoutControl items and groups place all of these controls.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports accountLister
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class itemregierfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Designer-style container for components that are meant to be disposed together with the
    ''' form; it stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach handlers to the grid. Assigning a new
    ''' instance to the field moves those handlers to the new grid.
    ''' </summary>
    Friend WithEvents FLX_PRO As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' The formula list, memo editor and their save and cancel buttons are Friend WithEvents, so
    ''' other code in the same assembly can reach them and handlers can bind to their events.
    ''' </summary>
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
    Friend WithEvents btn_proper As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Class-level Dim fields are Private and start at their default value: Nothing for object and
    ''' String fields, 0 for the Integer ones.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' CONN is Nothing until it is assigned, so any member that queries through it depends on that
    ''' assignment happening first.
    ''' </summary>
    Dim CONN As MySql.Data.MySqlClient.MySqlConnection
    Dim _DATABASENAME As String
    Dim common As ControlBindings
    Dim validator As GARRETRA.Validators.verify
    Dim COMPANY_ID As Integer
    Dim PARTY_ADDRESS As String
    Dim GROUP_1_COL As String
    Dim GROUP_2_COL As String
    Dim ACTIVE_COMPANY As Integer
    ''' <summary>
    ''' The search text and current row start as Nothing and 0 for each new form instance.
    ''' </summary>
    Dim FND_RESULT_TEXT As String
    Dim FND_CURRENT_ROW As Integer
    Dim _SETTINGS As GARRETRA.Reports.[Interface].Settings
    Dim _REP_ID As Integer
    Dim _REP_FRM_ID As Integer
    Dim _REP_NAME As String
    Dim COMPANY_DESIMALS_FORMAT As String

    Dim bgrdcol As bgrdcols
End Class
