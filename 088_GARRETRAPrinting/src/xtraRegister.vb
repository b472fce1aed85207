' Declares the controls and form-level state of a DevExpress form that pairs a panel of selection
' and filter editors with an embedded print preview. A LayoutControl arranges checked combo boxes,
' plain combo boxes, text edits, two masked text boxes and a check box, each placed through its
' own LayoutControlItem. A PrintControl shows the generated document, and a PrintBarManager
' supplies the preview toolbars docked through four BarDockControls. Every control is a Friend
' WithEvents field, so handlers in another part of this partial class can attach with Handles
' clauses. The private fields hold a MySQL connection, company and user IDs, a DataTable and
' helper objects shared by the form's methods.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraRegister
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Hosts every editor and button below. A control only takes part in the layout while a
    ''' LayoutControlItem points at it, so adding or removing an editor means editing both the
    ''' control field and its item.
    ''' </summary>
    Friend WithEvents layoutMainCtrl As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' A CheckedComboBoxEdit lets the user tick several entries. Its EditValue joins the checked
    ''' values with the editor's separator character, so code reading it gets a delimited string
    ''' rather than a single value.
    ''' </summary>
    Friend WithEvents CMB_MENUS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Another multi-select list. An empty EditValue means nothing is ticked, which code reading it
    ''' must handle before building any filter from it.
    ''' </summary>
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Declared WithEvents, like every control field here. Assigning a new instance to the field
    ''' detaches the Handles-based handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The preview surface. The bar manager's commands act on whichever PrintControl it is bound
    ''' to, so this control and pBarManger must stay linked for the toolbar buttons to work.
    ''' </summary>
    Friend WithEvents pCtrl As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Owns the three PreviewBar toolbars and routes each PrintPreviewBarItem's printing command to
    ''' the bound PrintControl.
    ''' </summary>
    Friend WithEvents pBarManger As DevExpress.XtraPrinting.Preview.PrintBarManager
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
    ''' A zoom editor on a bar takes its editing behaviour from a repository item, so this item and
    ''' PrintPreviewRepositoryItemComboBox1 work as a pair.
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
    ''' A progress bar on the status toolbar, drawn through RepositoryItemProgressBar1. The bar item
    ''' and its repository item must both be registered with the bar manager.
    ''' </summary>
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' Paired with RepositoryItemZoomTrackBar1 in the same way the combo-box zoom item is paired
    ''' with its repository item.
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
    ''' The bar manager docks its toolbars into these four controls. They must be present in the
    ''' form's control collection for the bars to be visible.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Check items toggle a state rather than run a one-shot command. Each one still maps to a
    ''' printing command of the bar manager.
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
    ''' <summary>
    ''' Fills unused space in the layout so the editors keep their sizes when the form is resized.
    ''' </summary>
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' A ComboBoxEdit returns its selected item through EditValue. Unless its text editing is
    ''' disabled, it can also hold text typed by the user that matches no item.
    ''' </summary>
    Friend WithEvents CMB_LAY_OUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A MaskedTextBox's Text may include the mask's literal and prompt characters depending on
    ''' TextMaskFormat. Code reading a date from mskfrmDt or mskTodt must parse with that format in
    ''' mind and cope with an incompletely filled mask.
    ''' </summary>
    Friend WithEvents mskfrmDt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents mskTodt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' CMB_BOOK and cmbBrokers are further multi-select lists, read the same delimited way as the
    ''' other checked combo boxes.
    ''' </summary>
    Friend WithEvents CMB_BOOK As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents cmbBrokers As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The editors with suffix 1 (CMB_COND_FLDS1, CMB_COND_TYPE1, TXT_COND_TEXT1) form one set and
    ''' those with suffix 2 form a parallel set. Code that handles one set must be changed together
    ''' with the other.
    ''' </summary>
    Friend WithEvents CMB_COND_FLDS1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_COND_TEXT1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_COND_TYPE1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbSortType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbSortCols As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbSumOn As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbRecord As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' A nested group inside the main layout. Hiding or showing the group affects all the items
    ''' placed in it at once.
    ''' </summary>
    Friend WithEvents loutGrpFilers As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents CMB_COND_FLDS2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_COND_TEXT2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_COND_TYPE2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_REP_TITLE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTNPRINT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A single combo box standing apart from the two suffixed sets.
    ''' </summary>
    Friend WithEvents CMB_COND_OPERATR As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_ACGROUP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_PARTY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A CheckEdit's Checked property is Boolean. Its EditValue may be of another type when
    ''' ValueChecked and ValueUnchecked are set.
    ''' </summary>
    Friend WithEvents CHK_MST_BRKR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_PARTYTYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem

#Region "Variables"

    ''' <summary>
    ''' Helper objects of project types, created and used by the form's other methods.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection object shared by the form's methods. A MySqlCommand run on it requires the
    ''' connection to be open, and it holds a server connection until closed or disposed.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Stored as an Integer, so any value read from an editor or database has to be converted
    ''' before assignment.
    ''' </summary>
    Private _CompanyID As Integer
    Private _COMMN As ControlBindings
    Private _COMNFUNC As comfunc
    Private _Validator As verify
    Private _xtraRegisterRepo As xtraRegisterRepo
    ''' <summary>
    ''' A form-level table, so its rows persist between calls until replaced.
    ''' </summary>
    Private _reportTble As DataTable
    ''' <summary>
    ''' _REPX_PATH and _REPX_FILE are kept as two separate strings and must be joined before they
    ''' can be used as one file location.
    ''' </summary>
    Private _REPX_PATH As String
    Private _REPX_FILE As String
    ''' <summary>
    ''' Integer fields default to 0 until assigned, so code must not rely on 0 being a meaningful
    ''' value for _REP_TAG or _USERID.
    ''' </summary>
    Private _REP_TAG As Integer
    Private _USERID As Integer

#End Region

End Class
