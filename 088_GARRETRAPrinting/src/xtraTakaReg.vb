' Declares the controls and per-instance state of a form that collects report filters and previews
' a document. The filter side holds a date range, checked lists of companies, party accounts and
' menus, a radio choice, a layout choice, a title, a grouping check box and two field, comparison
' and text condition sets joined by an operator. One LayoutControl places all of these through its
' layout items. The preview side is a PrintControl driven by PrintBarManager toolbars, their
' repository editors and four dock controls. Private fields hold company and user numbers, a MySQL
' connection, an xtraTakaRegrepo instance, report path and file strings and a tag, each at its
' default until assigned.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports DevExpress.XtraReports.UI
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraTakaReg
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is Friend WithEvents, so a Handles clause in the other half of this
    ''' partial class can bind to it. Assigning a new instance to one of these fields moves its
    ''' handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents styctrl As DevExpress.XtraEditors.StyleController
    ''' <summary>
    ''' The layout control owns the placement of every input and of the print control. A control
    ''' shows here only while a LayoutControlItem wraps it, so removing a control without its item
    ''' leaves an empty cell.
    ''' </summary>
    Friend WithEvents layoutMainCtrl As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' This is the root group of layoutMainCtrl, and every other item and group sits under it.
    ''' </summary>
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' Both ends of the date range are MaskedTextBox text, not DateTime values. A partly filled
    ''' mask still yields a string, so the text must be parsed and checked before it is used as
    ''' a date.
    ''' </summary>
    Friend WithEvents TXT_TO_DT As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' MaskedTextBox.MaskCompleted is false until all required mask positions are filled. Checking
    ''' it on both ends before parsing keeps a half-typed date out of the range.
    ''' </summary>
    Friend WithEvents TXT_FRM_DT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' btnShow, btnPrint and btnClose are plain SimpleButtons, so their work lives only in Click
    ''' handlers attached to these fields.
    ''' </summary>
    Friend WithEvents btnShow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' With the default TextEditStyle a ComboBoxEdit accepts typed text that is not in
    ''' Properties.Items. The chosen layout therefore needs matching against the list rather than
    ''' being assumed valid.
    ''' </summary>
    Friend WithEvents CMB_LAY_OUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The separator and empty space items are layout-only. They carry no control and no value.
    ''' </summary>
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The preview toolbar items declared after this act on the document in whatever print
    ''' control this manager is linked to. With no document loaded they have nothing to act on.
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
    ''' The zoom bar item edits through PrintPreviewRepositoryItemComboBox1. The item and its
    ''' repository editor must be kept or removed together, or the bar item has no editor.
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
    ''' The progress bar item likewise needs RepositoryItemProgressBar1 as its editor.
    ''' </summary>
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' The zoom track bar item pairs with RepositoryItemZoomTrackBar1 in the same way.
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
    ''' The four dock controls are the form areas where pbManger docks its bars. A bar docked to a
    ''' side with no dock control has nowhere to appear.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Check items keep a Checked state, unlike the plain PrintPreviewBarItems above.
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
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Several companies can be checked at once, so code that reads this must handle none, one
    ''' or many checked items.
    ''' </summary>
    Friend WithEvents CKD_CMB_COMP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' RadioGroup.EditValue is the Value of the selected item, and SelectedIndex is -1 while none
    ''' is selected. Code reading it must allow for that case.
    ''' </summary>
    Friend WithEvents rbFilters As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A CheckedComboBoxEdit reports its checked values as one string joined by its separator, for
    ''' example items with values 4 and 7 give "4, 7". An empty string means nothing is checked.
    ''' </summary>
    Friend WithEvents CHK_PARTY_AC As DevExpress.XtraEditors.CheckedComboBoxEdit
    ''' <summary>
    ''' The filter group wraps its own layout items. Changing its visibility shows or hides every
    ''' filter control inside it at once.
    ''' </summary>
    Friend WithEvents loutGrpFilers As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' The print control shows whatever document is assigned to it, and assigning another replaces
    ''' the first. The toolbar items through pbManger act on that document.
    ''' </summary>
    Friend WithEvents pCtrls As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A TextEdit's Text is an empty string when cleared, while its EditValue may be Nothing.
    ''' Reading Text avoids a null check.
    ''' </summary>
    Friend WithEvents TXT_REP_TITLE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' This is the first of up to two filter conditions, each made of a field, a comparison
    ''' type and a text value. CMB_COND_OPERATR sits between the two sets and joins condition 1
    ''' to condition 2.
    ''' </summary>
    Friend WithEvents CMB_COND_FLDS1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_TYPE1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The condition text is free text with no mask, so it can be empty or of any form when read.
    ''' </summary>
    Friend WithEvents TXT_COND_TEXT1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Only the first condition set is complete without this operator. Code joining the two sets
    ''' must decide what an empty operator means.
    ''' </summary>
    Friend WithEvents CMB_COND_OPERATR As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The second condition set mirrors the first and is read alongside CMB_COND_OPERATR. Keep
    ''' the three controls of each set in step when adding or removing fields.
    ''' </summary>
    Friend WithEvents CMB_COND_FLDS2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_TYPE2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_COND_TEXT2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The menu list reports checked values in the same joined-string form as the party account
    ''' list.
    ''' </summary>
    Friend WithEvents CHK_CMB_MENUS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A CheckEdit has only true and false states unless AllowGrayed is set. With AllowGrayed it
    ''' can also hold an indeterminate state.
    ''' </summary>
    Friend WithEvents CHK_GROUP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Integer fields start at 0, so _COMPANYID, _REP_TAG and _USERID read as 0 until something
    ''' assigns them.
    ''' </summary>
    Private _COMPANYID As Integer
    ''' <summary>
    ''' This reference is Nothing until assigned, and any call through it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection held in a field is shared by every method of the class that uses it. A
    ''' MySqlConnection must be open before commands run on it, and it runs one command reader at a
    ''' time.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' This reference also starts as Nothing and has to be set before use.
    ''' </summary>
    Private _xtraTakaRegrepo As GARRETRA.Printing.xtraTakaRegrepo
    ''' <summary>
    ''' Path and file name are kept as two strings and start as Nothing. Any code joining them must
    ''' supply the directory separator itself.
    ''' </summary>
    Private _REPX_PATH As String
    Private _REPX_FILE As String
    Private _REP_TAG As Integer
    Private _USERID As Integer

End Class
