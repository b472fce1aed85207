' Declares the fields of a DevExpress XtraForm that sets filter inputs and a print preview side by
' side. The inputs are two masked text boxes, several checked combo boxes, two combo boxes, a text
' edit and two check edits, arranged by a layout control. The preview is a print control driven by
' a print bar manager with its toolbars, command items and dock controls. Every control is
' declared WithEvents, so any part of this partial class can attach handlers with Handles clauses.
' Private fields next to the controls hold a MySQL connection, a company id, a user id, an
' accounting-year string and helper objects of the imported project types.
Imports GARRETRA.Core
Imports GARRETRA.Validators
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraBrokerage
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A StyleController keeps shared appearance settings, and any editor whose StyleController
    ''' property points to it takes those settings, so one change here restyles all of them.
    ''' </summary>
    Friend WithEvents styctrl As DevExpress.XtraEditors.StyleController
    ''' <summary>
    ''' The layout control owns the placement of the hosted controls; each LayoutControlItem wraps
    ''' one control inside a group, so a control is moved by changing its item, not its Location.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' Each masked text box accepts only what its mask allows; whether Text carries the mask's
    ''' literal characters depends on its TextMaskFormat setting.
    ''' </summary>
    Friend WithEvents mtbTo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbFrom As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Both buttons are WithEvents, so their Click behaviour comes from handlers declared with
    ''' Handles in the class.
    ''' </summary>
    Friend WithEvents btnShow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The ComboBoxEdit holds one selected item in EditValue; with no selection EditValue can be
    ''' Nothing, so code that reads it should test for that.
    ''' </summary>
    Friend WithEvents cmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The separator and empty space items are layout-only: they take up room in the layout but
    ''' host no control.
    ''' </summary>
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The PrintBarManager ties its bars and items to a PrintControl, and each PrintPreviewBarItem
    ''' runs a built-in preview command on the document shown there, so these items need no handlers
    ''' of their own.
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
    ''' A bar edit item shows its editor through a repository item, so the zoom combo box item
    ''' depends on PrintPreviewRepositoryItemComboBox1 being assigned as its Edit.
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
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' The progress bar item draws through RepositoryItemProgressBar1, just as the zoom items do
    ''' through their repository items.
    ''' </summary>
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' The zoom track bar item uses RepositoryItemZoomTrackBar1 as its editor, so removing that
    ''' repository item leaves the item with nothing to draw.
    ''' </summary>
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
    ''' The bar manager docks toolbars into these four controls at the form's edges, so removing one
    ''' leaves toolbars with no place to dock on that side.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Check items keep a checked state that the preview sets to match the current option, for
    ''' example the active page layout.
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
    ''' bbCngLayout is a plain BarButtonItem, not a PrintPreviewBarItem, so it has no built-in
    ''' preview command and acts only through a handler.
    ''' </summary>
    Friend WithEvents bbCngLayout As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A CheckedComboBoxEdit allows many items to be checked; its EditValue is one string of the
    ''' checked values joined by its SeparatorChar, which is a comma by default.
    ''' </summary>
    Friend WithEvents cmbchkParty As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbchkSalesMan As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents cmbchkAgent As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbchkAccount As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' loutGrpFilers is a nested layout group, so items placed in it move and resize together
    ''' within LayoutControl1.
    ''' </summary>
    Friend WithEvents loutGrpFilers As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' pCtrls shows the pages of whatever document or printing system is assigned to it; until one
    ''' is assigned the preview is empty and the preview commands have nothing to act on.
    ''' </summary>
    Friend WithEvents pCtrls As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The text edit returns its input as text unless a mask or numeric settings are set, so
    ''' numeric use needs a conversion that can fail on empty or non-numeric input.
    ''' </summary>
    Friend WithEvents txtBrokerage As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Each CheckEdit reports its state through Checked as a Boolean, and EditValue carries the
    ''' same state.
    ''' </summary>
    Friend WithEvents chkBroke As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_BILL_DATE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CmbAcYear As DevExpress.XtraEditors.ComboBoxEdit

    ''' <summary>
    ''' An Integer field starts at 0 until assigned, so a read before assignment yields 0 and not an
    ''' error.
    ''' </summary>
    Private _COMPANYID As Integer
    ''' <summary>
    ''' Reference-type fields such as this one start as Nothing, and calling a member through one
    ''' before it is assigned throws a NullReferenceException.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' A MySqlConnection must be open before commands run on it and holds resources until it is
    ''' closed or disposed.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' This helper and the three fields after it are reference types, so each is Nothing until the
    ''' class assigns it.
    ''' </summary>
    Private common As Common.ControlBindings
    Private _COMNFUNC As Common.comfunc
    Private _xtra_Brokeragerepo As xtraBrokeragerepo
    Private validator As verify
    ''' <summary>
    ''' Like _COMPANYID, this Integer reads as 0 until it is set.
    ''' </summary>
    Private _USERID As Integer

    ''' <summary>
    ''' A String field starts as Nothing, not as a string with content, until it is assigned.
    ''' </summary>
    Private _acyear As String
End Class
