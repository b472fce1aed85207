' Declares the designer-side half of a DevExpress form: its disposal routine, its editor controls
' and the private state the form works with. The editors come as two matching rows of two combo
' boxes and one text box, with an operator combo between them, plus a check box, another combo box
' and a checked combo box. Each editor sits in its own layout item. The private fields hold a
' MySQL connection, service, printer, helper and validator objects, company and user IDs, and
' report path, file, tag and schema values.
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common.ControlBindings
Imports DevExpress.XtraFormattedText
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraAGOutStandingList
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit dispose with a container
        ' present, so a finalizer pass, where disposing is False, leaves managed components alone.
        ' The base call runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring each editor WithEvents lets Handles clauses bind its events. Each editor is
    ''' followed by the LayoutControlItem declared after it.
    ''' </summary>
    Friend WithEvents CHK_RECD_DETLS As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_FILTER_1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_FILTER_STR_1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_OPERATOR As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_COND_2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem30 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_FILTER_2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem31 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_FILTER_STR_2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem32 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_DOCBY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem33 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CHKCMB_SUPP_BUSI_TYPE As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem34 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' Nothing here assigns these fields, so references start as Nothing and the Integer fields as
    ''' 0 until code sets them.
    ''' </summary>
    Private _Services As Services.Fetch
    Private _CONN As MySqlConnection
    Private _Printer As Printer.Printer
    Private _COMNFUNC As GARRETRA.Common.comfunc
    Private _CTRLBNDING As GARRETRA.Common.ControlBindings
    Private _VALIDATOR As GARRETRA.Validators.verify
    Private _CompanyID As Integer
    Private _UserID As Integer
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer
    Private _REPORT_SCHEMA As DataTable

End Class
