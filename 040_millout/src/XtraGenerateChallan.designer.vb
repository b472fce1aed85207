Partial Class XtraGenerateChallan
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TableColumnDefinition1 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition3 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition4 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition5 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement3 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement4 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement5 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraGenerateChallan))
        Me.tvcol_party_acname = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_address = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_city = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_phone = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_balance = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LookupSendTo = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SRCH_PARTYView = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtBookAccount = New DevExpress.XtraEditors.TextEdit()
        Me.TxtDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.FlxVouchers = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.FlxTakas = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FlxTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtPurchMts = New DevExpress.XtraEditors.TextEdit()
        Me.BtnLoadTaka = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtWeaver = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtPurchInvoice = New DevExpress.XtraEditors.TextEdit()
        Me.PanelCtrl = New DevExpress.XtraEditors.PanelControl()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.CmbSortOrder = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.ImgColection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.CmbOutwardMenu = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtPurchPcs = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.CmbLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SpinNoTakasPerChalan = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.CmbNoOfChallans = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.SpinCopies = New DevExpress.XtraEditors.SpinEdit()
        Me.TxtItemName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.CheckPrint = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtRemark = New DevExpress.XtraEditors.TextEdit()
        CType(Me.LookupSendTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtBookAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlxVouchers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlxTakas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlxTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPurchMts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtWeaver.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPurchInvoice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCtrl.SuspendLayout()
        CType(Me.CmbSortOrder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgColection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbOutwardMenu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPurchPcs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinNoTakasPerChalan.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbNoOfChallans.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinCopies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtItemName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtRemark.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(13, 42)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(50, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Send to:"
        '
        'LookupSendTo
        '
        Me.LookupSendTo.EnterMoveNextControl = True
        Me.LookupSendTo.Location = New System.Drawing.Point(114, 39)
        Me.LookupSendTo.Name = "LookupSendTo"
        Me.LookupSendTo.Properties.AllowMouseWheel = False
        Me.LookupSendTo.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LookupSendTo.Properties.Appearance.Options.UseFont = True
        Me.LookupSendTo.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookupSendTo.Properties.AppearanceDisabled.Options.UseFont = True
        Me.LookupSendTo.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookupSendTo.Properties.AppearanceDropDown.Options.UseFont = True
        Me.LookupSendTo.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookupSendTo.Properties.AppearanceFocused.Options.UseFont = True
        Me.LookupSendTo.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LookupSendTo.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.LookupSendTo.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.LookupSendTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LookupSendTo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LookupSendTo.Properties.NullText = ""
        Me.LookupSendTo.Properties.PopupView = Me.SRCH_PARTYView
        Me.LookupSendTo.Properties.ShowFooter = False
        Me.LookupSendTo.Properties.UseCtrlScroll = True
        Me.LookupSendTo.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.TileView
        Me.LookupSendTo.Size = New System.Drawing.Size(330, 24)
        Me.LookupSendTo.TabIndex = 3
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
        Me.SRCH_PARTYView.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.Kanban
        Me.SRCH_PARTYView.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.SRCH_PARTYView.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.SRCH_PARTYView.OptionsTiles.RowCount = 0
        Me.SRCH_PARTYView.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 19.0R
        TableRowDefinition2.Length.Value = 17.0R
        TableRowDefinition3.Length.Value = 19.0R
        TableRowDefinition4.Length.Value = 19.0R
        TableRowDefinition5.Length.Value = 19.0R
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition1)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition2)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition3)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition4)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition5)
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement1.Appearance.Normal.ForeColor = System.Drawing.Color.DodgerBlue
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement1.Column = Me.tvcol_party_acname
        TileViewItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement1.Text = "tvcol_party_acname"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement2.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Column = Me.tvcol_party_address
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement2.RowIndex = 1
        TileViewItemElement2.Text = "tvcol_party_address"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement3.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement3.Appearance.Normal.Options.UseFont = True
        TileViewItemElement3.Column = Me.tvcol_party_city
        TileViewItemElement3.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement3.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement3.RowIndex = 2
        TileViewItemElement3.Text = "tvcol_party_city"
        TileViewItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement4.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement4.Appearance.Normal.Options.UseFont = True
        TileViewItemElement4.Column = Me.tvcol_party_phone
        TileViewItemElement4.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement4.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement4.RowIndex = 3
        TileViewItemElement4.Text = "tvcol_party_phone"
        TileViewItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement5.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement5.Appearance.Normal.ForeColor = System.Drawing.Color.Red
        TileViewItemElement5.Appearance.Normal.Options.UseFont = True
        TileViewItemElement5.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement5.Column = Me.tvcol_party_balance
        TileViewItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement5.RowIndex = 4
        TileViewItemElement5.Text = "tvcol_party_balance"
        TileViewItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement1)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement2)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement3)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement4)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement5)
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(450, 42)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(78, 17)
        Me.LabelControl2.TabIndex = 10
        Me.LabelControl2.Text = "Challan date:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(13, 15)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(95, 17)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Outward menu:"
        '
        'TxtBookAccount
        '
        Me.TxtBookAccount.EnterMoveNextControl = True
        Me.TxtBookAccount.Location = New System.Drawing.Point(450, 12)
        Me.TxtBookAccount.Name = "TxtBookAccount"
        Me.TxtBookAccount.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBookAccount.Properties.Appearance.Options.UseFont = True
        Me.TxtBookAccount.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtBookAccount.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtBookAccount.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtBookAccount.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtBookAccount.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtBookAccount.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtBookAccount.Properties.ReadOnly = True
        Me.TxtBookAccount.Size = New System.Drawing.Size(273, 24)
        Me.TxtBookAccount.TabIndex = 2
        Me.TxtBookAccount.TabStop = False
        Me.TxtBookAccount.Tag = "0"
        '
        'TxtDate
        '
        Me.TxtDate.EditValue = New Date(2023, 3, 23, 13, 20, 20, 890)
        Me.TxtDate.EnterMoveNextControl = True
        Me.TxtDate.Location = New System.Drawing.Point(557, 39)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDate.Properties.Appearance.Options.UseFont = True
        Me.TxtDate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtDate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtDate.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtDate.Properties.AppearanceDropDown.Options.UseFont = True
        Me.TxtDate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtDate.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtDate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtDate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TxtDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TxtDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtDate.Size = New System.Drawing.Size(166, 24)
        Me.TxtDate.TabIndex = 4
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(450, 70)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(101, 17)
        Me.LabelControl4.TabIndex = 14
        Me.LabelControl4.Text = "Taka per challan:"
        '
        'FlxVouchers
        '
        Me.FlxVouchers.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.FlxVouchers.ColumnInfo = "1,1,0,0,0,95,Columns:"
        Me.FlxVouchers.Location = New System.Drawing.Point(5, 5)
        Me.FlxVouchers.Name = "FlxVouchers"
        Me.FlxVouchers.Rows.Count = 1
        Me.FlxVouchers.Rows.DefaultSize = 19
        Me.FlxVouchers.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FlxVouchers.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FlxVouchers.ShowCellLabels = True
        Me.FlxVouchers.Size = New System.Drawing.Size(700, 25)
        Me.FlxVouchers.TabIndex = 1
        Me.FlxVouchers.TabStop = False
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(450, 126)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(96, 17)
        Me.LabelControl5.TabIndex = 17
        Me.LabelControl5.Text = "Taka sort order:"
        '
        'FlxTakas
        '
        Me.FlxTakas.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.FlxTakas.ColumnInfo = "1,1,0,0,0,95,Columns:"
        Me.FlxTakas.Location = New System.Drawing.Point(5, 32)
        Me.FlxTakas.Name = "FlxTakas"
        Me.FlxTakas.Rows.DefaultSize = 19
        Me.FlxTakas.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FlxTakas.ShowCellLabels = True
        Me.FlxTakas.Size = New System.Drawing.Size(700, 190)
        Me.FlxTakas.TabIndex = 2
        Me.FlxTakas.TabStop = False
        '
        'FlxTotal
        '
        Me.FlxTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.FlxTotal.ColumnInfo = "1,1,0,0,0,95,Columns:"
        Me.FlxTotal.Location = New System.Drawing.Point(5, 224)
        Me.FlxTotal.Name = "FlxTotal"
        Me.FlxTotal.Rows.Count = 1
        Me.FlxTotal.Rows.DefaultSize = 19
        Me.FlxTotal.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FlxTotal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FlxTotal.ShowCellLabels = True
        Me.FlxTotal.Size = New System.Drawing.Size(700, 25)
        Me.FlxTotal.TabIndex = 3
        Me.FlxTotal.TabStop = False
        '
        'BtnSave
        '
        Me.BtnSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSave.Appearance.Options.UseFont = True
        Me.BtnSave.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.AppearanceDisabled.Options.UseFont = True
        Me.BtnSave.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.AppearanceHovered.Options.UseFont = True
        Me.BtnSave.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnSave.AppearancePressed.Options.UseFont = True
        Me.BtnSave.Location = New System.Drawing.Point(519, 469)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnSave.Size = New System.Drawing.Size(99, 25)
        Me.BtnSave.TabIndex = 19
        Me.BtnSave.Text = "Save [Ctrl+S]"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(317, 126)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(39, 17)
        Me.LabelControl6.TabIndex = 18
        Me.LabelControl6.Text = "Meter:"
        '
        'TxtPurchMts
        '
        Me.TxtPurchMts.EditValue = "0"
        Me.TxtPurchMts.EnterMoveNextControl = True
        Me.TxtPurchMts.Location = New System.Drawing.Point(362, 123)
        Me.TxtPurchMts.Name = "TxtPurchMts"
        Me.TxtPurchMts.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurchMts.Properties.Appearance.Options.UseFont = True
        Me.TxtPurchMts.Properties.Appearance.Options.UseTextOptions = True
        Me.TxtPurchMts.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtPurchMts.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchMts.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtPurchMts.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchMts.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtPurchMts.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchMts.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtPurchMts.Properties.Mask.EditMask = "f2"
        Me.TxtPurchMts.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TxtPurchMts.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtPurchMts.Properties.ReadOnly = True
        Me.TxtPurchMts.Size = New System.Drawing.Size(82, 24)
        Me.TxtPurchMts.TabIndex = 11
        Me.TxtPurchMts.TabStop = False
        '
        'BtnLoadTaka
        '
        Me.BtnLoadTaka.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLoadTaka.Appearance.Options.UseFont = True
        Me.BtnLoadTaka.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnLoadTaka.AppearanceDisabled.Options.UseFont = True
        Me.BtnLoadTaka.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnLoadTaka.AppearanceHovered.Options.UseFont = True
        Me.BtnLoadTaka.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnLoadTaka.AppearancePressed.Options.UseFont = True
        Me.BtnLoadTaka.Location = New System.Drawing.Point(414, 469)
        Me.BtnLoadTaka.Name = "BtnLoadTaka"
        Me.BtnLoadTaka.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnLoadTaka.Size = New System.Drawing.Size(99, 25)
        Me.BtnLoadTaka.TabIndex = 18
        Me.BtnLoadTaka.Text = "Load Taka [F5]"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(13, 70)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(49, 17)
        Me.LabelControl7.TabIndex = 21
        Me.LabelControl7.Text = "Weaver:"
        '
        'TxtWeaver
        '
        Me.TxtWeaver.EnterMoveNextControl = True
        Me.TxtWeaver.Location = New System.Drawing.Point(114, 67)
        Me.TxtWeaver.Name = "TxtWeaver"
        Me.TxtWeaver.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWeaver.Properties.Appearance.Options.UseFont = True
        Me.TxtWeaver.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtWeaver.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtWeaver.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtWeaver.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtWeaver.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtWeaver.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtWeaver.Properties.ReadOnly = True
        Me.TxtWeaver.Size = New System.Drawing.Size(330, 24)
        Me.TxtWeaver.TabIndex = 5
        Me.TxtWeaver.TabStop = False
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(13, 126)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(66, 17)
        Me.LabelControl8.TabIndex = 23
        Me.LabelControl8.Text = "Invoice no:"
        '
        'TxtPurchInvoice
        '
        Me.TxtPurchInvoice.EnterMoveNextControl = True
        Me.TxtPurchInvoice.Location = New System.Drawing.Point(114, 123)
        Me.TxtPurchInvoice.Name = "TxtPurchInvoice"
        Me.TxtPurchInvoice.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurchInvoice.Properties.Appearance.Options.UseFont = True
        Me.TxtPurchInvoice.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchInvoice.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtPurchInvoice.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchInvoice.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtPurchInvoice.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchInvoice.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtPurchInvoice.Properties.ReadOnly = True
        Me.TxtPurchInvoice.Size = New System.Drawing.Size(98, 24)
        Me.TxtPurchInvoice.TabIndex = 9
        Me.TxtPurchInvoice.TabStop = False
        '
        'PanelCtrl
        '
        Me.PanelCtrl.Controls.Add(Me.FlxVouchers)
        Me.PanelCtrl.Controls.Add(Me.FlxTakas)
        Me.PanelCtrl.Controls.Add(Me.FlxTotal)
        Me.PanelCtrl.Location = New System.Drawing.Point(13, 209)
        Me.PanelCtrl.Name = "PanelCtrl"
        Me.PanelCtrl.Size = New System.Drawing.Size(710, 254)
        Me.PanelCtrl.TabIndex = 17
        Me.PanelCtrl.TabStop = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.Appearance.Options.UseFont = True
        Me.BtnCancel.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.AppearanceDisabled.Options.UseFont = True
        Me.BtnCancel.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.AppearanceHovered.Options.UseFont = True
        Me.BtnCancel.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.AppearancePressed.Options.UseFont = True
        Me.BtnCancel.Location = New System.Drawing.Point(624, 469)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtnCancel.Size = New System.Drawing.Size(99, 25)
        Me.BtnCancel.TabIndex = 20
        Me.BtnCancel.Text = "Cancel [F9]"
        '
        'CmbSortOrder
        '
        Me.CmbSortOrder.EnterMoveNextControl = True
        Me.CmbSortOrder.Location = New System.Drawing.Point(557, 123)
        Me.CmbSortOrder.Name = "CmbSortOrder"
        Me.CmbSortOrder.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.Appearance.Options.UseFont = True
        Me.CmbSortOrder.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbSortOrder.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbSortOrder.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbSortOrder.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbSortOrder.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbSortOrder.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbSortOrder.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbSortOrder.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbSortOrder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbSortOrder.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Default", CType(0S, Short), 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Ascending", CType(1S, Short), 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Descending", CType(2S, Short), 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Approximate total", CType(3S, Short), 3)})
        Me.CmbSortOrder.Properties.SmallImages = Me.ImgColection
        Me.CmbSortOrder.Size = New System.Drawing.Size(166, 24)
        Me.CmbSortOrder.TabIndex = 12
        '
        'ImgColection
        '
        Me.ImgColection.ImageStream = CType(resources.GetObject("ImgColection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImgColection.InsertImage(My.Resources.Resources.sortasc_16x161, "sortasc_16x161", GetType(My.Resources.Resources), 0)
        Me.ImgColection.Images.SetKeyName(0, "sortasc_16x161")
        Me.ImgColection.InsertImage(My.Resources.Resources.sortdesc_16x162, "sortdesc_16x162", GetType(My.Resources.Resources), 1)
        Me.ImgColection.Images.SetKeyName(1, "sortdesc_16x162")
        Me.ImgColection.InsertImage(My.Resources.Resources.horizontalgridlinesmajorminor_16x16, "horizontalgridlinesmajorminor_16x16", GetType(My.Resources.Resources), 2)
        Me.ImgColection.Images.SetKeyName(2, "horizontalgridlinesmajorminor_16x16")
        Me.ImgColection.InsertImage(My.Resources.Resources.bar2_16x16, "bar2_16x16", GetType(My.Resources.Resources), 3)
        Me.ImgColection.Images.SetKeyName(3, "bar2_16x16")
        Me.ImgColection.Images.SetKeyName(4, "new_16x16.png")
        Me.ImgColection.Images.SetKeyName(5, "multiplepages_16x16.png")
        '
        'CmbOutwardMenu
        '
        Me.CmbOutwardMenu.EnterMoveNextControl = True
        Me.CmbOutwardMenu.Location = New System.Drawing.Point(114, 12)
        Me.CmbOutwardMenu.Name = "CmbOutwardMenu"
        Me.CmbOutwardMenu.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.Appearance.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbOutwardMenu.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbOutwardMenu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbOutwardMenu.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CmbOutwardMenu.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CmbOutwardMenu.Size = New System.Drawing.Size(330, 24)
        Me.CmbOutwardMenu.TabIndex = 1
        Me.CmbOutwardMenu.Tag = ""
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(218, 126)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(34, 17)
        Me.LabelControl9.TabIndex = 24
        Me.LabelControl9.Text = "Piece:"
        '
        'TxtPurchPcs
        '
        Me.TxtPurchPcs.EditValue = "0"
        Me.TxtPurchPcs.EnterMoveNextControl = True
        Me.TxtPurchPcs.Location = New System.Drawing.Point(258, 123)
        Me.TxtPurchPcs.Name = "TxtPurchPcs"
        Me.TxtPurchPcs.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurchPcs.Properties.Appearance.Options.UseFont = True
        Me.TxtPurchPcs.Properties.Appearance.Options.UseTextOptions = True
        Me.TxtPurchPcs.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TxtPurchPcs.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchPcs.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtPurchPcs.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchPcs.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtPurchPcs.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurchPcs.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtPurchPcs.Properties.Mask.EditMask = "f0"
        Me.TxtPurchPcs.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TxtPurchPcs.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TxtPurchPcs.Properties.ReadOnly = True
        Me.TxtPurchPcs.Size = New System.Drawing.Size(53, 24)
        Me.TxtPurchPcs.TabIndex = 10
        Me.TxtPurchPcs.TabStop = False
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(13, 182)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(74, 17)
        Me.LabelControl10.TabIndex = 27
        Me.LabelControl10.Text = "Print layout:"
        '
        'CmbLayout
        '
        Me.CmbLayout.EnterMoveNextControl = True
        Me.CmbLayout.Location = New System.Drawing.Point(114, 179)
        Me.CmbLayout.Name = "CmbLayout"
        Me.CmbLayout.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.Appearance.Options.UseFont = True
        Me.CmbLayout.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbLayout.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbLayout.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbLayout.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbLayout.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbLayout.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbLayout.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbLayout.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbLayout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbLayout.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CmbLayout.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CmbLayout.Size = New System.Drawing.Size(330, 24)
        Me.CmbLayout.TabIndex = 14
        '
        'SpinNoTakasPerChalan
        '
        Me.SpinNoTakasPerChalan.EditValue = New Decimal(New Integer() {4, 0, 0, 0})
        Me.SpinNoTakasPerChalan.EnterMoveNextControl = True
        Me.SpinNoTakasPerChalan.Location = New System.Drawing.Point(557, 67)
        Me.SpinNoTakasPerChalan.Name = "SpinNoTakasPerChalan"
        Me.SpinNoTakasPerChalan.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinNoTakasPerChalan.Properties.Appearance.Options.UseFont = True
        Me.SpinNoTakasPerChalan.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinNoTakasPerChalan.Properties.AppearanceDisabled.Options.UseFont = True
        Me.SpinNoTakasPerChalan.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinNoTakasPerChalan.Properties.AppearanceFocused.Options.UseFont = True
        Me.SpinNoTakasPerChalan.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinNoTakasPerChalan.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.SpinNoTakasPerChalan.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SpinNoTakasPerChalan.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.SpinNoTakasPerChalan.Properties.IsFloatValue = False
        Me.SpinNoTakasPerChalan.Properties.Mask.EditMask = "f0"
        Me.SpinNoTakasPerChalan.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.SpinNoTakasPerChalan.Properties.MaxValue = New Decimal(New Integer() {60, 0, 0, 0})
        Me.SpinNoTakasPerChalan.Properties.MinValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.SpinNoTakasPerChalan.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.SpinNoTakasPerChalan.Size = New System.Drawing.Size(166, 24)
        Me.SpinNoTakasPerChalan.TabIndex = 6
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(450, 98)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(92, 17)
        Me.LabelControl11.TabIndex = 30
        Me.LabelControl11.Text = "No. of challans:"
        '
        'CmbNoOfChallans
        '
        Me.CmbNoOfChallans.EnterMoveNextControl = True
        Me.CmbNoOfChallans.Location = New System.Drawing.Point(557, 95)
        Me.CmbNoOfChallans.Name = "CmbNoOfChallans"
        Me.CmbNoOfChallans.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.Appearance.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbNoOfChallans.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbNoOfChallans.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbNoOfChallans.Properties.SmallImages = Me.ImgColection
        Me.CmbNoOfChallans.Size = New System.Drawing.Size(166, 24)
        Me.CmbNoOfChallans.TabIndex = 8
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(450, 182)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(74, 17)
        Me.LabelControl12.TabIndex = 31
        Me.LabelControl12.Text = "Print copies:"
        '
        'SpinCopies
        '
        Me.SpinCopies.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinCopies.EnterMoveNextControl = True
        Me.SpinCopies.Location = New System.Drawing.Point(557, 179)
        Me.SpinCopies.Name = "SpinCopies"
        Me.SpinCopies.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinCopies.Properties.Appearance.Options.UseFont = True
        Me.SpinCopies.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinCopies.Properties.AppearanceDisabled.Options.UseFont = True
        Me.SpinCopies.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinCopies.Properties.AppearanceFocused.Options.UseFont = True
        Me.SpinCopies.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SpinCopies.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.SpinCopies.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SpinCopies.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.SpinCopies.Properties.IsFloatValue = False
        Me.SpinCopies.Properties.Mask.EditMask = "f0"
        Me.SpinCopies.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.SpinCopies.Properties.MaxValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinCopies.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinCopies.Properties.SpinStyle = DevExpress.XtraEditors.Controls.SpinStyles.Vertical
        Me.SpinCopies.Size = New System.Drawing.Size(67, 24)
        Me.SpinCopies.TabIndex = 15
        '
        'TxtItemName
        '
        Me.TxtItemName.EnterMoveNextControl = True
        Me.TxtItemName.Location = New System.Drawing.Point(114, 95)
        Me.TxtItemName.Name = "TxtItemName"
        Me.TxtItemName.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtItemName.Properties.Appearance.Options.UseFont = True
        Me.TxtItemName.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtItemName.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtItemName.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtItemName.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtItemName.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtItemName.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtItemName.Properties.ReadOnly = True
        Me.TxtItemName.Size = New System.Drawing.Size(330, 24)
        Me.TxtItemName.TabIndex = 7
        Me.TxtItemName.TabStop = False
        Me.TxtItemName.Tag = "0"
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Location = New System.Drawing.Point(13, 98)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(69, 17)
        Me.LabelControl13.TabIndex = 33
        Me.LabelControl13.Text = "Item name:"
        '
        'CheckPrint
        '
        Me.CheckPrint.EnterMoveNextControl = True
        Me.CheckPrint.Location = New System.Drawing.Point(635, 180)
        Me.CheckPrint.Name = "CheckPrint"
        Me.CheckPrint.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPrint.Properties.Appearance.Options.UseFont = True
        Me.CheckPrint.Properties.Caption = "Print"
        Me.CheckPrint.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgLock
        Me.CheckPrint.Size = New System.Drawing.Size(88, 22)
        Me.CheckPrint.TabIndex = 16
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Location = New System.Drawing.Point(12, 154)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(49, 17)
        Me.LabelControl14.TabIndex = 34
        Me.LabelControl14.Text = "Remark:"
        '
        'TxtRemark
        '
        Me.TxtRemark.EnterMoveNextControl = True
        Me.TxtRemark.Location = New System.Drawing.Point(114, 151)
        Me.TxtRemark.Name = "TxtRemark"
        Me.TxtRemark.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemark.Properties.Appearance.Options.UseFont = True
        Me.TxtRemark.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtRemark.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TxtRemark.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtRemark.Properties.AppearanceFocused.Options.UseFont = True
        Me.TxtRemark.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TxtRemark.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TxtRemark.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtRemark.Properties.MaxLength = 400
        Me.TxtRemark.Size = New System.Drawing.Size(609, 24)
        Me.TxtRemark.TabIndex = 13
        Me.TxtRemark.Tag = "0"
        '
        'XtraGenerateChallan
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(735, 502)
        Me.Controls.Add(Me.TxtRemark)
        Me.Controls.Add(Me.LabelControl14)
        Me.Controls.Add(Me.CheckPrint)
        Me.Controls.Add(Me.TxtItemName)
        Me.Controls.Add(Me.LabelControl13)
        Me.Controls.Add(Me.SpinCopies)
        Me.Controls.Add(Me.LabelControl12)
        Me.Controls.Add(Me.LabelControl11)
        Me.Controls.Add(Me.CmbNoOfChallans)
        Me.Controls.Add(Me.CmbLayout)
        Me.Controls.Add(Me.LabelControl10)
        Me.Controls.Add(Me.TxtPurchPcs)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.CmbOutwardMenu)
        Me.Controls.Add(Me.PanelCtrl)
        Me.Controls.Add(Me.TxtPurchInvoice)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.TxtWeaver)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.BtnLoadTaka)
        Me.Controls.Add(Me.TxtPurchMts)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.TxtDate)
        Me.Controls.Add(Me.TxtBookAccount)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LookupSendTo)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.CmbSortOrder)
        Me.Controls.Add(Me.SpinNoTakasPerChalan)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraGenerateChallan.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraGenerateChallan"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraDirectOutward"
        CType(Me.LookupSendTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtBookAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlxVouchers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlxTakas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlxTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPurchMts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtWeaver.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPurchInvoice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCtrl.ResumeLayout(False)
        CType(Me.CmbSortOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgColection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbOutwardMenu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPurchPcs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinNoTakasPerChalan.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbNoOfChallans.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinCopies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtItemName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtRemark.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
