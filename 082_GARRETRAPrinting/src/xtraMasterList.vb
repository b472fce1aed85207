' Declares the controls and private fields of a DevExpress form that lets the user pick filters
' and then shows a printable document inside the form. A LayoutControl arranges the filter
' editors: multi-select CheckedComboBoxEdits, plain ComboBoxEdits, TextEdits, CheckEdits and a
' DateEdit, together with buttons named btnPreview and btnClose. A PrintControl shows the
' document, and a PrintBarManager supplies the toolbar, status bar and zoom items around it.
' Because the class is Partial and the controls are declared WithEvents, any other part of the
' class can attach handlers to these controls with Handles clauses.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraMasterList
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' LayoutControl1 sizes and places the editors through its LayoutControlItems. The group holds
    ''' one item per hosted control, so removing a control also means removing its item.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' A CheckedComboBoxEdit lets several entries be checked at once, so cmbBroker and the other
    ''' checked combos here can each carry a multi-value selection rather than one value.
    ''' </summary>
    Friend WithEvents cmbBroker As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The WithEvents declaration lets a handler for this button's Click be wired by a Handles
    ''' clause in another part of this partial class.
    ''' </summary>
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' pCtrl is the PrintControl that renders the document inside the form itself, instead of in a
    ''' separate preview window.
    ''' </summary>
    Friend WithEvents pCtrl As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' PrintBarManager binds its bar items to a PrintControl, and each item runs a printing command
    ''' against the document that control shows. The numbered item names do not say which command
    ''' each item runs.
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
    ''' <summary>
    ''' PreviewBar2 holds the static, progress and zoom items, which report page and progress state
    ''' for the document in pCtrl.
    ''' </summary>
    Friend WithEvents PreviewBar2 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    ''' <summary>
    ''' The progress-bar and zoom-track-bar editors work through repository items, which must be
    ''' registered with the bar manager so that ProgressBarEditItem1 and ZoomTrackBarEditItem1 can
    ''' be drawn.
    ''' </summary>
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
    ''' The four BarDockControls are the form edges where the bars of pBarManger can dock. A bar
    ''' docked to an edge has nowhere to appear if that edge's dock control is missing.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' PrintPreviewBarCheckItems keep a checked state, so each one shows which of its alternatives
    ''' is currently active, unlike the plain command items above.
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
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' cmbLayout is a plain ComboBoxEdit, so unlike the checked combos it carries a single choice.
    ''' </summary>
    Friend WithEvents cmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbACGrp As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' cmbCondCols1, cmbCondType1 and txtCondText1 form the first condition, and the "2" controls
    ''' form a second, parallel one. cmbOperator sits beside them inside layoutFilter, so the two
    ''' conditions are laid out and can be shown or hidden as one group.
    ''' </summary>
    Friend WithEvents cmbCondCols1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtCondText1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbCondType1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Changing the visibility of layoutFilter changes all the condition editors it contains at
    ''' once.
    ''' </summary>
    Friend WithEvents layoutFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents cmbCondCols2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtCondText2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbCondType2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbOperator As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' CHK_CMB_PARTY, CMB_STATE, CMB_CITY, CMB_AREA, CMB_ITEM and CMB_COMPANY are all
    ''' CheckedComboBoxEdits, so each can hold several checked entries at the same time.
    ''' </summary>
    Friend WithEvents CHK_CMB_PARTY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_STATE As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_CITY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_AREA As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' CHK_GROUP, CHK_TRNITM, CHK_NO_MOBLE and CHK_REGPARTY are CheckEdits, each holding a Boolean
    ''' state that is separate from the combo selections.
    ''' </summary>
    Friend WithEvents CHK_GROUP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CMB_ITEM As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' CMB_COMM_MODE, CMB_COMM_PAYMENT, CMB_DOC_BY and CMB_FILTERS are single-choice ComboBoxEdits,
    ''' unlike the checked combos above them.
    ''' </summary>
    Friend WithEvents CMB_COMM_MODE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COMM_PAYMENT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_DOC_BY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_FILTERS As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_TRNITM As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHK_NO_MOBLE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' TXT_FROMDT is a DateEdit. Its EditValue holds a date only after one is set or picked, so
    ''' code that reads it must allow for no date at all.
    ''' </summary>
    Friend WithEvents TXT_FROMDT As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CHK_REGPARTY As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' These fields are Private, so only code inside this class, in any of its partial parts, can
    ''' read or set them. Nothing here gives them a value, so each object field stays Nothing until
    ''' it is assigned.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' _CONN is a MySqlConnection, which can be written without qualification because of the
    ''' MySql.Data.MySqlClient import. Held as a field, it lasts as long as the form unless code
    ''' closes or disposes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' As an Int32 with no initializer, _CompanyID starts at 0 rather than Nothing.
    ''' </summary>
    Private _CompanyID As Int32

    Private _COMMN As ControlBindings
    Private _COMNFUNC As comfunc
    Private _xtraMasterListrepo As xtraMasterListrepo
    ''' <summary>
    ''' _ReportTable is a DataTable field, so any data loaded into it stays available to every
    ''' method of the form after the method that filled it returns.
    ''' </summary>
    Private _ReportTable As DataTable
    Private _NATURE As String
    ''' <summary>
    ''' _CONFIG, like _NATURE and the other reference fields, has no initializer, so any read before
    ''' it is assigned sees Nothing.
    ''' </summary>
    Private _CONFIG As ConfigReader

End Class
