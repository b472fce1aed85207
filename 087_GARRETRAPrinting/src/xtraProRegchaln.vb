' Declares the controls and private state of a DevExpress form for choosing filters and showing a
' report preview. Checked combo boxes, two masked date boxes, condition and sort combos and a
' title box gather the filter choices. A PrintControl inside the layout, driven by a
' PrintBarManager and its preview bars, shows the rendered document. Buttons for preview, print
' and close sit alongside. The fields declared after the controls hold a MySQL connection, ids,
' strings, helper objects and a DataTable that the form keeps between events, all starting at
' their type defaults until assigned.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor
Imports GARRETRA.Printers
Imports DevExpress.XtraBars
Imports GARRETRA.Common.COMMONCLASS
Imports DevExpress.XtraSplashScreen
Imports GARRETRA.SysAdmin
Imports DevExpress.XtraReports.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraProRegchaln
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every input control, the buttons and the PrintControl are placed through this LayoutControl,
    ''' so each needs a matching LayoutControlItem to appear on the form. The WithEvents keyword
    ''' lets Handles clauses in the class bind to each control's events, and reassigning such a
    ''' field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents layoutMainCtrl As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' CheckedComboBoxEdit lets the user tick several items, so code reading it gets a set of
    ''' checked values rather than one selection, and that set may be empty.
    ''' </summary>
    Friend WithEvents cmbBook As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The PrintControl is the on-form surface that displays a generated document, so preview
    ''' output stays inside this form instead of opening a separate preview window.
    ''' </summary>
    Friend WithEvents pCtrl As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The PrintBarManager ties the preview bars and their items to the PrintControl, so the
    ''' toolbar commands act on whatever document that control currently shows.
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
    ''' The zoom item edits its value through the repository combo box declared below it, and the
    ''' two must stay paired for the zoom list to work.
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
    ''' <summary>
    ''' A second preview bar holds the status items, the progress bar and the zoom track bar,
    ''' separate from the command toolbar above.
    ''' </summary>
    Friend WithEvents PreviewBar2 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' The progress item draws through RepositoryItemProgressBar, its editor template in the bar
    ''' manager's repository.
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
    ''' The four dock controls host the bars along the form's edges; removing one leaves bars docked
    ''' to that edge without a host.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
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
    ''' A plain ComboBoxEdit allows a single choice, unlike the checked combos, so it yields one
    ''' value or none.
    ''' </summary>
    Friend WithEvents CMB_LAY_OUT As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' MaskedTextBox only accepts text matching its mask, and depending on its settings the Text it
    ''' returns may include literal and prompt characters, so any parsing of these two boxes must
    ''' allow for that.
    ''' </summary>
    Friend WithEvents mskfrmDt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents mskTodt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbAccounts As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The first condition row: a field combo, a type combo and a free-text value.
    ''' </summary>
    Friend WithEvents CMB_COND_FLDS1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_COND_TEXT1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_COND_TYPE1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' This layout group collects the condition and sort editors so they can be arranged or shown
    ''' together as a single block.
    ''' </summary>
    Friend WithEvents loutGrpFilers As DevExpress.XtraLayout.LayoutControlGroup
    ''' <summary>
    ''' The second condition row mirrors the first, with its own field, type and text editors.
    ''' </summary>
    Friend WithEvents CMB_COND_FLDS2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_COND_TEXT2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_COND_TYPE2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A sort column combo paired with a sort type combo; either can be left without a selection.
    ''' </summary>
    Friend WithEvents cmbSortCols As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbSortType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A single combo sitting beside the two condition rows, separate from either row's own
    ''' editors.
    ''' </summary>
    Friend WithEvents CMB_COND_OPERATR As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Free text typed here is held in a TextEdit and may be empty.
    ''' </summary>
    Friend WithEvents TXT_REP_TITLE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Another multi-select checked combo, read like the others as a set of checked items.
    ''' </summary>
    Friend WithEvents CHK_CMB_PRODCT As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Print sits next to the preview and close buttons inside the same layout.
    ''' </summary>
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, and reference fields stay Nothing until
    ''' some code assigns them.
    ''' </summary>
    Dim _Services As Services.Fetch
    ''' <summary>
    ''' A MySQL client connection kept on the form, so its open or closed state lasts between events
    ''' rather than being created per call.
    ''' </summary>
    Dim _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' An Integer field that starts at zero until set, so zero here means nothing has been assigned
    ''' yet.
    ''' </summary>
    Dim _COMPANYID As Integer
    Dim _COMN_CTRLS As ControlBindings

    ''' <summary>
    ''' Two strings held together; both start as Nothing rather than empty strings until assigned.
    ''' </summary>
    Dim _REPX_PATH As String
    Dim _REPX_FILE As String
    ''' <summary>
    ''' An Integer field that starts at zero until assigned.
    ''' </summary>
    Dim _REP_TAG As Integer

    Dim _Validator As verify
    Dim _COMN_FUNC As comfunc
    ''' <summary>
    ''' A form-level reference to an xtraProRegbilsrepo instance, Nothing until assigned.
    ''' </summary>
    Dim _xtraFindItemrepo As xtraProRegbilsrepo
    ''' <summary>
    ''' A DataTable kept at form level, so rows loaded in one event stay available to later ones,
    ''' such as printing after a preview.
    ''' </summary>
    Dim _reportTble As DataTable
    ''' <summary>
    ''' Like the other Integer id field, this starts at zero until assigned.
    ''' </summary>
    Dim _USERID As Integer

End Class
