' Declares a DevExpress form: a layout control with tab pages, grids, buttons, combo boxes, text
' edits, hyperlink labels and a toggle switch, each held in a WithEvents field, plus private
' fields for a MySQL connection, a DataTable and month-range state. Dispose releases the
' designer's component container before handing off to the base form. The non-designer fields
' start at their type defaults until something assigns them.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor.Services

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container stays Nothing unless the designer created one, so the check
        ' avoids a null reference; it is also skipped when disposing is False, the finalizer path,
        ' where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs last and on every path, so the form's window handle and child
        ' controls are released even when there is no container to dispose.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses; Friend
    ''' keeps them reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents StyleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents BtnEdtExcel As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Three XtraTabPage fields follow. LayoutControl2 and LayoutControl3 are separate layout
    ''' roots, each with its own group and items.
    ''' </summary>
    Friend WithEvents TabCtrl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTPHome As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTPPrint As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnMatch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents BtnBack_PrintView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents GrdCtrlSum As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewSum As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents XtraTPView As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents BtnBack_DataView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GrdCtrlView As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A SimpleLabelItem shows text directly in the layout without hosting an editor, so it has no
    ''' matching control field.
    ''' </summary>
    Friend WithEvents LblMatchHeader As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents HLinkExpMonth As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HLinkExpGSTIN As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnActionAply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' ImageList is the Windows Forms type rather than a DevExpress one.
    ''' </summary>
    Friend WithEvents ImgList As ImageList
    Friend WithEvents CmbAction As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtDiff As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtDataTo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtDataFrom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TSShowCleared As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_MONTHS As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnDelSavedData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' These private fields are not part of the components container, so the Dispose above never
    ''' reaches them, including mysqlConn.
    ''' </summary>
    Private comnFunc As comfunc
    Private company_id As Integer
    Private ctrlBind As ControlBindings
    Private dataSaver As DataSaver
    ''' <summary>
    ''' Stays Nothing until assigned, so any reader must handle the unset case.
    ''' </summary>
    Private dtble_PR As DataTable
    Private mysqlConn As MySqlConnection
    Private services As Fetch
    Private validator As verify
    ''' <summary>
    ''' Both month bounds are Integer fields that read as 0 until set, so a zero range is
    ''' indistinguishable from one never assigned.
    ''' </summary>
    Private maxMonthValue As Integer
    Private minMonthValue As Integer
    ''' <summary>
    ''' Holds the Date type's default value, Date.MinValue, until it is assigned.
    ''' </summary>
    Private currentPeriodFrom As Date

End Class
