' Declares the designer-managed controls of a DevExpress form together with its private state
' fields. The controls are filter inputs (a from/to date pair, a year combo, a report-type combo,
' check toggles, three multi-select checked combos and a pending-days text box), a back button,
' and a preview control, all placed on a layout control inside a two-page tab control. The fields
' hold numeric company and user ids, a MySQL connection, a Fetch service object, a report object,
' report file path and name, a printer and account-year text, kept for the form's lifetime.
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraPartyPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each LayoutControlItem wraps one editor inside the layout control, supplying its caption and
    ''' position, and WithEvents lets methods bind to these fields' events through Handles clauses.
    ''' </summary>
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LAYITM_COMM_MODE As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LAYITM_DOC_BY As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem36 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The tab control holds two pages, so filter inputs and the preview can occupy separate pages
    ''' of one form.
    ''' </summary>
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    ''' <summary>
    ''' The preview control comes from the GARRETRA.Printer namespace, the same namespace as the
    ''' _Printer field's type.
    ''' </summary>
    Friend WithEvents SASPREVIEW As GARRETRA.Printer.GARRETRAPreviewCtrl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem37 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The combo's item list is not fixed by this declaration; it is filled when the form's items
    ''' are set up.
    ''' </summary>
    Friend WithEvents CMB_YEAR As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' The two DateEdit fields together define a date range, one for each end.
    ''' </summary>
    Friend WithEvents txtToDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtFromDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem39 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem40 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbReportType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' CheckEdit controls hold a checked state each; togleMSMEday is declared apart from these
    ''' four, further down.
    ''' </summary>
    Friend WithEvents togleRecdDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents togleDetails As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents togleDueDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents togleUnadjusted As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' A CheckedComboBoxEdit allows several items to be ticked at once, unlike the single-choice
    ''' ComboBoxEdit fields above.
    ''' </summary>
    Friend WithEvents chkCmbMsmeType As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem38 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkCmbBusinessType As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem41 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbchkPartyGroup As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem42 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents togleMSMEday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleSeparator3 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents SimpleSeparator4 As DevExpress.XtraLayout.SimpleSeparator
    ''' <summary>
    ''' A plain TextEdit accepts any text, so a day count typed here is not restricted to digits by
    ''' the control's type.
    ''' </summary>
    Friend WithEvents TXT_PENDING_DAYS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem43 As DevExpress.XtraLayout.LayoutControlItem

#Region "Declarations"
    ''' <summary>
    ''' Class-level Dim declares a private field, so these match the explicitly Private ones.
    ''' </summary>
    Dim _COMPANYID As Integer
    Private _Services As Fetch
    ''' <summary>
    ''' The connection is stored per form instance rather than shared across forms.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _xrep_pendlst As xtraPendlstrepo
    ''' <summary>
    ''' Both strings are declared on one line and start as Nothing until assigned.
    ''' </summary>
    Dim _REPX_PATH As String, _REPX_FILE As String
    Dim _REP_TAG As Integer
    Dim _USERID As Integer
    Dim _CONATURE As String
    Dim _AccountYear As String
    ''' <summary>
    ''' Printer object from the GARRETRA.Printer namespace, held alongside the preview control.
    ''' </summary>
    Dim _Printer As GARRETRA.Printer.Printer
#End Region
End Class
