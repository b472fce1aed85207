<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraLedger
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraLedger))
        Dim TableColumnDefinition1 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition3 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition4 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement3 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement4 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement5 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TableColumnDefinition2 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition5 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition6 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition7 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition8 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement6 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement7 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement8 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement9 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement10 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.tvcol_party_acname1 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_address1 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_city1 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_phone1 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_balance1 = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_acname = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_address = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_city = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_phone = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_balance = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.TabCtrl = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabHome = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.FlxLedger = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CmbLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BarManagr = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarMain = New DevExpress.XtraBars.Bar()
        Me.BarButonInfographic = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButonInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButonChangeRefAc = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButonDelLedger = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButonDelVoucher = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButonSetting = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.CmbLedgerType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CmbLedgerColumn = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CheckSummary = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckedCmbGroup = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CmbFilter = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.DateTo = New DevExpress.XtraEditors.DateEdit()
        Me.DateFrom = New DevExpress.XtraEditors.DateEdit()
        Me.LookUpReference = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.TileView1 = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.CheckedCmbYear = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CheckedCmbCompany = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LookUpAccount = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SRCH_PARTYView = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.StyleCtrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.XtraTabPreview = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BtnReconciliation = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BtnLoad = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BtnAccountCheck = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BtnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCtrl.SuspendLayout()
        Me.XtraTabHome.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.FlxLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManagr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbLedgerType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbLedgerColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedCmbGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpReference.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedCmbYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedCmbCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvcol_party_acname1
        '
        Me.tvcol_party_acname1.Caption = "acname"
        Me.tvcol_party_acname1.MinWidth = 23
        Me.tvcol_party_acname1.Name = "tvcol_party_acname1"
        Me.tvcol_party_acname1.Visible = True
        Me.tvcol_party_acname1.VisibleIndex = 0
        Me.tvcol_party_acname1.Width = 86
        '
        'tvcol_party_address1
        '
        Me.tvcol_party_address1.Caption = "address"
        Me.tvcol_party_address1.MinWidth = 23
        Me.tvcol_party_address1.Name = "tvcol_party_address1"
        Me.tvcol_party_address1.Visible = True
        Me.tvcol_party_address1.VisibleIndex = 1
        Me.tvcol_party_address1.Width = 86
        '
        'tvcol_party_city1
        '
        Me.tvcol_party_city1.Caption = "city"
        Me.tvcol_party_city1.MinWidth = 23
        Me.tvcol_party_city1.Name = "tvcol_party_city1"
        Me.tvcol_party_city1.Visible = True
        Me.tvcol_party_city1.VisibleIndex = 2
        Me.tvcol_party_city1.Width = 86
        '
        'tvcol_party_phone1
        '
        Me.tvcol_party_phone1.Caption = "phone"
        Me.tvcol_party_phone1.MinWidth = 23
        Me.tvcol_party_phone1.Name = "tvcol_party_phone1"
        Me.tvcol_party_phone1.Visible = True
        Me.tvcol_party_phone1.VisibleIndex = 3
        Me.tvcol_party_phone1.Width = 86
        '
        'tvcol_party_balance1
        '
        Me.tvcol_party_balance1.Caption = "Ledger Balance"
        Me.tvcol_party_balance1.DisplayFormat.FormatString = "0.00"
        Me.tvcol_party_balance1.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.tvcol_party_balance1.FieldName = "tvcol_party_balance1"
        Me.tvcol_party_balance1.MinWidth = 23
        Me.tvcol_party_balance1.Name = "tvcol_party_balance1"
        Me.tvcol_party_balance1.OptionsColumn.ShowCaption = True
        Me.tvcol_party_balance1.Visible = True
        Me.tvcol_party_balance1.VisibleIndex = 4
        Me.tvcol_party_balance1.Width = 86
        '
        'tvcol_party_acname
        '
        Me.tvcol_party_acname.Caption = "acname"
        Me.tvcol_party_acname.MinWidth = 23
        Me.tvcol_party_acname.Name = "tvcol_party_acname"
        Me.tvcol_party_acname.Visible = True
        Me.tvcol_party_acname.VisibleIndex = 0
        Me.tvcol_party_acname.Width = 86
        '
        'tvcol_party_address
        '
        Me.tvcol_party_address.Caption = "address"
        Me.tvcol_party_address.MinWidth = 23
        Me.tvcol_party_address.Name = "tvcol_party_address"
        Me.tvcol_party_address.Visible = True
        Me.tvcol_party_address.VisibleIndex = 1
        Me.tvcol_party_address.Width = 86
        '
        'tvcol_party_city
        '
        Me.tvcol_party_city.Caption = "city"
        Me.tvcol_party_city.MinWidth = 23
        Me.tvcol_party_city.Name = "tvcol_party_city"
        Me.tvcol_party_city.Visible = True
        Me.tvcol_party_city.VisibleIndex = 2
        Me.tvcol_party_city.Width = 86
        '
        'tvcol_party_phone
        '
        Me.tvcol_party_phone.Caption = "phone"
        Me.tvcol_party_phone.MinWidth = 23
        Me.tvcol_party_phone.Name = "tvcol_party_phone"
        Me.tvcol_party_phone.Visible = True
        Me.tvcol_party_phone.VisibleIndex = 3
        Me.tvcol_party_phone.Width = 86
        '
        'tvcol_party_balance
        '
        Me.tvcol_party_balance.Caption = "Ledger Balance"
        Me.tvcol_party_balance.DisplayFormat.FormatString = "0.00"
        Me.tvcol_party_balance.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.tvcol_party_balance.FieldName = "tvcol_party_balance"
        Me.tvcol_party_balance.MinWidth = 23
        Me.tvcol_party_balance.Name = "tvcol_party_balance"
        Me.tvcol_party_balance.OptionsColumn.ShowCaption = True
        Me.tvcol_party_balance.Visible = True
        Me.tvcol_party_balance.VisibleIndex = 4
        Me.tvcol_party_balance.Width = 86
        '
        'TabCtrl
        '
        Me.TabCtrl.Location = New System.Drawing.Point(6, 6)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.SelectedTabPage = Me.XtraTabHome
        Me.TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabCtrl.Size = New System.Drawing.Size(1267, 617)
        Me.TabCtrl.TabIndex = 0
        Me.TabCtrl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabHome, Me.XtraTabPreview})
        '
        'XtraTabHome
        '
        Me.XtraTabHome.Controls.Add(Me.LayoutControl2)
        Me.XtraTabHome.Controls.Add(Me.barDockControlLeft)
        Me.XtraTabHome.Controls.Add(Me.barDockControlRight)
        Me.XtraTabHome.Controls.Add(Me.barDockControlBottom)
        Me.XtraTabHome.Controls.Add(Me.barDockControlTop)
        Me.XtraTabHome.Name = "XtraTabHome"
        Me.XtraTabHome.Size = New System.Drawing.Size(1265, 592)
        Me.XtraTabHome.Text = "Home"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.BtnClose)
        Me.LayoutControl2.Controls.Add(Me.BtnPreview)
        Me.LayoutControl2.Controls.Add(Me.BtnAccountCheck)
        Me.LayoutControl2.Controls.Add(Me.SimpleButton1)
        Me.LayoutControl2.Controls.Add(Me.BtnLoad)
        Me.LayoutControl2.Controls.Add(Me.BtnReconciliation)
        Me.LayoutControl2.Controls.Add(Me.FlxLedger)
        Me.LayoutControl2.Controls.Add(Me.CmbLayout)
        Me.LayoutControl2.Controls.Add(Me.CmbLedgerType)
        Me.LayoutControl2.Controls.Add(Me.CmbLedgerColumn)
        Me.LayoutControl2.Controls.Add(Me.CheckSummary)
        Me.LayoutControl2.Controls.Add(Me.CheckedCmbGroup)
        Me.LayoutControl2.Controls.Add(Me.CmbFilter)
        Me.LayoutControl2.Controls.Add(Me.DateTo)
        Me.LayoutControl2.Controls.Add(Me.DateFrom)
        Me.LayoutControl2.Controls.Add(Me.LookUpReference)
        Me.LayoutControl2.Controls.Add(Me.CheckedCmbYear)
        Me.LayoutControl2.Controls.Add(Me.CheckedCmbCompany)
        Me.LayoutControl2.Controls.Add(Me.LookUpAccount)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 53)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(790, 341, 650, 400)
        Me.LayoutControl2.Root = Me.LayoutControlGroup1
        Me.LayoutControl2.Size = New System.Drawing.Size(1265, 539)
        Me.LayoutControl2.StyleController = Me.StyleCtrl
        Me.LayoutControl2.TabIndex = 5
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'FlxLedger
        '
        Me.FlxLedger.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.FlxLedger.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.FlxLedger.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FlxLedger.Location = New System.Drawing.Point(6, 91)
        Me.FlxLedger.Name = "FlxLedger"
        Me.FlxLedger.Rows.DefaultSize = 24
        Me.FlxLedger.Size = New System.Drawing.Size(1253, 416)
        Me.FlxLedger.TabIndex = 12
        '
        'CmbLayout
        '
        Me.CmbLayout.EnterMoveNextControl = True
        Me.CmbLayout.Location = New System.Drawing.Point(1058, 63)
        Me.CmbLayout.MenuManager = Me.BarManagr
        Me.CmbLayout.Name = "CmbLayout"
        Me.CmbLayout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.CmbLayout.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbLayout.Size = New System.Drawing.Size(201, 24)
        Me.CmbLayout.StyleController = Me.LayoutControl2
        Me.CmbLayout.TabIndex = 11
        '
        'BarManagr
        '
        Me.BarManagr.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarMain})
        Me.BarManagr.DockControls.Add(Me.barDockControlTop)
        Me.BarManagr.DockControls.Add(Me.barDockControlBottom)
        Me.BarManagr.DockControls.Add(Me.barDockControlLeft)
        Me.BarManagr.DockControls.Add(Me.barDockControlRight)
        Me.BarManagr.DockWindowTabFont = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarManagr.Form = Me.XtraTabHome
        Me.BarManagr.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButonInfographic, Me.BarButonDelLedger, Me.BarButonDelVoucher, Me.BarButonChangeRefAc, Me.BarButonSetting, Me.BarButonInvoice})
        Me.BarManagr.MainMenu = Me.BarMain
        Me.BarManagr.MaxItemId = 12
        '
        'BarMain
        '
        Me.BarMain.BarAppearance.Disabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarMain.BarAppearance.Disabled.Options.UseFont = True
        Me.BarMain.BarAppearance.Hovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarMain.BarAppearance.Hovered.Options.UseFont = True
        Me.BarMain.BarAppearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarMain.BarAppearance.Normal.Options.UseFont = True
        Me.BarMain.BarAppearance.Pressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BarMain.BarAppearance.Pressed.Options.UseFont = True
        Me.BarMain.BarName = "Main menu"
        Me.BarMain.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.BarMain.DockCol = 0
        Me.BarMain.DockRow = 0
        Me.BarMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButonInfographic), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButonInvoice), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButonChangeRefAc), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButonDelLedger, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButonDelVoucher), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButonSetting, True)})
        Me.BarMain.OptionsBar.MultiLine = True
        Me.BarMain.OptionsBar.UseWholeRow = True
        Me.BarMain.Text = "Main menu"
        '
        'BarButonInfographic
        '
        Me.BarButonInfographic.Caption = "Infographic [Ctrl+Num0]"
        Me.BarButonInfographic.Id = 2
        Me.BarButonInfographic.ImageOptions.SvgImage = CType(resources.GetObject("BarButonInfographic.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.BarButonInfographic.Name = "BarButonInfographic"
        Me.BarButonInfographic.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButonInvoice
        '
        Me.BarButonInvoice.Caption = "Invoice details [Ctrl+Num1]"
        Me.BarButonInvoice.Id = 8
        Me.BarButonInvoice.ImageOptions.SvgImage = CType(resources.GetObject("BarButonInvoice.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.BarButonInvoice.Name = "BarButonInvoice"
        Me.BarButonInvoice.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButonChangeRefAc
        '
        Me.BarButonChangeRefAc.Caption = "Change reference [Ctrl+Num2]"
        Me.BarButonChangeRefAc.Id = 6
        Me.BarButonChangeRefAc.ImageOptions.SvgImage = CType(resources.GetObject("BarButonChangeRefAc.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.BarButonChangeRefAc.Name = "BarButonChangeRefAc"
        Me.BarButonChangeRefAc.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButonDelLedger
        '
        Me.BarButonDelLedger.Caption = "Remove from ledger [Shift+Del]"
        Me.BarButonDelLedger.Id = 4
        Me.BarButonDelLedger.ImageOptions.SvgImage = CType(resources.GetObject("BarButonDelLedger.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.BarButonDelLedger.Name = "BarButonDelLedger"
        Me.BarButonDelLedger.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButonDelVoucher
        '
        Me.BarButonDelVoucher.Caption = "Remove voucher [Ctrl+Del]"
        Me.BarButonDelVoucher.Id = 5
        Me.BarButonDelVoucher.ImageOptions.SvgImage = CType(resources.GetObject("BarButonDelVoucher.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.BarButonDelVoucher.Name = "BarButonDelVoucher"
        Me.BarButonDelVoucher.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButonSetting
        '
        Me.BarButonSetting.Caption = "Settings [Ctrl+Num3]"
        Me.BarButonSetting.Id = 7
        Me.BarButonSetting.ImageOptions.SvgImage = CType(resources.GetObject("BarButonSetting.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.BarButonSetting.Name = "BarButonSetting"
        Me.BarButonSetting.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManagr
        Me.barDockControlTop.Size = New System.Drawing.Size(1265, 53)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 592)
        Me.barDockControlBottom.Manager = Me.BarManagr
        Me.barDockControlBottom.Size = New System.Drawing.Size(1265, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 53)
        Me.barDockControlLeft.Manager = Me.BarManagr
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 539)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1265, 53)
        Me.barDockControlRight.Manager = Me.BarManagr
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 539)
        '
        'CmbLedgerType
        '
        Me.CmbLedgerType.EnterMoveNextControl = True
        Me.CmbLedgerType.Location = New System.Drawing.Point(111, 35)
        Me.CmbLedgerType.MenuManager = Me.BarManagr
        Me.CmbLedgerType.Name = "CmbLedgerType"
        Me.CmbLedgerType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.CmbLedgerType.Properties.Items.AddRange(New Object() {"Default", "Parties of an agent", "Party group"})
        Me.CmbLedgerType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbLedgerType.Size = New System.Drawing.Size(327, 24)
        Me.CmbLedgerType.StyleController = Me.LayoutControl2
        Me.CmbLedgerType.TabIndex = 11
        '
        'CmbLedgerColumn
        '
        Me.CmbLedgerColumn.EnterMoveNextControl = True
        Me.CmbLedgerColumn.Location = New System.Drawing.Point(547, 63)
        Me.CmbLedgerColumn.MenuManager = Me.BarManagr
        Me.CmbLedgerColumn.Name = "CmbLedgerColumn"
        Me.CmbLedgerColumn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.CmbLedgerColumn.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbLedgerColumn.Size = New System.Drawing.Size(296, 24)
        Me.CmbLedgerColumn.StyleController = Me.LayoutControl2
        Me.CmbLedgerColumn.TabIndex = 11
        '
        'CheckSummary
        '
        Me.CheckSummary.EnterMoveNextControl = True
        Me.CheckSummary.Location = New System.Drawing.Point(847, 63)
        Me.CheckSummary.Name = "CheckSummary"
        Me.CheckSummary.Properties.Caption = "Summary"
        Me.CheckSummary.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.CheckSummary.Size = New System.Drawing.Size(102, 22)
        Me.CheckSummary.StyleController = Me.LayoutControl2
        Me.CheckSummary.TabIndex = 8
        '
        'CheckedCmbGroup
        '
        Me.CheckedCmbGroup.EnterMoveNextControl = True
        Me.CheckedCmbGroup.Location = New System.Drawing.Point(111, 63)
        Me.CheckedCmbGroup.Name = "CheckedCmbGroup"
        Me.CheckedCmbGroup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.CheckedCmbGroup.Size = New System.Drawing.Size(327, 24)
        Me.CheckedCmbGroup.StyleController = Me.LayoutControl2
        Me.CheckedCmbGroup.TabIndex = 7
        '
        'CmbFilter
        '
        Me.CmbFilter.EnterMoveNextControl = True
        Me.CmbFilter.Location = New System.Drawing.Point(1167, 7)
        Me.CmbFilter.MenuManager = Me.BarManagr
        Me.CmbFilter.Name = "CmbFilter"
        Me.CmbFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.CmbFilter.Properties.Items.AddRange(New Object() {"All", "Tallied", "Pending", "Fixed", "Deficiency"})
        Me.CmbFilter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbFilter.Size = New System.Drawing.Size(92, 24)
        Me.CmbFilter.StyleController = Me.LayoutControl2
        Me.CmbFilter.TabIndex = 10
        '
        'DateTo
        '
        Me.DateTo.EditValue = New Date(2023, 5, 17, 3, 22, 36, 170)
        Me.DateTo.EnterMoveNextControl = True
        Me.DateTo.Location = New System.Drawing.Point(333, 7)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.DateTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.DateTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DateTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DateTo.Size = New System.Drawing.Size(105, 24)
        Me.DateTo.StyleController = Me.LayoutControl2
        Me.DateTo.TabIndex = 9
        '
        'DateFrom
        '
        Me.DateFrom.EditValue = New Date(2023, 5, 17, 3, 22, 36, 170)
        Me.DateFrom.EnterMoveNextControl = True
        Me.DateFrom.Location = New System.Drawing.Point(111, 7)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.DateFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.DateFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DateFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DateFrom.Size = New System.Drawing.Size(113, 24)
        Me.DateFrom.StyleController = Me.LayoutControl2
        Me.DateFrom.TabIndex = 8
        '
        'LookUpReference
        '
        Me.LookUpReference.EnterMoveNextControl = True
        Me.LookUpReference.Location = New System.Drawing.Point(952, 35)
        Me.LookUpReference.Name = "LookUpReference"
        Me.LookUpReference.Properties.AllowMouseWheel = False
        Me.LookUpReference.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LookUpReference.Properties.Appearance.Options.UseFont = True
        Me.LookUpReference.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpReference.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LookUpReference.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpReference.Properties.AppearanceDropDown.Options.UseFont = True
        Me.LookUpReference.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpReference.Properties.AppearanceFocused.Options.UseFont = True
        Me.LookUpReference.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpReference.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LookUpReference.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.LookUpReference.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.LookUpReference.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LookUpReference.Properties.NullText = ""
        Me.LookUpReference.Properties.PopupView = Me.TileView1
        Me.LookUpReference.Properties.ShowFooter = False
        Me.LookUpReference.Properties.UseCtrlScroll = True
        Me.LookUpReference.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.Tile
        Me.LookUpReference.Size = New System.Drawing.Size(307, 24)
        Me.LookUpReference.StyleController = Me.LayoutControl2
        Me.LookUpReference.TabIndex = 5
        '
        'TileView1
        '
        Me.TileView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tvcol_party_acname1, Me.tvcol_party_address1, Me.tvcol_party_city1, Me.tvcol_party_phone1, Me.tvcol_party_balance1})
        Me.TileView1.DetailHeight = 372
        Me.TileView1.Name = "TileView1"
        Me.TileView1.OptionsBehavior.AllowMousePanning = False
        Me.TileView1.OptionsBehavior.AllowSmoothScrolling = True
        Me.TileView1.OptionsBehavior.AutoPopulateColumns = False
        Me.TileView1.OptionsFind.AllowFindPanel = False
        Me.TileView1.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Filter
        Me.TileView1.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.TileView1.OptionsFind.FindFilterColumns = "acname"
        Me.TileView1.OptionsFind.ShowClearButton = False
        Me.TileView1.OptionsFind.ShowCloseButton = False
        Me.TileView1.OptionsFind.ShowFindButton = False
        Me.TileView1.OptionsTiles.AllowPressAnimation = False
        Me.TileView1.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.TileView1.OptionsTiles.IndentBetweenGroups = 0
        Me.TileView1.OptionsTiles.IndentBetweenItems = 0
        Me.TileView1.OptionsTiles.ItemSize = New System.Drawing.Size(248, 109)
        Me.TileView1.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.ItemSize
        Me.TileView1.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TileView1.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.TileView1.OptionsTiles.RowCount = 0
        Me.TileView1.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 19.0R
        TableRowDefinition2.Length.Value = 17.0R
        TileRowDefinition1.Length.Value = 19.0R
        TableRowDefinition3.Length.Value = 19.0R
        TableRowDefinition4.Length.Value = 19.0R
        Me.TileView1.TileRows.Add(TableRowDefinition1)
        Me.TileView1.TileRows.Add(TableRowDefinition2)
        Me.TileView1.TileRows.Add(TileRowDefinition1)
        Me.TileView1.TileRows.Add(TableRowDefinition3)
        Me.TileView1.TileRows.Add(TableRowDefinition4)
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement1.Appearance.Normal.ForeColor = System.Drawing.Color.Blue
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement1.Column = Me.tvcol_party_acname1
        TileViewItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement1.Text = "tvcol_party_acname"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement2.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Column = Me.tvcol_party_address1
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement2.RowIndex = 1
        TileViewItemElement2.Text = "tvcol_party_address"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement3.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement3.Appearance.Normal.Options.UseFont = True
        TileViewItemElement3.Column = Me.tvcol_party_city1
        TileViewItemElement3.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement3.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement3.RowIndex = 2
        TileViewItemElement3.Text = "tvcol_party_city"
        TileViewItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement4.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement4.Appearance.Normal.Options.UseFont = True
        TileViewItemElement4.Column = Me.tvcol_party_phone1
        TileViewItemElement4.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement4.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement4.RowIndex = 3
        TileViewItemElement4.Text = "tvcol_party_phone"
        TileViewItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement5.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement5.Appearance.Normal.ForeColor = System.Drawing.Color.Red
        TileViewItemElement5.Appearance.Normal.Options.UseFont = True
        TileViewItemElement5.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement5.Column = Me.tvcol_party_balance1
        TileViewItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement5.RowIndex = 4
        TileViewItemElement5.Text = "tvcol_party_balance"
        TileViewItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.TileView1.TileTemplate.Add(TileViewItemElement1)
        Me.TileView1.TileTemplate.Add(TileViewItemElement2)
        Me.TileView1.TileTemplate.Add(TileViewItemElement3)
        Me.TileView1.TileTemplate.Add(TileViewItemElement4)
        Me.TileView1.TileTemplate.Add(TileViewItemElement5)
        '
        'CheckedCmbYear
        '
        Me.CheckedCmbYear.EnterMoveNextControl = True
        Me.CheckedCmbYear.Location = New System.Drawing.Point(952, 7)
        Me.CheckedCmbYear.Name = "CheckedCmbYear"
        Me.CheckedCmbYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.CheckedCmbYear.Size = New System.Drawing.Size(106, 24)
        Me.CheckedCmbYear.StyleController = Me.LayoutControl2
        Me.CheckedCmbYear.TabIndex = 6
        '
        'CheckedCmbCompany
        '
        Me.CheckedCmbCompany.EnterMoveNextControl = True
        Me.CheckedCmbCompany.Location = New System.Drawing.Point(547, 7)
        Me.CheckedCmbCompany.Name = "CheckedCmbCompany"
        Me.CheckedCmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.CheckedCmbCompany.Size = New System.Drawing.Size(296, 24)
        Me.CheckedCmbCompany.StyleController = Me.LayoutControl2
        Me.CheckedCmbCompany.TabIndex = 5
        '
        'LookUpAccount
        '
        Me.LookUpAccount.EnterMoveNextControl = True
        Me.LookUpAccount.Location = New System.Drawing.Point(547, 35)
        Me.LookUpAccount.Name = "LookUpAccount"
        Me.LookUpAccount.Properties.AllowMouseWheel = False
        Me.LookUpAccount.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LookUpAccount.Properties.Appearance.Options.UseFont = True
        Me.LookUpAccount.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpAccount.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LookUpAccount.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpAccount.Properties.AppearanceDropDown.Options.UseFont = True
        Me.LookUpAccount.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpAccount.Properties.AppearanceFocused.Options.UseFont = True
        Me.LookUpAccount.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookUpAccount.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LookUpAccount.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.LookUpAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.LookUpAccount.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LookUpAccount.Properties.NullText = ""
        Me.LookUpAccount.Properties.PopupView = Me.SRCH_PARTYView
        Me.LookUpAccount.Properties.ShowFooter = False
        Me.LookUpAccount.Properties.UseCtrlScroll = True
        Me.LookUpAccount.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.Tile
        Me.LookUpAccount.Size = New System.Drawing.Size(296, 24)
        Me.LookUpAccount.StyleController = Me.LayoutControl2
        Me.LookUpAccount.TabIndex = 4
        '
        'SRCH_PARTYView
        '
        Me.SRCH_PARTYView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tvcol_party_acname, Me.tvcol_party_address, Me.tvcol_party_city, Me.tvcol_party_phone, Me.tvcol_party_balance})
        Me.SRCH_PARTYView.DetailHeight = 372
        Me.SRCH_PARTYView.Name = "SRCH_PARTYView"
        Me.SRCH_PARTYView.OptionsBehavior.AllowMousePanning = False
        Me.SRCH_PARTYView.OptionsBehavior.AllowSmoothScrolling = True
        Me.SRCH_PARTYView.OptionsBehavior.AutoPopulateColumns = False
        Me.SRCH_PARTYView.OptionsFind.AllowFindPanel = False
        Me.SRCH_PARTYView.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Filter
        Me.SRCH_PARTYView.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.SRCH_PARTYView.OptionsFind.FindFilterColumns = "acname"
        Me.SRCH_PARTYView.OptionsFind.ShowClearButton = False
        Me.SRCH_PARTYView.OptionsFind.ShowCloseButton = False
        Me.SRCH_PARTYView.OptionsFind.ShowFindButton = False
        Me.SRCH_PARTYView.OptionsTiles.AllowPressAnimation = False
        Me.SRCH_PARTYView.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.SRCH_PARTYView.OptionsTiles.IndentBetweenGroups = 0
        Me.SRCH_PARTYView.OptionsTiles.IndentBetweenItems = 0
        Me.SRCH_PARTYView.OptionsTiles.ItemSize = New System.Drawing.Size(248, 109)
        Me.SRCH_PARTYView.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.ItemSize
        Me.SRCH_PARTYView.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.SRCH_PARTYView.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.SRCH_PARTYView.OptionsTiles.RowCount = 0
        Me.SRCH_PARTYView.TileColumns.Add(TableColumnDefinition2)
        TableRowDefinition5.Length.Value = 19.0R
        TableRowDefinition6.Length.Value = 17.0R
        TileRowDefinition2.Length.Value = 19.0R
        TableRowDefinition7.Length.Value = 19.0R
        TableRowDefinition8.Length.Value = 19.0R
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition5)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition6)
        Me.SRCH_PARTYView.TileRows.Add(TileRowDefinition2)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition7)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition8)
        TileViewItemElement6.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement6.Appearance.Normal.ForeColor = System.Drawing.Color.Blue
        TileViewItemElement6.Appearance.Normal.Options.UseFont = True
        TileViewItemElement6.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement6.Column = Me.tvcol_party_acname
        TileViewItemElement6.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement6.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement6.Text = "tvcol_party_acname"
        TileViewItemElement6.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement7.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement7.Appearance.Normal.Options.UseFont = True
        TileViewItemElement7.Column = Me.tvcol_party_address
        TileViewItemElement7.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement7.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement7.RowIndex = 1
        TileViewItemElement7.Text = "tvcol_party_address"
        TileViewItemElement7.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement8.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement8.Appearance.Normal.Options.UseFont = True
        TileViewItemElement8.Column = Me.tvcol_party_city
        TileViewItemElement8.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement8.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement8.RowIndex = 2
        TileViewItemElement8.Text = "tvcol_party_city"
        TileViewItemElement8.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement9.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement9.Appearance.Normal.Options.UseFont = True
        TileViewItemElement9.Column = Me.tvcol_party_phone
        TileViewItemElement9.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement9.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement9.RowIndex = 3
        TileViewItemElement9.Text = "tvcol_party_phone"
        TileViewItemElement9.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement10.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement10.Appearance.Normal.ForeColor = System.Drawing.Color.Red
        TileViewItemElement10.Appearance.Normal.Options.UseFont = True
        TileViewItemElement10.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement10.Column = Me.tvcol_party_balance
        TileViewItemElement10.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement10.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.StretchHorizontal
        TileViewItemElement10.RowIndex = 4
        TileViewItemElement10.Text = "tvcol_party_balance"
        TileViewItemElement10.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement6)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement7)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement8)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement9)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement10)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseFont = True
        Me.LayoutControlGroup1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlGroup1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem4, Me.LayoutControlItem3, Me.LayoutControlItem9, Me.LayoutControlItem14, Me.LayoutControlItem2, Me.LayoutControlItem5, Me.LayoutControlItem10, Me.LayoutControlItem13, Me.LayoutControlItem12, Me.LayoutControlItem6, Me.LayoutControlItem11, Me.SimpleSeparator1, Me.LayoutControlItem15, Me.LayoutControlItem16, Me.LayoutControlItem17, Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.EmptySpaceItem1})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.ShowInCustomizationForm = False
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1265, 539)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.DateFrom
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 1)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(222, 28)
        Me.LayoutControlItem7.Text = "Date from:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.DateTo
        Me.LayoutControlItem8.Location = New System.Drawing.Point(222, 1)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(214, 28)
        Me.LayoutControlItem8.Text = "Date to:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.CheckedCmbYear
        Me.LayoutControlItem4.Location = New System.Drawing.Point(841, 1)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(215, 28)
        Me.LayoutControlItem4.Text = "Accounting year:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CheckedCmbCompany
        Me.LayoutControlItem3.Location = New System.Drawing.Point(436, 1)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(405, 28)
        Me.LayoutControlItem3.Text = "Company:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.CmbFilter
        Me.LayoutControlItem9.Location = New System.Drawing.Point(1056, 1)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(201, 28)
        Me.LayoutControlItem9.Text = "Filter:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.CmbLedgerType
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 29)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(436, 28)
        Me.LayoutControlItem14.Text = "Ledger of:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.LookUpAccount
        Me.LayoutControlItem2.Location = New System.Drawing.Point(436, 29)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(405, 28)
        Me.LayoutControlItem2.Text = "Account/Agent:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.LookUpReference
        Me.LayoutControlItem5.Location = New System.Drawing.Point(841, 29)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(416, 28)
        Me.LayoutControlItem5.Text = "Reference:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.CheckedCmbGroup
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 57)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(436, 28)
        Me.LayoutControlItem10.Text = "Account group:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.CmbLedgerColumn
        Me.LayoutControlItem13.Location = New System.Drawing.Point(436, 57)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(405, 28)
        Me.LayoutControlItem13.Text = "Ledger column:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.CheckSummary
        Me.LayoutControlItem12.Location = New System.Drawing.Point(841, 57)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(106, 28)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.CmbLayout
        Me.LayoutControlItem6.Location = New System.Drawing.Point(947, 57)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(310, 28)
        Me.LayoutControlItem6.Text = "Print layout:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(102, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.FlxLedger
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 85)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(1257, 420)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.Location = New System.Drawing.Point(0, 0)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(1257, 1)
        '
        'StyleCtrl
        '
        Me.StyleCtrl.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StyleCtrl.Appearance.Options.UseFont = True
        Me.StyleCtrl.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDisabled.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDown.Options.UseFont = True
        Me.StyleCtrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.StyleCtrl.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceFocused.Options.UseFont = True
        Me.StyleCtrl.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.StyleCtrl.AppearanceReadOnly.Options.UseFont = True
        '
        'XtraTabPreview
        '
        Me.XtraTabPreview.Name = "XtraTabPreview"
        Me.XtraTabPreview.Size = New System.Drawing.Size(1265, 592)
        Me.XtraTabPreview.Text = "Preview"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.TabCtrl)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1279, 629)
        Me.LayoutControl1.StyleController = Me.StyleCtrl
        Me.LayoutControl1.TabIndex = 1
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.Size = New System.Drawing.Size(1279, 629)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.TabCtrl
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(1271, 621)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'BtnReconciliation
        '
        Me.BtnReconciliation.Location = New System.Drawing.Point(312, 511)
        Me.BtnReconciliation.Name = "BtnReconciliation"
        Me.BtnReconciliation.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnReconciliation.Size = New System.Drawing.Size(151, 22)
        Me.BtnReconciliation.StyleController = Me.LayoutControl2
        Me.BtnReconciliation.TabIndex = 13
        Me.BtnReconciliation.Text = "Reconciliation [Ctrl+R]"
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.BtnReconciliation
        Me.LayoutControlItem15.Location = New System.Drawing.Point(306, 505)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(155, 26)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(155, 26)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(155, 26)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'BtnLoad
        '
        Me.BtnLoad.Location = New System.Drawing.Point(467, 511)
        Me.BtnLoad.Name = "BtnLoad"
        Me.BtnLoad.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnLoad.Size = New System.Drawing.Size(155, 22)
        Me.BtnLoad.StyleController = Me.LayoutControl2
        Me.BtnLoad.TabIndex = 14
        Me.BtnLoad.Text = "Load Ledger [F5]"
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.BtnLoad
        Me.LayoutControlItem16.Location = New System.Drawing.Point(461, 505)
        Me.LayoutControlItem16.MaxSize = New System.Drawing.Size(159, 26)
        Me.LayoutControlItem16.MinSize = New System.Drawing.Size(159, 26)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(159, 26)
        Me.LayoutControlItem16.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(626, 511)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.SimpleButton1.Size = New System.Drawing.Size(156, 22)
        Me.SimpleButton1.StyleController = Me.LayoutControl2
        Me.SimpleButton1.TabIndex = 15
        Me.SimpleButton1.Text = "Fix Data [F7]"
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.SimpleButton1
        Me.LayoutControlItem17.Location = New System.Drawing.Point(620, 505)
        Me.LayoutControlItem17.MaxSize = New System.Drawing.Size(160, 26)
        Me.LayoutControlItem17.MinSize = New System.Drawing.Size(160, 26)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(160, 26)
        Me.LayoutControlItem17.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'BtnAccountCheck
        '
        Me.BtnAccountCheck.Location = New System.Drawing.Point(786, 511)
        Me.BtnAccountCheck.Name = "BtnAccountCheck"
        Me.BtnAccountCheck.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnAccountCheck.Size = New System.Drawing.Size(157, 22)
        Me.BtnAccountCheck.StyleController = Me.LayoutControl2
        Me.BtnAccountCheck.TabIndex = 16
        Me.BtnAccountCheck.Text = "A/C Check [F6]"
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.Control = Me.BtnAccountCheck
        Me.LayoutControlItem18.Location = New System.Drawing.Point(780, 505)
        Me.LayoutControlItem18.MaxSize = New System.Drawing.Size(161, 26)
        Me.LayoutControlItem18.MinSize = New System.Drawing.Size(161, 26)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(161, 26)
        Me.LayoutControlItem18.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem18.TextVisible = False
        '
        'BtnPreview
        '
        Me.BtnPreview.Location = New System.Drawing.Point(947, 511)
        Me.BtnPreview.Name = "BtnPreview"
        Me.BtnPreview.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnPreview.Size = New System.Drawing.Size(155, 22)
        Me.BtnPreview.StyleController = Me.LayoutControl2
        Me.BtnPreview.TabIndex = 17
        Me.BtnPreview.Text = "Preview [Ctrl+P]"
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.BtnPreview
        Me.LayoutControlItem19.Location = New System.Drawing.Point(941, 505)
        Me.LayoutControlItem19.MaxSize = New System.Drawing.Size(159, 26)
        Me.LayoutControlItem19.MinSize = New System.Drawing.Size(159, 26)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(159, 26)
        Me.LayoutControlItem19.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(1106, 511)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnClose.Size = New System.Drawing.Size(153, 22)
        Me.BtnClose.StyleController = Me.LayoutControl2
        Me.BtnClose.TabIndex = 18
        Me.BtnClose.Text = "Close [F9]"
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.BtnClose
        Me.LayoutControlItem20.Location = New System.Drawing.Point(1100, 505)
        Me.LayoutControlItem20.MaxSize = New System.Drawing.Size(157, 26)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(157, 26)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(157, 26)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 505)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(306, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'XtraLedger
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1279, 629)
        Me.Controls.Add(Me.LayoutControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("XtraLedger.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraLedger"
        Me.ShowInTaskbar = False
        Me.Text = "XtraLedger"
        CType(Me.TabCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCtrl.ResumeLayout(False)
        Me.XtraTabHome.ResumeLayout(False)
        Me.XtraTabHome.PerformLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.FlxLedger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManagr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbLedgerType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbLedgerColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedCmbGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpReference.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedCmbYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedCmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabCtrl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabHome As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPreview As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents StyleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LookUpAccount As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SRCH_PARTYView As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents tvcol_party_acname As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_address As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_city As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_phone As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_balance As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckedCmbCompany As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckedCmbYear As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LookUpReference As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents TileView1 As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents tvcol_party_acname1 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_address1 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_city1 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_phone1 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_balance1 As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarManagr As DevExpress.XtraBars.BarManager
    Friend WithEvents BarMain As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButonInfographic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButonDelLedger As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButonDelVoucher As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButonChangeRefAc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButonSetting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SimpleSeparator1 As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents CmbFilter As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarButonInvoice As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CheckedCmbGroup As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckSummary As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CmbLedgerColumn As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CmbLedgerType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CmbLayout As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FlxLedger As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnReconciliation As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnLoad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnAccountCheck As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
End Class
