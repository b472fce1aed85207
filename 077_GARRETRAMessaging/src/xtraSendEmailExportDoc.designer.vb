Partial Class xtraSendEmailExportDoc
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraSendEmailExportDoc))
        Me.tvcol_party_acname = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_address = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_city = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_phone = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_balance = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PNL_MAIN = New DevExpress.XtraEditors.PanelControl()
        Me.CmbMenu = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.SLOOKUP_PARTY = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SRCH_PARTYView = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_EXP_TO = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_FORMAT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.FLXGRD = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.RBGRP_MAILTO = New DevExpress.XtraEditors.RadioGroup()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SEND = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.HLNK_SETTING = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.PNL_SETTING = New DevExpress.XtraEditors.PanelControl()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_SSL_REQ = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_SMTP_PROT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_REQAUTH = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_PASSW = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SMTP_SRVR = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_EMAIL = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.PBAR_CTRL = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_EXPORT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_WAPP = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCleanWappFolder = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PNL_MAIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_MAIN.SuspendLayout()
        CType(Me.CmbMenu.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SLOOKUP_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_EXP_TO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FORMAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLXGRD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RBGRP_MAILTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HLNK_SETTING.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PNL_SETTING, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_SETTING.SuspendLayout()
        CType(Me.CHK_SSL_REQ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SMTP_PROT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_REQAUTH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PASSW.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SMTP_SRVR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.LabelControl1.Location = New System.Drawing.Point(227, 39)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(50, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Send to:"
        '
        'PNL_MAIN
        '
        Me.PNL_MAIN.Controls.Add(Me.CmbMenu)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl13)
        Me.PNL_MAIN.Controls.Add(Me.SLOOKUP_PARTY)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl12)
        Me.PNL_MAIN.Controls.Add(Me.CMB_EXP_TO)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl11)
        Me.PNL_MAIN.Controls.Add(Me.CMB_FORMAT)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl10)
        Me.PNL_MAIN.Controls.Add(Me.CMB_FILTER)
        Me.PNL_MAIN.Controls.Add(Me.TXT_DT_TO)
        Me.PNL_MAIN.Controls.Add(Me.FLXGRD)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl3)
        Me.PNL_MAIN.Controls.Add(Me.TXT_DT_FROM)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl4)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl2)
        Me.PNL_MAIN.Controls.Add(Me.RBGRP_MAILTO)
        Me.PNL_MAIN.Controls.Add(Me.LabelControl1)
        Me.PNL_MAIN.Location = New System.Drawing.Point(6, 10)
        Me.PNL_MAIN.Name = "PNL_MAIN"
        Me.PNL_MAIN.Size = New System.Drawing.Size(1188, 507)
        Me.PNL_MAIN.TabIndex = 1
        '
        'CmbMenu
        '
        Me.CmbMenu.EnterMoveNextControl = True
        Me.CmbMenu.Location = New System.Drawing.Point(443, 5)
        Me.CmbMenu.Name = "CmbMenu"
        Me.CmbMenu.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMenu.Properties.Appearance.Options.UseFont = True
        Me.CmbMenu.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbMenu.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbMenu.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbMenu.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbMenu.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbMenu.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbMenu.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbMenu.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CmbMenu.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbMenu.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CmbMenu.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbMenu.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CmbMenu.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbMenu.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbMenu.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbMenu.Properties.Items.AddRange(New Object() {"E-MAIL PENDING", "E-MAILED", "ALL"})
        Me.CmbMenu.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbMenu.Size = New System.Drawing.Size(222, 24)
        Me.CmbMenu.TabIndex = 3
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Location = New System.Drawing.Point(395, 8)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(38, 17)
        Me.LabelControl13.TabIndex = 13
        Me.LabelControl13.Text = "Menu:"
        '
        'SLOOKUP_PARTY
        '
        Me.SLOOKUP_PARTY.EnterMoveNextControl = True
        Me.SLOOKUP_PARTY.Location = New System.Drawing.Point(719, 36)
        Me.SLOOKUP_PARTY.Name = "SLOOKUP_PARTY"
        Me.SLOOKUP_PARTY.Properties.AllowMouseWheel = False
        Me.SLOOKUP_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SLOOKUP_PARTY.Properties.Appearance.Options.UseFont = True
        Me.SLOOKUP_PARTY.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.SLOOKUP_PARTY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SLOOKUP_PARTY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SLOOKUP_PARTY.Properties.NullText = ""
        Me.SLOOKUP_PARTY.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.SLOOKUP_PARTY.Properties.PopupView = Me.SRCH_PARTYView
        Me.SLOOKUP_PARTY.Properties.ShowFooter = False
        Me.SLOOKUP_PARTY.Properties.UseCtrlScroll = True
        Me.SLOOKUP_PARTY.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.TileView
        Me.SLOOKUP_PARTY.Size = New System.Drawing.Size(463, 24)
        Me.SLOOKUP_PARTY.TabIndex = 8
        '
        'SRCH_PARTYView
        '
        Me.SRCH_PARTYView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tvcol_party_acname, Me.tvcol_party_address, Me.tvcol_party_city, Me.tvcol_party_phone, Me.tvcol_party_balance})
        Me.SRCH_PARTYView.DetailHeight = 372
        Me.SRCH_PARTYView.Name = "SRCH_PARTYView"
        Me.SRCH_PARTYView.OptionsBehavior.AllowMousePanning = False
        Me.SRCH_PARTYView.OptionsBehavior.AllowSmoothScrolling = True
        Me.SRCH_PARTYView.OptionsBehavior.AutoPopulateColumns = False
        Me.SRCH_PARTYView.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Filter
        Me.SRCH_PARTYView.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.SRCH_PARTYView.OptionsFind.FindFilterColumns = "acname"
        Me.SRCH_PARTYView.OptionsFind.ShowClearButton = False
        Me.SRCH_PARTYView.OptionsFind.ShowCloseButton = False
        Me.SRCH_PARTYView.OptionsTiles.AllowPressAnimation = False
        Me.SRCH_PARTYView.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.SRCH_PARTYView.OptionsTiles.IndentBetweenGroups = 0
        Me.SRCH_PARTYView.OptionsTiles.IndentBetweenItems = 0
        Me.SRCH_PARTYView.OptionsTiles.ItemSize = New System.Drawing.Size(248, 109)
        Me.SRCH_PARTYView.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.List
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
        TileViewItemElement2.Appearance.Normal.ForeColor = System.Drawing.Color.Red
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement2.Column = Me.tvcol_party_address
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement2.RowIndex = 1
        TileViewItemElement2.Text = "tvcol_party_address"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement3.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement3.Appearance.Normal.ForeColor = System.Drawing.Color.Blue
        TileViewItemElement3.Appearance.Normal.Options.UseFont = True
        TileViewItemElement3.Appearance.Normal.Options.UseForeColor = True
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
        TileViewItemElement5.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement5.Appearance.Normal.ForeColor = System.Drawing.Color.Maroon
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
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(673, 39)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(35, 17)
        Me.LabelControl12.TabIndex = 10
        Me.LabelControl12.Text = "Party:"
        '
        'CMB_EXP_TO
        '
        Me.CMB_EXP_TO.EnterMoveNextControl = True
        Me.CMB_EXP_TO.Location = New System.Drawing.Point(89, 36)
        Me.CMB_EXP_TO.Name = "CMB_EXP_TO"
        Me.CMB_EXP_TO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_EXP_TO.Properties.Appearance.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_EXP_TO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_EXP_TO.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_EXP_TO.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_EXP_TO.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_EXP_TO.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_EXP_TO.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_EXP_TO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_EXP_TO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_EXP_TO.Properties.Items.AddRange(New Object() {"PDF", "PDF MERGE", "IMAGE"})
        Me.CMB_EXP_TO.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_EXP_TO.Size = New System.Drawing.Size(131, 24)
        Me.CMB_EXP_TO.TabIndex = 6
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(6, 39)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(60, 17)
        Me.LabelControl11.TabIndex = 9
        Me.LabelControl11.Text = "Export to:"
        '
        'CMB_FORMAT
        '
        Me.CMB_FORMAT.EnterMoveNextControl = True
        Me.CMB_FORMAT.Location = New System.Drawing.Point(972, 7)
        Me.CMB_FORMAT.Name = "CMB_FORMAT"
        Me.CMB_FORMAT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FORMAT.Properties.Appearance.Options.UseFont = True
        Me.CMB_FORMAT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FORMAT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FORMAT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FORMAT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FORMAT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FORMAT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FORMAT.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FORMAT.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_FORMAT.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FORMAT.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_FORMAT.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FORMAT.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_FORMAT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FORMAT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FORMAT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FORMAT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FORMAT.Size = New System.Drawing.Size(210, 24)
        Me.CMB_FORMAT.TabIndex = 5
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(922, 10)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl10.TabIndex = 7
        Me.LabelControl10.Text = "Layout:"
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.EditValue = ""
        Me.CMB_FILTER.EnterMoveNextControl = True
        Me.CMB_FILTER.Location = New System.Drawing.Point(719, 5)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_FILTER.Properties.Appearance.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_FILTER.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"E-MAIL PENDING", "E-MAILED", "LR ENTERED MSG PENDING", "ALL"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(197, 24)
        Me.CMB_FILTER.TabIndex = 4
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.AllowSpinLoop = False
        Me.TXT_DT_TO.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT_TO.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DT_TO.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DT_TO.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_TO.EditFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT_TO.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(257, 7)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(131, 23)
        Me.TXT_DT_TO.TabIndex = 2
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_DT_TO.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'FLXGRD
        '
        Me.FLXGRD.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLXGRD.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.FLXGRD.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLXGRD.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FLXGRD.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLXGRD.Location = New System.Drawing.Point(6, 66)
        Me.FLXGRD.Name = "FLXGRD"
        Me.FLXGRD.Rows.Count = 1
        Me.FLXGRD.Rows.DefaultSize = 21
        Me.FLXGRD.Rows.Fixed = 0
        Me.FLXGRD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLXGRD.ShowCellLabels = True
        Me.FLXGRD.ShowCursor = True
        Me.FLXGRD.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLXGRD.Size = New System.Drawing.Size(1176, 436)
        Me.FLXGRD.TabIndex = 9
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(227, 8)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(18, 17)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "To:"
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.AllowSpinLoop = False
        Me.TXT_DT_FROM.Calendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT_FROM.DisplayFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DT_FROM.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.CustomFormat = "dd/MM/yyyy"
        Me.TXT_DT_FROM.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_DT_FROM.EditFormat.Inherit = CType((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT_FROM.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(89, 7)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(131, 23)
        Me.TXT_DT_FROM.TabIndex = 1
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        Me.TXT_DT_FROM.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(673, 8)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(33, 17)
        Me.LabelControl4.TabIndex = 3
        Me.LabelControl4.Text = "Filter:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(6, 10)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(64, 17)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Date from:"
        '
        'RBGRP_MAILTO
        '
        Me.RBGRP_MAILTO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RBGRP_MAILTO.EditValue = True
        Me.RBGRP_MAILTO.EnterMoveNextControl = True
        Me.RBGRP_MAILTO.Location = New System.Drawing.Point(285, 37)
        Me.RBGRP_MAILTO.Name = "RBGRP_MAILTO"
        Me.RBGRP_MAILTO.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RBGRP_MAILTO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBGRP_MAILTO.Properties.Appearance.Options.UseBackColor = True
        Me.RBGRP_MAILTO.Properties.Appearance.Options.UseFont = True
        Me.RBGRP_MAILTO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RBGRP_MAILTO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.RBGRP_MAILTO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RBGRP_MAILTO.Properties.AppearanceFocused.Options.UseFont = True
        Me.RBGRP_MAILTO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.RBGRP_MAILTO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.RBGRP_MAILTO.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RBGRP_MAILTO.Properties.Columns = 3
        Me.RBGRP_MAILTO.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Customer"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Supplier"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Agent")})
        Me.RBGRP_MAILTO.Size = New System.Drawing.Size(320, 24)
        Me.RBGRP_MAILTO.TabIndex = 7
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceDisabled.Options.UseFont = True
        Me.BTN_LOAD.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceHovered.Options.UseFont = True
        Me.BTN_LOAD.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearancePressed.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(440, 520)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOAD.Size = New System.Drawing.Size(146, 24)
        Me.BTN_LOAD.TabIndex = 10
        Me.BTN_LOAD.Text = "Load Documents [F5]"
        '
        'BTN_SEND
        '
        Me.BTN_SEND.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SEND.Appearance.Options.UseFont = True
        Me.BTN_SEND.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SEND.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SEND.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SEND.AppearanceHovered.Options.UseFont = True
        Me.BTN_SEND.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SEND.AppearancePressed.Options.UseFont = True
        Me.BTN_SEND.Location = New System.Drawing.Point(744, 520)
        Me.BTN_SEND.Name = "BTN_SEND"
        Me.BTN_SEND.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SEND.Size = New System.Drawing.Size(146, 24)
        Me.BTN_SEND.TabIndex = 12
        Me.BTN_SEND.Text = "Send Mail [Ctrl+M]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(1048, 520)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(146, 24)
        Me.BTN_CLOSE.TabIndex = 14
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'HLNK_SETTING
        '
        Me.HLNK_SETTING.EditValue = "Show e-mail settings"
        Me.HLNK_SETTING.EnterMoveNextControl = True
        Me.HLNK_SETTING.Location = New System.Drawing.Point(8, 522)
        Me.HLNK_SETTING.Name = "HLNK_SETTING"
        Me.HLNK_SETTING.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HLNK_SETTING.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLNK_SETTING.Properties.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.HLNK_SETTING.Properties.Appearance.Options.UseBackColor = True
        Me.HLNK_SETTING.Properties.Appearance.Options.UseFont = True
        Me.HLNK_SETTING.Properties.Appearance.Options.UseForeColor = True
        Me.HLNK_SETTING.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLNK_SETTING.Properties.AppearanceDisabled.Options.UseFont = True
        Me.HLNK_SETTING.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLNK_SETTING.Properties.AppearanceFocused.Options.UseFont = True
        Me.HLNK_SETTING.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLNK_SETTING.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.HLNK_SETTING.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HLNK_SETTING.Size = New System.Drawing.Size(145, 22)
        Me.HLNK_SETTING.TabIndex = 14
        Me.HLNK_SETTING.TabStop = False
        '
        'PNL_SETTING
        '
        Me.PNL_SETTING.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PNL_SETTING.Controls.Add(Me.BTN_OK)
        Me.PNL_SETTING.Controls.Add(Me.CHK_SSL_REQ)
        Me.PNL_SETTING.Controls.Add(Me.TXT_SMTP_PROT)
        Me.PNL_SETTING.Controls.Add(Me.LabelControl9)
        Me.PNL_SETTING.Controls.Add(Me.CHK_REQAUTH)
        Me.PNL_SETTING.Controls.Add(Me.TXT_PASSW)
        Me.PNL_SETTING.Controls.Add(Me.LabelControl8)
        Me.PNL_SETTING.Controls.Add(Me.TXT_SMTP_SRVR)
        Me.PNL_SETTING.Controls.Add(Me.LabelControl7)
        Me.PNL_SETTING.Controls.Add(Me.TXT_EMAIL)
        Me.PNL_SETTING.Controls.Add(Me.LabelControl6)
        Me.PNL_SETTING.Controls.Add(Me.TXT_NAME)
        Me.PNL_SETTING.Controls.Add(Me.LabelControl5)
        Me.PNL_SETTING.Location = New System.Drawing.Point(7, 338)
        Me.PNL_SETTING.Name = "PNL_SETTING"
        Me.PNL_SETTING.Size = New System.Drawing.Size(466, 185)
        Me.PNL_SETTING.TabIndex = 6
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.AppearanceDisabled.Options.UseFont = True
        Me.BTN_OK.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.AppearanceHovered.Options.UseFont = True
        Me.BTN_OK.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.AppearancePressed.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(360, 155)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_OK.Size = New System.Drawing.Size(101, 24)
        Me.BTN_OK.TabIndex = 8
        Me.BTN_OK.Text = "OK"
        '
        'CHK_SSL_REQ
        '
        Me.CHK_SSL_REQ.EditValue = True
        Me.CHK_SSL_REQ.EnterMoveNextControl = True
        Me.CHK_SSL_REQ.Location = New System.Drawing.Point(3, 137)
        Me.CHK_SSL_REQ.Name = "CHK_SSL_REQ"
        Me.CHK_SSL_REQ.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_SSL_REQ.Properties.Appearance.Options.UseFont = True
        Me.CHK_SSL_REQ.Properties.Caption = "SSL"
        Me.CHK_SSL_REQ.Size = New System.Drawing.Size(53, 21)
        Me.CHK_SSL_REQ.TabIndex = 6
        '
        'TXT_SMTP_PROT
        '
        Me.TXT_SMTP_PROT.EditValue = "587"
        Me.TXT_SMTP_PROT.EnterMoveNextControl = True
        Me.TXT_SMTP_PROT.Location = New System.Drawing.Point(360, 115)
        Me.TXT_SMTP_PROT.Name = "TXT_SMTP_PROT"
        Me.TXT_SMTP_PROT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_PROT.Properties.Appearance.Options.UseFont = True
        Me.TXT_SMTP_PROT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_PROT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SMTP_PROT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_PROT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SMTP_PROT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_PROT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SMTP_PROT.Size = New System.Drawing.Size(101, 24)
        Me.TXT_SMTP_PROT.TabIndex = 7
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(279, 118)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(67, 17)
        Me.LabelControl9.TabIndex = 13
        Me.LabelControl9.Text = "SMTP Port:"
        '
        'CHK_REQAUTH
        '
        Me.CHK_REQAUTH.EnterMoveNextControl = True
        Me.CHK_REQAUTH.Location = New System.Drawing.Point(3, 115)
        Me.CHK_REQAUTH.Name = "CHK_REQAUTH"
        Me.CHK_REQAUTH.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_REQAUTH.Properties.Appearance.Options.UseFont = True
        Me.CHK_REQAUTH.Properties.Caption = "SMTP require authentication"
        Me.CHK_REQAUTH.Size = New System.Drawing.Size(217, 21)
        Me.CHK_REQAUTH.TabIndex = 5
        '
        'TXT_PASSW
        '
        Me.TXT_PASSW.EnterMoveNextControl = True
        Me.TXT_PASSW.Location = New System.Drawing.Point(154, 61)
        Me.TXT_PASSW.Name = "TXT_PASSW"
        Me.TXT_PASSW.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PASSW.Properties.Appearance.Options.UseFont = True
        Me.TXT_PASSW.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PASSW.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PASSW.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PASSW.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PASSW.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PASSW.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PASSW.Properties.UseSystemPasswordChar = True
        Me.TXT_PASSW.Size = New System.Drawing.Size(306, 24)
        Me.TXT_PASSW.TabIndex = 3
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(6, 64)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl8.TabIndex = 10
        Me.LabelControl8.Text = "Password:"
        '
        'TXT_SMTP_SRVR
        '
        Me.TXT_SMTP_SRVR.EditValue = "smtp.gmail.com"
        Me.TXT_SMTP_SRVR.EnterMoveNextControl = True
        Me.TXT_SMTP_SRVR.Location = New System.Drawing.Point(154, 87)
        Me.TXT_SMTP_SRVR.Name = "TXT_SMTP_SRVR"
        Me.TXT_SMTP_SRVR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_SRVR.Properties.Appearance.Options.UseFont = True
        Me.TXT_SMTP_SRVR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_SRVR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SMTP_SRVR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_SRVR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SMTP_SRVR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SMTP_SRVR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SMTP_SRVR.Size = New System.Drawing.Size(306, 24)
        Me.TXT_SMTP_SRVR.TabIndex = 4
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(6, 90)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(131, 17)
        Me.LabelControl7.TabIndex = 8
        Me.LabelControl7.Text = "Outgoing mail server:"
        '
        'TXT_EMAIL
        '
        Me.TXT_EMAIL.EnterMoveNextControl = True
        Me.TXT_EMAIL.Location = New System.Drawing.Point(154, 34)
        Me.TXT_EMAIL.Name = "TXT_EMAIL"
        Me.TXT_EMAIL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.Appearance.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_EMAIL.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXT_EMAIL.Size = New System.Drawing.Size(306, 24)
        Me.TXT_EMAIL.TabIndex = 2
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(6, 37)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(93, 17)
        Me.LabelControl6.TabIndex = 6
        Me.LabelControl6.Text = "E-mail Address:"
        '
        'TXT_NAME
        '
        Me.TXT_NAME.EnterMoveNextControl = True
        Me.TXT_NAME.Location = New System.Drawing.Point(154, 7)
        Me.TXT_NAME.Name = "TXT_NAME"
        Me.TXT_NAME.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NAME.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NAME.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NAME.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NAME.Size = New System.Drawing.Size(306, 24)
        Me.TXT_NAME.TabIndex = 1
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(6, 14)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(72, 17)
        Me.LabelControl5.TabIndex = 4
        Me.LabelControl5.Text = "Your Name:"
        '
        'PBAR_CTRL
        '
        Me.PBAR_CTRL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR_CTRL.EditValue = "50"
        Me.PBAR_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.PBAR_CTRL.Name = "PBAR_CTRL"
        Me.PBAR_CTRL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR_CTRL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR_CTRL.Properties.EndColor = System.Drawing.Color.Crimson
        Me.PBAR_CTRL.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR_CTRL.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR_CTRL.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR_CTRL.Properties.StartColor = System.Drawing.Color.Crimson
        Me.PBAR_CTRL.Properties.Step = 1
        Me.PBAR_CTRL.Size = New System.Drawing.Size(1200, 4)
        Me.PBAR_CTRL.TabIndex = 9
        '
        'BTN_EXPORT
        '
        Me.BTN_EXPORT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EXPORT.Appearance.Options.UseFont = True
        Me.BTN_EXPORT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EXPORT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_EXPORT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EXPORT.AppearanceHovered.Options.UseFont = True
        Me.BTN_EXPORT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_EXPORT.AppearancePressed.Options.UseFont = True
        Me.BTN_EXPORT.Location = New System.Drawing.Point(592, 520)
        Me.BTN_EXPORT.Name = "BTN_EXPORT"
        Me.BTN_EXPORT.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_EXPORT.Size = New System.Drawing.Size(146, 24)
        Me.BTN_EXPORT.TabIndex = 11
        Me.BTN_EXPORT.Text = "Export [Ctrl+E]"
        '
        'BTN_WAPP
        '
        Me.BTN_WAPP.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_WAPP.Appearance.Options.UseFont = True
        Me.BTN_WAPP.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_WAPP.AppearanceDisabled.Options.UseFont = True
        Me.BTN_WAPP.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_WAPP.AppearanceHovered.Options.UseFont = True
        Me.BTN_WAPP.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_WAPP.AppearancePressed.Options.UseFont = True
        Me.BTN_WAPP.ImageOptions.Image = CType(resources.GetObject("BTN_WAPP.ImageOptions.Image"), System.Drawing.Image)
        Me.BTN_WAPP.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.BTN_WAPP.Location = New System.Drawing.Point(896, 520)
        Me.BTN_WAPP.Name = "BTN_WAPP"
        Me.BTN_WAPP.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_WAPP.Size = New System.Drawing.Size(146, 24)
        Me.BTN_WAPP.TabIndex = 13
        Me.BTN_WAPP.Text = "W'App [Ctrl+W]"
        '
        'btnCleanWappFolder
        '
        Me.btnCleanWappFolder.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCleanWappFolder.Appearance.Options.UseFont = True
        Me.btnCleanWappFolder.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCleanWappFolder.AppearanceDisabled.Options.UseFont = True
        Me.btnCleanWappFolder.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCleanWappFolder.AppearanceHovered.Options.UseFont = True
        Me.btnCleanWappFolder.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCleanWappFolder.AppearancePressed.Options.UseFont = True
        Me.btnCleanWappFolder.Location = New System.Drawing.Point(291, 520)
        Me.btnCleanWappFolder.Name = "btnCleanWappFolder"
        Me.btnCleanWappFolder.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnCleanWappFolder.Size = New System.Drawing.Size(146, 24)
        Me.btnCleanWappFolder.TabIndex = 15
        Me.btnCleanWappFolder.TabStop = False
        Me.btnCleanWappFolder.Text = "Clean W'App Folder"
        '
        'xtraSendEmailExportDoc
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1200, 550)
        Me.Controls.Add(Me.btnCleanWappFolder)
        Me.Controls.Add(Me.PNL_SETTING)
        Me.Controls.Add(Me.BTN_WAPP)
        Me.Controls.Add(Me.BTN_EXPORT)
        Me.Controls.Add(Me.PBAR_CTRL)
        Me.Controls.Add(Me.HLNK_SETTING)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_SEND)
        Me.Controls.Add(Me.PNL_MAIN)
        Me.Controls.Add(Me.BTN_LOAD)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraSendEmailExportDoc.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraSendEmailExportDoc"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraSendEmail"
        CType(Me.PNL_MAIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_MAIN.ResumeLayout(False)
        Me.PNL_MAIN.PerformLayout()
        CType(Me.CmbMenu.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SLOOKUP_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_EXP_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FORMAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLXGRD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RBGRP_MAILTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HLNK_SETTING.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PNL_SETTING, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_SETTING.ResumeLayout(False)
        Me.PNL_SETTING.PerformLayout()
        CType(Me.CHK_SSL_REQ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SMTP_PROT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_REQAUTH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PASSW.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SMTP_SRVR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR_CTRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
