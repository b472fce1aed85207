' Declares the controls and private state of a DevExpress XtraForm. A LayoutControl arranges
' masked text boxes, plain and checked combo boxes, text edits, a radio group and two
' SimpleButtons next to a PrintControl, which a PrintBarManager serves with three preview bars.
' Every control field is Friend WithEvents, so any method of the class can handle their events
' with Handles clauses, and reassigning a field moves those handlers to the new instance. The
' private fields at the end hold a MySqlConnection, company and user ids, a DataTable and helper
' objects that the class's methods can share. Until something assigns them they keep VB defaults:
' Nothing for objects and 0 for the integers.
Imports MySql.Data.MySqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraAgFinal
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The LayoutControlItem fields are the cells through which a DevExpress LayoutControl places
    ''' controls. These declarations do not show which item holds which editor, and item numbers do
    ''' not follow editor order: LayoutControlItem5 is declared after LayoutControlItem24, and
    ''' LayoutControlItem1 sits beside cmbSupplr. Check the layout before removing an editor
    ''' together with an item.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' mskTodt and mskfrmDt are WinForms MaskedTextBox controls, not DevExpress editors, so they
    ''' expose Text and MaskCompleted rather than EditValue. Check MaskCompleted before parsing a
    ''' value, because Text can still hold a partly typed entry.
    ''' </summary>
    Friend WithEvents mskTodt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mskfrmDt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' btnShow and btnClose are DevExpress SimpleButtons, whose Click event is the usual hook for
    ''' handlers.
    ''' </summary>
    Friend WithEvents btnShow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' cmbLayout is a single-choice ComboBoxEdit. Its EditValue or SelectedItem holds one entry,
    ''' and is Nothing until a choice is made.
    ''' </summary>
    Friend WithEvents cmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Inside a PrintBarManager, the PrintPreviewBarItem, check and static items carry preview
    ''' commands and status. They act on whichever PrintControl the manager is attached to, so they
    ''' only work once that link is in place.
    ''' </summary>
    Friend WithEvents pbManger As DevExpress.XtraPrinting.Preview.PrintBarManager
    Friend WithEvents PreviewBar1 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewBarItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem5 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem6 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem7 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem8 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem9 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem10 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem11 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem12 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem13 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem14 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem15 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' ZoomBarEditItem1 and ZoomTrackBarEditItem1 are bar edit items. Each one's in-bar editor
    ''' comes from a repository item, such as PrintPreviewRepositoryItemComboBox1 or
    ''' RepositoryItemZoomTrackBar1, rather than from the bar item itself.
    ''' </summary>
    Friend WithEvents ZoomBarEditItem1 As DevExpress.XtraPrinting.Preview.ZoomBarEditItem
    Friend WithEvents PrintPreviewRepositoryItemComboBox1 As DevExpress.XtraPrinting.Preview.PrintPreviewRepositoryItemComboBox
    Friend WithEvents PrintPreviewBarItem16 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem17 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem18 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem19 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem20 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem21 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem22 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem23 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem24 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem25 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem26 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PreviewBar2 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' BarStaticItem1 and BarButtonItem1 are plain XtraBars items, not print preview items, so any
    ''' action they take comes from handlers rather than from the preview command set.
    ''' </summary>
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents ZoomTrackBarEditItem1 As DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents PreviewBar3 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewSubItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewBarItem27 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem28 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents PrintPreviewSubItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    ''' <summary>
    ''' Bars managed by the manager dock into these four edge areas of the form. A bar set to dock
    ''' on a side whose dock control is removed has nowhere to appear.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' PrintPreviewBarCheckItem adds a Checked state to a preview command, so these items can show
    ''' a toggled or selected option as well as run it.
    ''' </summary>
    Friend WithEvents PrintPreviewBarCheckItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem5 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem6 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem7 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem8 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem9 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem10 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem11 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem12 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem13 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem14 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem15 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem16 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem17 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    ''' <summary>
    ''' bbCngLayout is an ordinary BarButtonItem. Like BarButtonItem1, it runs no built-in preview
    ''' command, so its effect depends entirely on an ItemClick handler.
    ''' </summary>
    Friend WithEvents bbCngLayout As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' CheckedComboBoxEdit lets the user tick several values at once. Code that reads it must split
    ''' its text value or walk its checked items, and must allow for the case where none are ticked.
    ''' </summary>
    Friend WithEvents cmbSupplr As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' rbFilters is a RadioGroup, so exactly one of its items is chosen at a time. SelectedIndex is
    ''' -1 while none is.
    ''' </summary>
    Friend WithEvents rbFilters As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCustmr As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents loutGrpFilers As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' pCtrls is the PrintControl that shows a generated document, and the preview bars above act
    ''' on it. It stays blank until a document source is assigned to it.
    ''' </summary>
    Friend WithEvents pCtrls As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' cmbCondCols1, cmbCondType1 and txtCondText1 form a set. The ...2 fields mirror it with the
    ''' same three control types, and cmbOperator is declared between the two sets. Keep both sets
    ''' in step when changing one set's control types.
    ''' </summary>
    Friend WithEvents cmbCondCols1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCondType1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtCondText1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbOperator As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCondCols2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCondType2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtCondText2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCustmrState As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents cmbCustmrCity As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbSupplrCity As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' cmbSortCols is a single-choice ComboBoxEdit, so it yields at most one entry at a time.
    ''' </summary>
    Friend WithEvents cmbSortCols As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbArea As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbAcGroups As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' cmbAcGroups and cmbMode are single-choice ComboBoxEdits, unlike the checked combos for
    ''' customer, supplier, company and area. Each gives one value or Nothing.
    ''' </summary>
    Friend WithEvents cmbMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' TXT_VHR_FRM and TXT_VHR_TO are TextEdits. Their EditValue can be Nothing or free text, so
    ''' convert and check it before treating it as a number or range bound.
    ''' </summary>
    Friend WithEvents TXT_VHR_FRM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_VHR_TO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' _COMPANYID and _USERID are 0 until assigned, so a 0 here means no value has been set yet.
    ''' </summary>
    Private _COMPANYID As Integer
    ''' <summary>
    ''' _Services is typed by RaldaDor.Services.Fetch. These declarations do not say what that type
    ''' does.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' As a field, _CONN outlives any single method that uses it, so whichever code opens it must
    ''' also close or dispose it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' common and _COMNFUNC hold instances of GARRETRA.Common types and are Nothing until assigned.
    ''' </summary>
    Private common As GARRETRA.Common.ControlBindings
    Private _COMNFUNC As GARRETRA.Common.comfunc
    ''' <summary>
    ''' A Dim at class level declares a Private field in VB, so _xtraAgFinalrepo is private like its
    ''' neighbours.
    ''' </summary>
    Dim _xtraAgFinalrepo As xtraAgFinalrepo
    Private validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' _ReportTable is a DataTable field, so rows loaded into it stay available to every method of
    ''' the form until replaced.
    ''' </summary>
    Private _ReportTable As DataTable
#Disable Warning IDE1006 ' Naming Styles
    Private _USERID As Integer
#Enable Warning IDE1006 ' Naming Styles
End Class
