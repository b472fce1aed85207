' Declares the controls and form-level state of a DevExpress XtraForm with a voucher number, date,
' reference and remarks, two C1FlexGrid grids, each with a search lookup and a quantity box, and
' save, print, close, refresh and delete buttons on a two-page tab control. This part of the
' partial class holds these declarations and the Dispose override. The private fields at the end
' keep values that persist across the form's event handlers: helper and service objects, a MySQL
' connection, company and menu identifiers, three DataTables and two serial counters.
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ppfab_production
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning an explicit Dispose call;
        ' on the finalizer path managed objects may already be collected and must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs unconditionally so the base XtraForm frees its window handle and child controls
        ' even when the components container is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of the class bind to these controls' events;
    ''' Friend exposes them to the whole assembly.
    ''' </summary>
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TxtVoucher As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents StyleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents TxtDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtRefNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtRemarks As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The two grids sit side by side in the layout, each with its own lookup and quantity editor
    ''' declared below.
    ''' </summary>
    Friend WithEvents FlxProduction As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FlxConsumption As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TxtConQty As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtProQty As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TabCtrl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents Tp_home As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Tp_Preview As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Each SearchLookUpEdit shows its dropdown through a TileView with a single location column
    ''' rather than a plain grid view.
    ''' </summary>
    Friend WithEvents SearchLukup_Prod As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SRCH_PROVIEW As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents Tvcol_pro_location As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SearchLukup_Consum As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SRCH_CONUMVIEW As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents Tvcol_con_location As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnRefresh As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Hyperlink label placed in the layout as a clickable link beside the buttons.
    ''' </summary>
    Friend WithEvents HLinkSaveConsumptoin As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem


    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only code in this partial class can
    ''' reach them.
    ''' </summary>
    Dim services As RaldaDor.Services.Fetch
    Dim comn_func As GARRETRA.Common.comfunc
    Dim validator As GARRETRA.Validators.verify
    Dim mysql_conn As MySqlConnection

    ''' <summary>
    ''' Integer fields start at 0 until assigned, so code reading them must not assume a nonzero
    ''' identifier.
    ''' </summary>
    Dim company_id As Integer
    Dim menu_type As Integer
    ''' <summary>
    ''' Holds a Color for marking read-only editors; as a structure it defaults to Color.Empty until
    ''' set.
    ''' </summary>
    Dim read_only_color As Color

    ''' <summary>
    ''' Form-level tables keep their rows between event handlers instead of being rebuilt on each
    ''' call.
    ''' </summary>
    Dim dTble_Consume As DataTable
    Dim dTble_Pro_Rolls As DataTable
    Dim dTble_Con_Rolls As DataTable

    ''' <summary>
    ''' These counters start at 0 for every new form instance.
    ''' </summary>
    Dim production_srno As Integer
    Dim consumption_srno As Integer

    Dim pro_col As Pro_cols

End Class
