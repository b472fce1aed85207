<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraMillGP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraMillGP))
        Dim TableColumnDefinition1 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition2 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition3 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition4 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement3 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement4 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TableColumnDefinition2 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition5 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition6 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition7 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition8 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition9 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement5 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement6 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement7 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement8 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement9 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TableRowDefinition10 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement11 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.tvcol_shipto_acname = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_shipto_address = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_shipto_city = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_shipto_phone = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_acname = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_address = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_city = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_phone = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_party_balance = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.tvcol_book_acname = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.FLX_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_ENTRY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_HSNCODE = New DevExpress.XtraEditors.TextEdit()
        Me.LNK_INVLIST = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.IMG_COLL = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LNK_PENDINGLST = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LNK_INWARDS = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.CMB_INVTYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_INV_DT = New DevExpress.XtraEditors.DateEdit()
        Me.TXT_INVOICE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VHNO = New DevExpress.XtraEditors.TextEdit()
        Me.SLOOKUP_SHIPTO = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SLOOKUP_SHIPTOView = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.SLOOKUP_PARTY = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SRCH_PARTYView = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.SLOOKUP_BOOK = New DevExpress.XtraEditors.SearchLookUpEdit()
        Me.SRCH_BOOKView = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.STYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_HSNCODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_INVTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INV_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INV_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INVOICE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SLOOKUP_SHIPTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SLOOKUP_SHIPTOView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SLOOKUP_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SLOOKUP_BOOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SRCH_BOOKView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvcol_shipto_acname
        '
        Me.tvcol_shipto_acname.Caption = "acname"
        Me.tvcol_shipto_acname.Name = "tvcol_shipto_acname"
        Me.tvcol_shipto_acname.Visible = True
        Me.tvcol_shipto_acname.VisibleIndex = 0
        '
        'tvcol_shipto_address
        '
        Me.tvcol_shipto_address.Caption = "address"
        Me.tvcol_shipto_address.Name = "tvcol_shipto_address"
        Me.tvcol_shipto_address.Visible = True
        Me.tvcol_shipto_address.VisibleIndex = 1
        '
        'tvcol_shipto_city
        '
        Me.tvcol_shipto_city.Caption = "city"
        Me.tvcol_shipto_city.Name = "tvcol_shipto_city"
        Me.tvcol_shipto_city.Visible = True
        Me.tvcol_shipto_city.VisibleIndex = 2
        '
        'tvcol_shipto_phone
        '
        Me.tvcol_shipto_phone.Caption = "phone"
        Me.tvcol_shipto_phone.Name = "tvcol_shipto_phone"
        Me.tvcol_shipto_phone.Visible = True
        Me.tvcol_shipto_phone.VisibleIndex = 3
        '
        'tvcol_party_acname
        '
        Me.tvcol_party_acname.Caption = "acname"
        Me.tvcol_party_acname.Name = "tvcol_party_acname"
        Me.tvcol_party_acname.Visible = True
        Me.tvcol_party_acname.VisibleIndex = 0
        '
        'tvcol_party_address
        '
        Me.tvcol_party_address.Caption = "address"
        Me.tvcol_party_address.Name = "tvcol_party_address"
        Me.tvcol_party_address.Visible = True
        Me.tvcol_party_address.VisibleIndex = 1
        '
        'tvcol_party_city
        '
        Me.tvcol_party_city.Caption = "city"
        Me.tvcol_party_city.Name = "tvcol_party_city"
        Me.tvcol_party_city.Visible = True
        Me.tvcol_party_city.VisibleIndex = 2
        '
        'tvcol_party_phone
        '
        Me.tvcol_party_phone.Caption = "phone"
        Me.tvcol_party_phone.Name = "tvcol_party_phone"
        Me.tvcol_party_phone.Visible = True
        Me.tvcol_party_phone.VisibleIndex = 3
        '
        'tvcol_party_balance
        '
        Me.tvcol_party_balance.Caption = "Ledger Balance"
        Me.tvcol_party_balance.DisplayFormat.FormatString = "0.00"
        Me.tvcol_party_balance.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.tvcol_party_balance.FieldName = "tvcol_party_balance"
        Me.tvcol_party_balance.Name = "tvcol_party_balance"
        Me.tvcol_party_balance.OptionsColumn.ShowCaption = True
        Me.tvcol_party_balance.Visible = True
        Me.tvcol_party_balance.VisibleIndex = 4
        '
        'tvcol_book_acname
        '
        Me.tvcol_book_acname.Caption = "acname"
        Me.tvcol_book_acname.Name = "tvcol_book_acname"
        Me.tvcol_book_acname.Visible = True
        Me.tvcol_book_acname.VisibleIndex = 0
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.FLX_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.FLX_ENTRY)
        Me.LayoutControl1.Controls.Add(Me.TXT_HSNCODE)
        Me.LayoutControl1.Controls.Add(Me.LNK_INVLIST)
        Me.LayoutControl1.Controls.Add(Me.LNK_PENDINGLST)
        Me.LayoutControl1.Controls.Add(Me.LNK_INWARDS)
        Me.LayoutControl1.Controls.Add(Me.CMB_INVTYPE)
        Me.LayoutControl1.Controls.Add(Me.TXT_INV_DT)
        Me.LayoutControl1.Controls.Add(Me.TXT_INVOICE)
        Me.LayoutControl1.Controls.Add(Me.TXT_VHNO)
        Me.LayoutControl1.Controls.Add(Me.SLOOKUP_SHIPTO)
        Me.LayoutControl1.Controls.Add(Me.SLOOKUP_PARTY)
        Me.LayoutControl1.Controls.Add(Me.SLOOKUP_BOOK)
        Me.LayoutControl1.Location = New System.Drawing.Point(6, 6)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsFocus.AllowFocusReadonlyEditors = False
        Me.LayoutControl1.OptionsFocus.EnableAutoTabOrder = False
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1148, 529)
        Me.LayoutControl1.StyleController = Me.STYLE_CTRL
        Me.LayoutControl1.TabIndex = 4
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'FLX_TOTAL
        '
        Me.FLX_TOTAL.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.FLX_TOTAL.Location = New System.Drawing.Point(5, 419)
        Me.FLX_TOTAL.Name = "FLX_TOTAL"
        Me.FLX_TOTAL.Rows.DefaultSize = 24
        Me.FLX_TOTAL.Size = New System.Drawing.Size(1138, 105)
        Me.FLX_TOTAL.TabIndex = 12
        '
        'FLX_ENTRY
        '
        Me.FLX_ENTRY.ColumnInfo = "10,1,0,0,0,120,Columns:"
        Me.FLX_ENTRY.Location = New System.Drawing.Point(5, 93)
        Me.FLX_ENTRY.Name = "FLX_ENTRY"
        Me.FLX_ENTRY.Rows.DefaultSize = 24
        Me.FLX_ENTRY.Size = New System.Drawing.Size(1138, 322)
        Me.FLX_ENTRY.TabIndex = 11
        '
        'TXT_HSNCODE
        '
        Me.TXT_HSNCODE.EnterMoveNextControl = True
        Me.TXT_HSNCODE.Location = New System.Drawing.Point(828, 33)
        Me.TXT_HSNCODE.Name = "TXT_HSNCODE"
        Me.TXT_HSNCODE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_HSNCODE.Properties.MaxLength = 15
        Me.TXT_HSNCODE.Size = New System.Drawing.Size(97, 24)
        Me.TXT_HSNCODE.StyleController = Me.LayoutControl1
        Me.TXT_HSNCODE.TabIndex = 7
        '
        'LNK_INVLIST
        '
        Me.LNK_INVLIST.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.LNK_INVLIST.Appearance.Options.UseLinkColor = True
        Me.LNK_INVLIST.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.LNK_INVLIST.AppearanceHovered.Options.UseLinkColor = True
        Me.LNK_INVLIST.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_INVLIST.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LNK_INVLIST.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LNK_INVLIST.ImageOptions.DisabledImageIndex = 0
        Me.LNK_INVLIST.ImageOptions.HoveredImageIndex = 0
        Me.LNK_INVLIST.ImageOptions.ImageIndex = 0
        Me.LNK_INVLIST.ImageOptions.Images = Me.IMG_COLL
        Me.LNK_INVLIST.Location = New System.Drawing.Point(489, 61)
        Me.LNK_INVLIST.Name = "LNK_INVLIST"
        Me.LNK_INVLIST.Size = New System.Drawing.Size(198, 28)
        Me.LNK_INVLIST.StyleController = Me.LayoutControl1
        Me.LNK_INVLIST.TabIndex = 10
        Me.LNK_INVLIST.Text = "List of invoices of this menu"
        '
        'IMG_COLL
        '
        Me.IMG_COLL.ImageSize = New System.Drawing.Size(24, 24)
        Me.IMG_COLL.ImageStream = CType(resources.GetObject("IMG_COLL.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMG_COLL.Images.SetKeyName(0, "invoices.png")
        Me.IMG_COLL.Images.SetKeyName(1, "pending_payments.png")
        Me.IMG_COLL.Images.SetKeyName(2, "Inventory.png")
        '
        'LNK_PENDINGLST
        '
        Me.LNK_PENDINGLST.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.LNK_PENDINGLST.Appearance.Options.UseLinkColor = True
        Me.LNK_PENDINGLST.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.LNK_PENDINGLST.AppearanceHovered.Options.UseLinkColor = True
        Me.LNK_PENDINGLST.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_PENDINGLST.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LNK_PENDINGLST.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LNK_PENDINGLST.ImageOptions.DisabledImageIndex = 1
        Me.LNK_PENDINGLST.ImageOptions.HoveredImageIndex = 1
        Me.LNK_PENDINGLST.ImageOptions.ImageIndex = 1
        Me.LNK_PENDINGLST.ImageOptions.Images = Me.IMG_COLL
        Me.LNK_PENDINGLST.Location = New System.Drawing.Point(691, 61)
        Me.LNK_PENDINGLST.Name = "LNK_PENDINGLST"
        Me.LNK_PENDINGLST.Size = New System.Drawing.Size(215, 28)
        Me.LNK_PENDINGLST.StyleController = Me.LayoutControl1
        Me.LNK_PENDINGLST.TabIndex = 9
        Me.LNK_PENDINGLST.Text = "Party payment pending report"
        '
        'LNK_INWARDS
        '
        Me.LNK_INWARDS.Appearance.LinkColor = System.Drawing.Color.Blue
        Me.LNK_INWARDS.Appearance.Options.UseLinkColor = True
        Me.LNK_INWARDS.AppearanceHovered.LinkColor = System.Drawing.Color.Red
        Me.LNK_INWARDS.AppearanceHovered.Options.UseLinkColor = True
        Me.LNK_INWARDS.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LNK_INWARDS.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LNK_INWARDS.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LNK_INWARDS.ImageOptions.DisabledImageIndex = 2
        Me.LNK_INWARDS.ImageOptions.HoveredImageIndex = 2
        Me.LNK_INWARDS.ImageOptions.ImageIndex = 2
        Me.LNK_INWARDS.ImageOptions.Images = Me.IMG_COLL
        Me.LNK_INWARDS.Location = New System.Drawing.Point(910, 61)
        Me.LNK_INWARDS.Name = "LNK_INWARDS"
        Me.LNK_INWARDS.Size = New System.Drawing.Size(233, 28)
        Me.LNK_INWARDS.StyleController = Me.LayoutControl1
        Me.LNK_INWARDS.TabIndex = 8
        Me.LNK_INWARDS.Text = "Party inwards of this sales invoice"
        '
        'CMB_INVTYPE
        '
        Me.CMB_INVTYPE.EnterMoveNextControl = True
        Me.CMB_INVTYPE.Location = New System.Drawing.Point(1011, 5)
        Me.CMB_INVTYPE.Name = "CMB_INVTYPE"
        Me.CMB_INVTYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_INVTYPE.Properties.Items.AddRange(New Object() {"REGULAR", "DEEMED EXPORTS", "SEZ SUPPLIES WITH PAYMENT", "SEZ SUPPLIES WITHOUT PAYMENT"})
        Me.CMB_INVTYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_INVTYPE.Size = New System.Drawing.Size(132, 24)
        Me.CMB_INVTYPE.StyleController = Me.LayoutControl1
        Me.CMB_INVTYPE.TabIndex = 4
        '
        'TXT_INV_DT
        '
        Me.TXT_INV_DT.EditValue = New Date(2020, 7, 7, 19, 14, 37, 883)
        Me.TXT_INV_DT.EnterMoveNextControl = True
        Me.TXT_INV_DT.Location = New System.Drawing.Point(828, 5)
        Me.TXT_INV_DT.Name = "TXT_INV_DT"
        Me.TXT_INV_DT.Properties.AllowMouseWheel = False
        Me.TXT_INV_DT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_INV_DT.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_INV_DT.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.TXT_INV_DT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_INV_DT.Properties.TodayDate = New Date(2020, 7, 7, 19, 7, 43, 0)
        Me.TXT_INV_DT.Size = New System.Drawing.Size(97, 24)
        Me.TXT_INV_DT.StyleController = Me.LayoutControl1
        Me.TXT_INV_DT.TabIndex = 3
        '
        'TXT_INVOICE
        '
        Me.TXT_INVOICE.EnterMoveNextControl = True
        Me.TXT_INVOICE.Location = New System.Drawing.Point(644, 5)
        Me.TXT_INVOICE.Name = "TXT_INVOICE"
        Me.TXT_INVOICE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_INVOICE.Properties.MaxLength = 20
        Me.TXT_INVOICE.Size = New System.Drawing.Size(98, 24)
        Me.TXT_INVOICE.StyleController = Me.LayoutControl1
        Me.TXT_INVOICE.TabIndex = 2
        '
        'TXT_VHNO
        '
        Me.TXT_VHNO.EditValue = "0"
        Me.TXT_VHNO.EnterMoveNextControl = True
        Me.TXT_VHNO.Location = New System.Drawing.Point(461, 5)
        Me.TXT_VHNO.Name = "TXT_VHNO"
        Me.TXT_VHNO.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_VHNO.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_VHNO.Properties.Mask.EditMask = "f0"
        Me.TXT_VHNO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_VHNO.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_VHNO.Size = New System.Drawing.Size(97, 24)
        Me.TXT_VHNO.StyleController = Me.LayoutControl1
        Me.TXT_VHNO.TabIndex = 1
        Me.TXT_VHNO.TabStop = False
        '
        'SLOOKUP_SHIPTO
        '
        Me.SLOOKUP_SHIPTO.EnterMoveNextControl = True
        Me.SLOOKUP_SHIPTO.Location = New System.Drawing.Point(461, 33)
        Me.SLOOKUP_SHIPTO.Name = "SLOOKUP_SHIPTO"
        Me.SLOOKUP_SHIPTO.Properties.AllowMouseWheel = False
        Me.SLOOKUP_SHIPTO.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.SLOOKUP_SHIPTO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SLOOKUP_SHIPTO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SLOOKUP_SHIPTO.Properties.NullText = ""
        Me.SLOOKUP_SHIPTO.Properties.PopupView = Me.SLOOKUP_SHIPTOView
        Me.SLOOKUP_SHIPTO.Properties.ShowClearButton = False
        Me.SLOOKUP_SHIPTO.Properties.ShowFooter = False
        Me.SLOOKUP_SHIPTO.Properties.UseCtrlScroll = True
        Me.SLOOKUP_SHIPTO.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.TileView
        Me.SLOOKUP_SHIPTO.Size = New System.Drawing.Size(281, 24)
        Me.SLOOKUP_SHIPTO.StyleController = Me.LayoutControl1
        Me.SLOOKUP_SHIPTO.TabIndex = 6
        '
        'SLOOKUP_SHIPTOView
        '
        Me.SLOOKUP_SHIPTOView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tvcol_shipto_acname, Me.tvcol_shipto_address, Me.tvcol_shipto_city, Me.tvcol_shipto_phone})
        Me.SLOOKUP_SHIPTOView.Name = "SLOOKUP_SHIPTOView"
        Me.SLOOKUP_SHIPTOView.OptionsBehavior.AllowMousePanning = False
        Me.SLOOKUP_SHIPTOView.OptionsBehavior.AllowSmoothScrolling = True
        Me.SLOOKUP_SHIPTOView.OptionsBehavior.AutoPopulateColumns = False
        Me.SLOOKUP_SHIPTOView.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Search
        Me.SLOOKUP_SHIPTOView.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.SLOOKUP_SHIPTOView.OptionsFind.FindFilterColumns = "acname"
        Me.SLOOKUP_SHIPTOView.OptionsFind.ShowClearButton = False
        Me.SLOOKUP_SHIPTOView.OptionsFind.ShowCloseButton = False
        Me.SLOOKUP_SHIPTOView.OptionsTiles.AllowPressAnimation = False
        Me.SLOOKUP_SHIPTOView.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.SLOOKUP_SHIPTOView.OptionsTiles.IndentBetweenGroups = 0
        Me.SLOOKUP_SHIPTOView.OptionsTiles.IndentBetweenItems = 0
        Me.SLOOKUP_SHIPTOView.OptionsTiles.ItemSize = New System.Drawing.Size(248, 90)
        Me.SLOOKUP_SHIPTOView.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.Kanban
        Me.SLOOKUP_SHIPTOView.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.SLOOKUP_SHIPTOView.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.SLOOKUP_SHIPTOView.OptionsTiles.RowCount = 0
        Me.SLOOKUP_SHIPTOView.TileColumns.Add(TableColumnDefinition1)
        TableRowDefinition1.Length.Value = 19.0R
        TableRowDefinition2.Length.Value = 17.0R
        TableRowDefinition3.Length.Value = 19.0R
        TableRowDefinition4.Length.Value = 19.0R
        Me.SLOOKUP_SHIPTOView.TileRows.Add(TableRowDefinition1)
        Me.SLOOKUP_SHIPTOView.TileRows.Add(TableRowDefinition2)
        Me.SLOOKUP_SHIPTOView.TileRows.Add(TableRowDefinition3)
        Me.SLOOKUP_SHIPTOView.TileRows.Add(TableRowDefinition4)
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement1.Appearance.Normal.ForeColor = System.Drawing.Color.DodgerBlue
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement1.Column = Me.tvcol_shipto_acname
        TileViewItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement1.Text = "tvcol_shipto_acname"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement2.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement2.Appearance.Normal.ForeColor = System.Drawing.Color.Red
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement2.Column = Me.tvcol_shipto_address
        TileViewItemElement2.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement2.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement2.RowIndex = 1
        TileViewItemElement2.Text = "tvcol_shipto_address"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement3.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement3.Appearance.Normal.ForeColor = System.Drawing.Color.Blue
        TileViewItemElement3.Appearance.Normal.Options.UseFont = True
        TileViewItemElement3.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement3.Column = Me.tvcol_shipto_city
        TileViewItemElement3.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement3.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement3.RowIndex = 2
        TileViewItemElement3.Text = "tvcol_shipto_city"
        TileViewItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement4.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement4.Appearance.Normal.Options.UseFont = True
        TileViewItemElement4.Column = Me.tvcol_shipto_phone
        TileViewItemElement4.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement4.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement4.RowIndex = 3
        TileViewItemElement4.Text = "tvcol_shipto_phone"
        TileViewItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.SLOOKUP_SHIPTOView.TileTemplate.Add(TileViewItemElement1)
        Me.SLOOKUP_SHIPTOView.TileTemplate.Add(TileViewItemElement2)
        Me.SLOOKUP_SHIPTOView.TileTemplate.Add(TileViewItemElement3)
        Me.SLOOKUP_SHIPTOView.TileTemplate.Add(TileViewItemElement4)
        '
        'SLOOKUP_PARTY
        '
        Me.SLOOKUP_PARTY.EnterMoveNextControl = True
        Me.SLOOKUP_PARTY.Location = New System.Drawing.Point(87, 33)
        Me.SLOOKUP_PARTY.Name = "SLOOKUP_PARTY"
        Me.SLOOKUP_PARTY.Properties.AllowMouseWheel = False
        Me.SLOOKUP_PARTY.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.SLOOKUP_PARTY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SLOOKUP_PARTY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SLOOKUP_PARTY.Properties.NullText = ""
        Me.SLOOKUP_PARTY.Properties.PopupView = Me.SRCH_PARTYView
        Me.SLOOKUP_PARTY.Properties.ShowClearButton = False
        Me.SLOOKUP_PARTY.Properties.ShowFooter = False
        Me.SLOOKUP_PARTY.Properties.UseCtrlScroll = True
        Me.SLOOKUP_PARTY.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.TileView
        Me.SLOOKUP_PARTY.Size = New System.Drawing.Size(288, 24)
        Me.SLOOKUP_PARTY.StyleController = Me.LayoutControl1
        Me.SLOOKUP_PARTY.TabIndex = 5
        '
        'SRCH_PARTYView
        '
        Me.SRCH_PARTYView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tvcol_party_acname, Me.tvcol_party_address, Me.tvcol_party_city, Me.tvcol_party_phone, Me.tvcol_party_balance})
        Me.SRCH_PARTYView.Name = "SRCH_PARTYView"
        Me.SRCH_PARTYView.OptionsBehavior.AllowMousePanning = False
        Me.SRCH_PARTYView.OptionsBehavior.AllowSmoothScrolling = True
        Me.SRCH_PARTYView.OptionsBehavior.AutoPopulateColumns = False
        Me.SRCH_PARTYView.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Search
        Me.SRCH_PARTYView.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.SRCH_PARTYView.OptionsFind.FindFilterColumns = "acname"
        Me.SRCH_PARTYView.OptionsFind.ShowClearButton = False
        Me.SRCH_PARTYView.OptionsFind.ShowCloseButton = False
        Me.SRCH_PARTYView.OptionsTiles.AllowPressAnimation = False
        Me.SRCH_PARTYView.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.SRCH_PARTYView.OptionsTiles.IndentBetweenGroups = 0
        Me.SRCH_PARTYView.OptionsTiles.IndentBetweenItems = 0
        Me.SRCH_PARTYView.OptionsTiles.ItemSize = New System.Drawing.Size(248, 109)
        Me.SRCH_PARTYView.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.Kanban
        Me.SRCH_PARTYView.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.SRCH_PARTYView.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.SRCH_PARTYView.OptionsTiles.RowCount = 0
        Me.SRCH_PARTYView.TileColumns.Add(TableColumnDefinition2)
        TableRowDefinition5.Length.Value = 19.0R
        TableRowDefinition6.Length.Value = 17.0R
        TableRowDefinition7.Length.Value = 19.0R
        TableRowDefinition8.Length.Value = 19.0R
        TableRowDefinition9.Length.Value = 19.0R
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition5)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition6)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition7)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition8)
        Me.SRCH_PARTYView.TileRows.Add(TableRowDefinition9)
        TileViewItemElement5.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement5.Appearance.Normal.ForeColor = System.Drawing.Color.DodgerBlue
        TileViewItemElement5.Appearance.Normal.Options.UseFont = True
        TileViewItemElement5.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement5.Column = Me.tvcol_party_acname
        TileViewItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement5.Text = "tvcol_party_acname"
        TileViewItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement6.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement6.Appearance.Normal.ForeColor = System.Drawing.Color.Red
        TileViewItemElement6.Appearance.Normal.Options.UseFont = True
        TileViewItemElement6.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement6.Column = Me.tvcol_party_address
        TileViewItemElement6.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement6.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement6.RowIndex = 1
        TileViewItemElement6.Text = "tvcol_party_address"
        TileViewItemElement6.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement7.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement7.Appearance.Normal.ForeColor = System.Drawing.Color.Blue
        TileViewItemElement7.Appearance.Normal.Options.UseFont = True
        TileViewItemElement7.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement7.Column = Me.tvcol_party_city
        TileViewItemElement7.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement7.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement7.RowIndex = 2
        TileViewItemElement7.Text = "tvcol_party_city"
        TileViewItemElement7.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement8.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement8.Appearance.Normal.Options.UseFont = True
        TileViewItemElement8.Column = Me.tvcol_party_phone
        TileViewItemElement8.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement8.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement8.RowIndex = 3
        TileViewItemElement8.Text = "tvcol_party_phone"
        TileViewItemElement8.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileViewItemElement9.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement9.Appearance.Normal.ForeColor = System.Drawing.Color.Maroon
        TileViewItemElement9.Appearance.Normal.Options.UseFont = True
        TileViewItemElement9.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement9.Column = Me.tvcol_party_balance
        TileViewItemElement9.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement9.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement9.RowIndex = 4
        TileViewItemElement9.Text = "tvcol_party_balance"
        TileViewItemElement9.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement5)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement6)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement7)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement8)
        Me.SRCH_PARTYView.TileTemplate.Add(TileViewItemElement9)
        '
        'SLOOKUP_BOOK
        '
        Me.SLOOKUP_BOOK.EnterMoveNextControl = True
        Me.SLOOKUP_BOOK.Location = New System.Drawing.Point(87, 5)
        Me.SLOOKUP_BOOK.Name = "SLOOKUP_BOOK"
        Me.SLOOKUP_BOOK.Properties.AllowMouseWheel = False
        Me.SLOOKUP_BOOK.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFit
        Me.SLOOKUP_BOOK.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SLOOKUP_BOOK.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SLOOKUP_BOOK.Properties.NullText = ""
        Me.SLOOKUP_BOOK.Properties.PopupView = Me.SRCH_BOOKView
        Me.SLOOKUP_BOOK.Properties.ShowClearButton = False
        Me.SLOOKUP_BOOK.Properties.ShowFooter = False
        Me.SLOOKUP_BOOK.Properties.UseCtrlScroll = True
        Me.SLOOKUP_BOOK.Properties.ViewType = DevExpress.XtraEditors.Repository.GridLookUpViewType.TileView
        Me.SLOOKUP_BOOK.Size = New System.Drawing.Size(288, 24)
        Me.SLOOKUP_BOOK.StyleController = Me.LayoutControl1
        Me.SLOOKUP_BOOK.TabIndex = 0
        Me.SLOOKUP_BOOK.TabStop = False
        '
        'SRCH_BOOKView
        '
        Me.SRCH_BOOKView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.tvcol_book_acname})
        Me.SRCH_BOOKView.Name = "SRCH_BOOKView"
        Me.SRCH_BOOKView.OptionsBehavior.AllowMousePanning = False
        Me.SRCH_BOOKView.OptionsBehavior.AllowSmoothScrolling = True
        Me.SRCH_BOOKView.OptionsBehavior.AutoPopulateColumns = False
        Me.SRCH_BOOKView.OptionsFind.Behavior = DevExpress.XtraEditors.FindPanelBehavior.Search
        Me.SRCH_BOOKView.OptionsFind.Condition = DevExpress.Data.Filtering.FilterCondition.Contains
        Me.SRCH_BOOKView.OptionsFind.FindFilterColumns = "acname"
        Me.SRCH_BOOKView.OptionsFind.ShowClearButton = False
        Me.SRCH_BOOKView.OptionsFind.ShowCloseButton = False
        Me.SRCH_BOOKView.OptionsTiles.AllowPressAnimation = False
        Me.SRCH_BOOKView.OptionsTiles.ItemSize = New System.Drawing.Size(248, 35)
        Me.SRCH_BOOKView.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.List
        Me.SRCH_BOOKView.OptionsTiles.RowCount = 0
        Me.SRCH_BOOKView.OptionsTiles.VerticalContentAlignment = DevExpress.Utils.VertAlignment.Top
        TableRowDefinition10.Length.Value = 19.0R
        Me.SRCH_BOOKView.TileRows.Add(TableRowDefinition10)
        TileViewItemElement11.Appearance.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement11.Appearance.Normal.ForeColor = System.Drawing.Color.DodgerBlue
        TileViewItemElement11.Appearance.Normal.Options.UseFont = True
        TileViewItemElement11.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement11.Column = Me.tvcol_book_acname
        TileViewItemElement11.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement11.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement11.Text = "tvcol_book_acname"
        TileViewItemElement11.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        Me.SRCH_BOOKView.TileTemplate.Add(TileViewItemElement11)
        '
        'Root
        '
        Me.Root.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Root.AppearanceItemCaption.Options.UseFont = True
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem11, Me.LayoutControlItem10, Me.LayoutControlItem9, Me.EmptySpaceItem1, Me.LayoutControlItem1, Me.LayoutControlItem4, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem5, Me.EmptySpaceItem2, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.Root.Size = New System.Drawing.Size(1148, 529)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.LNK_INVLIST
        Me.LayoutControlItem11.Location = New System.Drawing.Point(484, 56)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(202, 32)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.LNK_PENDINGLST
        Me.LayoutControlItem10.Location = New System.Drawing.Point(686, 56)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(219, 32)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.LNK_INWARDS
        Me.LayoutControlItem9.Location = New System.Drawing.Point(905, 56)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(237, 32)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 56)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(484, 32)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.SLOOKUP_BOOK
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlItem1.OptionsTableLayoutItem.RowIndex = 2
        Me.LayoutControlItem1.Size = New System.Drawing.Size(374, 28)
        Me.LayoutControlItem1.Text = "Sales Book:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(79, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.SLOOKUP_PARTY
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlItem4.Size = New System.Drawing.Size(374, 28)
        Me.LayoutControlItem4.Text = "Party:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(79, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.TXT_VHNO
        Me.LayoutControlItem2.Location = New System.Drawing.Point(374, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.OptionsTableLayoutItem.RowIndex = 1
        Me.LayoutControlItem2.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem2.Text = "Voucher:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(79, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.TXT_INVOICE
        Me.LayoutControlItem3.Location = New System.Drawing.Point(557, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlItem3.OptionsTableLayoutItem.RowIndex = 1
        Me.LayoutControlItem3.Size = New System.Drawing.Size(184, 28)
        Me.LayoutControlItem3.Text = "Invoice No:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(79, 17)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TXT_INV_DT
        Me.LayoutControlItem6.Location = New System.Drawing.Point(741, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.OptionsTableLayoutItem.RowIndex = 2
        Me.LayoutControlItem6.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem6.Text = "Date:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(79, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.CMB_INVTYPE
        Me.LayoutControlItem7.Location = New System.Drawing.Point(924, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlItem7.OptionsTableLayoutItem.RowIndex = 3
        Me.LayoutControlItem7.Size = New System.Drawing.Size(218, 28)
        Me.LayoutControlItem7.Text = "Invoice Type:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(79, 17)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.SLOOKUP_SHIPTO
        Me.LayoutControlItem5.Location = New System.Drawing.Point(374, 28)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.OptionsTableLayoutItem.RowIndex = 3
        Me.LayoutControlItem5.Size = New System.Drawing.Size(367, 28)
        Me.LayoutControlItem5.Text = "Shipping to:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(79, 17)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(924, 28)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(218, 28)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.TXT_HSNCODE
        Me.LayoutControlItem12.Location = New System.Drawing.Point(741, 28)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(183, 28)
        Me.LayoutControlItem12.Text = "HSN Code:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(79, 17)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.FLX_ENTRY
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 88)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(1142, 326)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.FLX_TOTAL
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 414)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(1142, 109)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'STYLE_CTRL
        '
        Me.STYLE_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.Appearance.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.STYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.LayoutControl1)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.LayoutControlGroup1
        Me.LayoutControl2.Size = New System.Drawing.Size(1160, 541)
        Me.LayoutControl2.TabIndex = 5
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1160, 541)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.LayoutControl1
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(1152, 533)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'XtraMillGP
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1160, 541)
        Me.Controls.Add(Me.LayoutControl2)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.IconOptions.Icon = CType(resources.GetObject("XtraMillGP.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "XtraMillGP"
        Me.Text = "XtraForm1"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.FLX_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ENTRY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_HSNCODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_COLL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_INVTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INV_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INV_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INVOICE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SLOOKUP_SHIPTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SLOOKUP_SHIPTOView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SLOOKUP_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRCH_PARTYView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SLOOKUP_BOOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SRCH_BOOKView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SLOOKUP_BOOK As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents STYLE_CTRL As DevExpress.XtraEditors.StyleController
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SRCH_BOOKView As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents SLOOKUP_PARTY As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SRCH_PARTYView As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tvcol_book_acname As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_acname As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_address As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_city As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_phone As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_party_balance As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents SLOOKUP_SHIPTO As DevExpress.XtraEditors.SearchLookUpEdit
    Friend WithEvents SLOOKUP_SHIPTOView As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents tvcol_shipto_acname As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_shipto_address As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents tvcol_shipto_city As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tvcol_shipto_phone As DevExpress.XtraGrid.Columns.TileViewColumn
    Friend WithEvents TXT_INV_DT As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TXT_INVOICE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_VHNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_INVTYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LNK_INWARDS As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents IMG_COLL As DevExpress.Utils.ImageCollection
    Friend WithEvents LNK_PENDINGLST As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LNK_INVLIST As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_HSNCODE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_ENTRY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
End Class
