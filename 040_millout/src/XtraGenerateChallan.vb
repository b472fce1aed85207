' Declares the controls and helper objects of a DevExpress form. The controls are a search lookup
' that shows its choices as tiles, text, date, spin and combo editors, three C1FlexGrid grids, a
' check box and buttons. Dispose releases the components container only when called explicitly,
' then always passes the call to the base form. The helper fields and the MySQL connection start
' as Nothing and are not released by this Dispose.
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports RaldaDor.Services
Imports GARRETRA.Options
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class XtraGenerateChallan
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where other managed objects
        ' may already be finalized, so the container is touched only on an explicit Dispose. The
        ' Nothing check covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base XtraForm still frees its own window handle and resources
        ' even when the container step is skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses, and assigning a new control to one
    ''' of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LookupSendTo As DevExpress.XtraEditors.SearchLookUpEdit
    ''' <summary>
    ''' The search lookup above displays its rows through this TileView, and the five columns that
    ''' follow lay out each tile.
    ''' </summary>
    Friend WithEvents SRCH_PARTYView As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents tvcol_party_acname As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_address As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_city As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_phone As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_balance As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtBookAccount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FlxVouchers As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FlxTakas As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FlxTotal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtPurchMts As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BtnLoadTaka As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtWeaver As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtPurchInvoice As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelCtrl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents CmbSortOrder As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents ImgColection As DevExpress.Utils.ImageCollection
    Friend WithEvents CmbOutwardMenu As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtPurchPcs As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SpinNoTakasPerChalan As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CmbNoOfChallans As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SpinCopies As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents TxtItemName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CheckPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtRemark As DevExpress.XtraEditors.TextEdit

    ''' <summary>
    ''' Each helper stays Nothing until it is assigned, and calling through it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Private garretraServices As Fetch
    Private garretraComon As comfunc
    Private garretraCtrlBinding As ControlBindings
    Private garretraValidator As verify
    Private garretraOption As GetOption
    ''' <summary>
    ''' The connection is not added to components, so the Dispose above neither closes nor disposes
    ''' it.
    ''' </summary>
    Private mysqlConn As MySqlConnection
    ''' <summary>
    ''' The preview form is also kept outside components, so disposing this form does not dispose
    ''' it.
    ''' </summary>
    Private garretraPrinter As GARRETRA.Printing.frmPreview
End Class
