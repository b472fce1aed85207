' Declares the fields for a DevExpress ledger report form: print-preview toolbar items, dock
' controls, layout items, and the filter editors for groups, company, parties, party type and
' index layout. Each control is declared WithEvents, so methods elsewhere in this partial class
' can bind its events through Handles clauses. The private fields hold the shared state those
' methods work with: a fetch service, a MySQL connection, an index layout path, and one instance
' each of finalLedger and xr_LIndex.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports
Imports DevExpress.XtraPrinting.Preview
Imports GARRETRA.Reports.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFinalLedger
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Print-preview menu and toolbar items, which DevExpress binds to preview commands through
    ''' each item's command setting rather than through code here.
    ''' </summary>
    Friend WithEvents PrintPreviewSubItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewSubItem4 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    Friend WithEvents PrintPreviewBarItem27 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem28 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents PrintPreviewSubItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewSubItem
    ''' <summary>
    ''' These four containers are where a DevExpress BarManager docks toolbars along each edge of
    ''' the form.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Check items act as toggle or option commands in the preview toolbar, for example choosing
    ''' one zoom or page setting among several.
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
    ''' A plain bar button, unlike the preview items above, so its click does nothing unless a
    ''' handler is attached to it.
    ''' </summary>
    Friend WithEvents bbCngeLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lcAccount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lcGroup As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Checked combo boxes let the user tick several groups, companies or parties at once, so code
    ''' that reads them must handle none, one or many selections.
    ''' </summary>
    Friend WithEvents cmbGroups As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents cmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmbParties As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnIndex As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Single-selection combo box, unlike the checked editors, holding one chosen index layout.
    ''' </summary>
    Friend WithEvents cmbIndexLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    ''' <summary>
    ''' Single-choice party type selector, kept separate from the multi-select party list.
    ''' </summary>
    Friend WithEvents CMB_PARTY_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Fetch service held for the form's lifetime so data calls reuse one instance.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection object shared by the form's members; any method using it relies on its
    ''' current open or closed state.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Path string for the index layout, empty until assigned.
    ''' </summary>
    Private _IndxLayOutPath As String

    ''' <summary>
    ''' Report object fields kept on the form so a created instance can be reused rather than
    ''' rebuilt each time.
    ''' </summary>
    Private _finalLedger As finalLedger
    Private _xr_LIndex As xr_LIndex

End Class
