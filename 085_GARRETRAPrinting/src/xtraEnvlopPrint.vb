' Declares the pieces of a DevExpress XtraForm that pairs a panel of selection editors with an
' embedded print preview. A LayoutControl arranges the editors, the buttons and a PrintControl,
' each wrapped by a LayoutControlItem, with groups and a tabbed group dividing the panel. A
' PrintBarManager supplies the preview toolbars, and their items dock through four
' BarDockControls. Class-level private fields hold a MySQL connection, a RaldaDor Fetch service,
' report path and file strings, integer tag and user id values, an xtraEnveloprepo instance and a
' string. Because the class is Partial, these declarations merge with every other part declared
' for xtraEnvlopPrint into one type.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.commonfunctions
Imports C1.Win.C1Input
Imports GARRETRA.Common.common_app_objects
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports
Imports DevExpress.XtraPrinting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraEnvlopPrint
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Root layout host; every editor, button and the PrintControl is positioned through a
    ''' LayoutControlItem rather than by its own Location, so moving a control means moving its
    ''' layout item.
    ''' </summary>
    Friend WithEvents layoutMainCtrl As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' A ComboBoxEdit holds a single value; its EditValue is the chosen item, or whatever was typed
    ''' if the editor's text editing is allowed.
    ''' </summary>
    Friend WithEvents CMB_LAY_OUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The PrintControl renders a generated document page by page inside this form rather than in a
    ''' separate preview window, so previewing and printing share one on-screen document.
    ''' </summary>
    Friend WithEvents pntCtrl As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' A BarManager specialised for print preview; it owns the three PreviewBars and all bar items
    ''' below, and bars attach to the form through the four BarDockControls.
    ''' </summary>
    Friend WithEvents pBarCtrl As DevExpress.XtraPrinting.Preview.PrintBarManager
    Friend WithEvents PreviewBar1 As DevExpress.XtraPrinting.Preview.PreviewBar
    ''' <summary>
    ''' Each PrintPreviewBarItem is a toolbar button tied to a print-preview command such as zoom,
    ''' page navigation or export, chosen by its command setting rather than by its numbered name.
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
    ''' The zoom editor item gets its drop-down from the repository combo box on the next line;
    ''' repository items are editor templates that bar edit items reuse.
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
    ''' Progress display for document generation, drawn by the RepositoryItemProgressBar template
    ''' that follows.
    ''' </summary>
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' Track-bar zoom control, drawn by RepositoryItemZoomTrackBar1; it and the combo zoom item act
    ''' on the same zoom level.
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
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Check items toggle on and off; with a shared group index only one of the group stays
    ''' checked, the usual arrangement for choices such as page layout.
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
    ''' A plain BarButtonItem rather than a PrintPreviewBarItem, so it carries no built-in preview
    ''' command; any action it takes comes from a Click handler.
    ''' </summary>
    Friend WithEvents bItemCngLayout As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The form's own print button, separate from the print commands on the preview toolbar.
    ''' </summary>
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A CheckedComboBoxEdit lets several items be checked at once; its EditValue is the checked
    ''' values joined by the separator character, a comma by default, and is empty when nothing is
    ''' checked.
    ''' </summary>
    Friend WithEvents CKD_CMB_MENU As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents layoutGrp As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Single-choice combo, unlike the checked combos, so it yields one value rather than a
    ''' separated list.
    ''' </summary>
    Friend WithEvents CMB_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Free-text address fields; TextEdit returns an empty string, not Nothing, for its Text when
    ''' cleared.
    ''' </summary>
    Friend WithEvents TXT_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_ADD3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_ADD2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_ADD1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PIN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_STATE As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' A TabbedControlGroup shows its child groups as tabs, one at a time; editors on a hidden tab
    ''' keep their values and stay readable from code.
    ''' </summary>
    Friend WithEvents TabbedControlGroup1 As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Multi-select party picker, in contrast to CKD_CMB_PARTY below, which is a LookUpEdit and
    ''' holds only one key despite its checked-combo prefix.
    ''' </summary>
    Friend WithEvents CHK_CMB_PARTY_v2v As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' MaskedTextBox keeps a partly typed value in Text, and MaskCompleted reports whether every
    ''' required position is filled, so an unfinished entry is not a valid date.
    ''' </summary>
    Friend WithEvents mskToDt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mskfrmDt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' CheckEdit exposes a Boolean Checked state; its relation to the date boxes is set by code
    ''' elsewhere in the class, not by this declaration.
    ''' </summary>
    Friend WithEvents CHK_ENTRYDT As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A LookUpEdit shows a display member but stores the key of the selected row in EditValue,
    ''' which is Nothing until a row is picked.
    ''' </summary>
    Friend WithEvents CKD_CMB_PARTY As DevExpress.XtraEditors.LookUpEdit
    ''' <summary>
    ''' RadioGroup's EditValue is the Value of the selected item, and SelectedIndex is -1 when no
    ''' item is chosen.
    ''' </summary>
    Friend WithEvents RB_GRP As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Like the other checked combos, the city, account group, state and company pickers return
    ''' separated lists, so a single string can hold several selections.
    ''' </summary>
    Friend WithEvents CMB_CITY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_AC_GRP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_STATE As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Fetch service from RaldaDor.Services; Nothing until assigned, so members that use it depend
    ''' on that assignment happening first.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' A MySqlConnection runs one reader at a time, so an open DataReader blocks further commands
    ''' on this connection until it is closed.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Folder and file name for the report layout are kept apart, so either can change without
    ''' touching the other.
    ''' </summary>
    Private _REPX_PATH As String
    Private _REPX_FILE As String
    ''' <summary>
    ''' Integer fields default to 0 in Visual Basic until assigned, so 0 also stands for a value
    ''' never set.
    ''' </summary>
    Private _REP_TAG As Integer
    Private _USERID As Integer
    ''' <summary>
    ''' Holds an xtraEnveloprepo instance, Nothing until created or assigned.
    ''' </summary>
    Private _xtraEnveloprepo As xtraEnveloprepo
    ''' <summary>
    ''' String field, Nothing until assigned; comparing Nothing with "" using = in Visual Basic
    ''' yields True, so both read as empty.
    ''' </summary>
    Private _COMNATURE As String
End Class
