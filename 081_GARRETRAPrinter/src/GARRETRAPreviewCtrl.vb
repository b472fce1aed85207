' Declares the fields of a DevExpress user control that pairs a print preview toolbar with a
' PrintControl, a layout area, hyperlink and combo box editors and a progress bar; the toolbar is
' built from a PrintBarManager with its bars, items and dock controls. Alongside those controls it
' keeps private state: two XtraReport references, a folder path, a Form reference, recipient,
' subject and body strings, a further combo box, a comfunc helper and a MySQL connection. The
' class holds declarations only, and no field has an initializer, so every field starts as Nothing
' and must be assigned before any code reads it.
Imports GARRETRA.Validator.Interface
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.Parameters

Imports GARRETRA.Core
Imports DevExpress.Data.Filtering

Imports System.Net.Mail
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GARRETRAPreviewCtrl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field below is declared WithEvents, so a method with a Handles clause on one
    ''' of them is attached whenever the field is assigned and moves to any new instance assigned
    ''' later.
    ''' </summary>
    Friend WithEvents prntBarManger As DevExpress.XtraPrinting.Preview.PrintBarManager
    ''' <summary>
    ''' PreviewBar is a Bar managed by the PrintBarManager above; the three PreviewBar fields are
    ''' containers whose links point at the bar items declared after them.
    ''' </summary>
    Friend WithEvents PreviewBar1 As DevExpress.XtraPrinting.Preview.PreviewBar
    ''' <summary>
    ''' PrintPreviewBarItem differs from a plain BarButtonItem in carrying a printing command, which
    ''' the PrintBarManager runs against its assigned PrintControl, so these items need no click
    ''' handler of their own.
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
    ''' A bar edit item shows and edits its value through the RepositoryItem assigned to it; the
    ''' repository item fields declared alongside, such as the next one, are that kind of editor
    ''' description, not visible controls.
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
    Friend WithEvents PreviewBar2 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' A BarStaticItem only displays text or an image and raises no command of its own.
    ''' </summary>
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' The progress bar hosted on a bar renders through a RepositoryItemProgressBar such as the one
    ''' on the next line, and is separate from the standalone PBAR_PROCESS control declared further
    ''' down.
    ''' </summary>
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' Unlike the PrintPreviewBarItem fields, this plain button does nothing when clicked unless an
    ''' ItemClick handler is attached.
    ''' </summary>
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents ZoomTrackBarEditItem1 As DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents PreviewBar3 As DevExpress.XtraPrinting.Preview.PreviewBar
    ''' <summary>
    ''' A sub item holds links to other bar items and opens them as a drop-down menu.
    ''' </summary>
    Friend WithEvents PrintPreviewSubItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewBarItem27 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem28 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' BarToolbarsListItem lists the bars of its bar manager so the user can show or hide each one.
    ''' </summary>
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents PrintPreviewSubItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    ''' <summary>
    ''' The bar manager docks each bar into the one of these four dock controls that matches the
    ''' side it sits on, so all four must stay parented to this control for docked bars to appear.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' PrintControl displays a document's pages; the bar manager's command items have no effect
    ''' until a PrintControl is set on the manager and a document is loaded into it.
    ''' </summary>
    Friend WithEvents PRINTCTRL As DevExpress.XtraPrinting.Control.PrintControl
    ''' <summary>
    ''' Check items keep a pressed or unpressed state, so they fit options that toggle, unlike the
    ''' one-shot PrintPreviewBarItem commands.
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
    ''' A second plain button, which likewise needs an attached ItemClick handler to do anything.
    ''' </summary>
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    ''' <summary>
    ''' LayoutControl positions its child controls through LayoutControlItem entries grouped under
    ''' LayoutControlGroup1, so moving a child means editing its layout item, not its own location.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A standalone progress bar placed through the layout control, independent of the bar-hosted
    ''' progress item.
    ''' </summary>
    Friend WithEvents PBAR_PROCESS As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox3 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemProgressBar3 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents RepositoryItemProgressBar4 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' HyperLinkEdit raises OpenLink when its link is clicked, and because these fields are
    ''' WithEvents a Handles clause can catch that event.
    ''' </summary>
    Friend WithEvents HLNL_CHGLAYOT As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents HLNL_SNDMAIL As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents bbiThumbnails As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents bbiHighlightEditingFields As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents bbiClosePreview As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarCheckItem18 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents PrintPreviewBarCheckItem19 As DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem
    Friend WithEvents HLNL_WAPP As DevExpress.XtraEditors.HyperLinkEdit
    ''' <summary>
    ''' Being WithEvents, this combo box and CMB_SENDTO can be wired with Handles clauses, for
    ''' example on SelectedIndexChanged.
    ''' </summary>
    Friend WithEvents CMB_REPRTOF As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_SENDTO As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents HLNL_PDF As DevExpress.XtraEditors.HyperLinkEdit

    ''' <summary>
    ''' These fields are plain, not WithEvents, so a Handles clause cannot name them; events raised
    ''' by the reports held here can only be handled through AddHandler.
    ''' </summary>
    Private _XtraReport As DevExpress.XtraReports.UI.XtraReport
    ''' <summary>
    ''' A second report reference, independent of _XtraReport; assigning one never changes the
    ''' other.
    ''' </summary>
    Private _XtraReport2 As DevExpress.XtraReports.UI.XtraReport
    ''' <summary>
    ''' A folder path kept as a String; it is Nothing until assigned, so path operations on it need
    ''' a prior assignment.
    ''' </summary>
    Private _RepxFileFolder As String
    ''' <summary>
    ''' This field is separate from the Parent property inherited from Control, so assigning it does
    ''' not change where the control is hosted, and the reverse holds too.
    ''' </summary>
    Private _Parent As Form
    ''' <summary>
    ''' Together with the address fields below, this string starts as Nothing until set.
    ''' </summary>
    Private _RecipientName As String
    Private _RecipientAddress As String
    ''' <summary>
    ''' The prefix is stored apart from _RecipientAddress, so any full address built from the two
    ''' depends on both being assigned.
    ''' </summary>
    Private _RecipientAddressPrefix As String
    ''' <summary>
    ''' Subject and body strings start as Nothing; any code that joins them into text must assign
    ''' them first.
    ''' </summary>
    Private _Subject As String
    Private _Body As String
    ''' <summary>
    ''' Being plain rather than WithEvents, this combo box can only have its events wired with
    ''' AddHandler, unlike the CMB_REPRTOF and CMB_SENDTO fields above.
    ''' </summary>
    Private _CMBOXEDIT As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Dim at class level declares a Private field, with the same access as the Private fields
    ''' above it.
    ''' </summary>
    Dim comonfunc As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Typed as the MySql.Data client connection; it starts as Nothing, and because MySqlConnection
    ''' is IDisposable, whatever code opens it must also close or dispose it.
    ''' </summary>
    Private _mysqlconn As MySqlConnection
End Class
