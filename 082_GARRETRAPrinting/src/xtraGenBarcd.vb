' Declares the controls and private fields of a DevExpress XtraForm. The form has a tab control
' with two pages, each with a grid and a layout combo box, plus a print-preview area whose
' toolbars are run by a PrintBarManager. Radio groups, a check box and Close, Print and label
' buttons sit in layout controls. Below the controls, private fields hold a MySQL connection, a
' helper of type GARRETRA.Common.comfunc, a RaldaDor.Services.Fetch object, two objects typed
' barcode_xtra_itmcode and barcode_xtra_design, and an integer company id. These fields are
' Nothing, or zero for the integer, until something assigns them.
Imports DevExpress.Utils
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraPrinting
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common.comconst
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports
Imports DevExpress.XtraPrinting.BarCode
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraGenBarcd
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' In the standard WinForms designer pattern, this container holds the components that are not
    ''' controls so they can be disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in this assembly. WithEvents lets Handles
    ''' clauses attach to it, and assigning a new instance to the field moves those handlers to the
    ''' new object.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' A RadioGroup's EditValue is the Value of the selected item, so code that reads it depends on
    ''' the item values, not on the captions shown.
    ''' </summary>
    Friend WithEvents rbg_option As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents rbg_filters As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The GridControl shows its data through its main view, GridView1 here. Column and row
    ''' settings belong to the view, not to the control.
    ''' </summary>
    Friend WithEvents grcCtrl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' The bar manager runs each preview toolbar item as a printing-system command against the
    ''' PrintControl it is bound to. Without that binding the buttons have nothing to act on.
    ''' </summary>
    Friend WithEvents pBarMnger As DevExpress.XtraPrinting.Preview.PrintBarManager
    ''' <summary>
    ''' PreviewBar1, PreviewBar2 and PreviewBar3 are the toolbars the bar manager docks. The
    ''' numbered items below are placed on them.
    ''' </summary>
    Friend WithEvents PreviewBar1 As DevExpress.XtraPrinting.Preview.PreviewBar
    ''' <summary>
    ''' Each PrintPreviewBarItem is defined by the command it carries. The numbered names do not
    ''' tell which command, so check an item's Command before reusing or removing it.
    ''' </summary>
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
    ''' A bar edit item gets its in-place editor from a repository item. ZoomBarEditItem1 goes with
    ''' PrintPreviewRepositoryItemComboBox1, and the pair must stay together.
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
    ''' The progress bar item shows its value through RepositoryItemProgressBar1, and the zoom track
    ''' bar item below uses RepositoryItemZoomTrackBar1 in the same way.
    ''' </summary>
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
    ''' The four dock controls are the form edges where the bar manager can dock bars. Removing one
    ''' leaves bars nowhere to dock on that side.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' PrintPreviewBarCheckItems are toggle items. Each one's checked state follows the command it
    ''' carries.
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
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' A LayoutControlItem wraps one control, and the LayoutControl sets that control's position
    ''' and size, overriding its own Location and Size.
    ''' </summary>
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A CheckEdit reports its state through Checked, or through EditValue as a Boolean.
    ''' </summary>
    Friend WithEvents chkUpdMaster As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' tpProduct and tpDesign are the two pages. SelectedTabPage tells which one is showing.
    ''' </summary>
    Friend WithEvents tbCtrl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpProduct As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpDesign As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The PrintControl is the preview surface that displays a document's pages and that the
    ''' toolbar commands act on.
    ''' </summary>
    Friend WithEvents pntCtrl As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A ComboBoxEdit returns its text through EditValue, which is Nothing when nothing is
    ''' selected. Read it with that in mind.
    ''' </summary>
    Friend WithEvents cmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The splitter lets the user resize the layout items on either side of it at run time.
    ''' </summary>
    Friend WithEvents SplitterItem1 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cmbDesgLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The second grid, grdDesgn, has its own main view, gvDesgn, separate from GridView1.
    ''' </summary>
    Friend WithEvents grdDesgn As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDesgn As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCatType As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Keeping the layout item in a named field, and not only the combo box, allows its caption or
    ''' visibility to be changed on its own.
    ''' </summary>
    Friend WithEvents layCatType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents rbDesgOptn As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_LABEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem

#Region "Variables Declaration"
    ''' <summary>
    ''' Typed RaldaDor.Services.Fetch; like every reference field here, it stays Nothing until
    ''' assigned.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' A MySqlConnection must be opened before commands run on it, and it is IDisposable, so its
    ''' lifetime belongs to whoever opens it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' An instance of the helper class, which is also imported above so that its Shared members can
    ''' be called without qualification.
    ''' </summary>
    Private _COMNFUNC As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Holds an object of type barcode_xtra_itmcode, Nothing until assigned.
    ''' </summary>
    Private _barcode_xtra_itmcode As barcode_xtra_itmcode
    Private _barcode_xtra_design As barcode_xtra_design
    ''' <summary>
    ''' An Integer defaults to 0, so any code that reads this before it is set sees 0.
    ''' </summary>
    Private company_id As Integer

#End Region
End Class
