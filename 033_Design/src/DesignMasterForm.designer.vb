<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignMasterForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DesignMasterForm))
        Me.gpBox = New System.Windows.Forms.GroupBox()
        Me.txtStock = New C1.Win.C1Input.C1NumericEdit()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CMB_FAB_TYPE = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TXT_HNDW_CST = New C1.Win.C1Input.C1NumericEdit()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TXT_MIS_CST = New C1.Win.C1Input.C1NumericEdit()
        Me.TXT_STICH_CST = New C1.Win.C1Input.C1NumericEdit()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TXT_MARGIN = New C1.Win.C1Input.C1NumericEdit()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TXT_ITEMRATE = New C1.Win.C1Input.C1NumericEdit()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TXT_ACCOUNT = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CMB_DUPTACLR = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CMB_BTMCLR = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CMB_TOPCLR = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.numEdtCost = New C1.Win.C1Input.C1NumericEdit()
        Me.cmbCatType = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_work = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_dType = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_bartag = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_desc = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_per = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.num_rate = New C1.Win.C1Input.C1NumericEdit()
        Me.txt_imgpath = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.cmb_dno = New System.Windows.Forms.ComboBox()
        Me.numedt_pack = New C1.Win.C1Input.C1NumericEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.numedt_cut = New C1.Win.C1Input.C1NumericEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_item = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.picdesgn = New System.Windows.Forms.PictureBox()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.errProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btn_delete = New System.Windows.Forms.Button()
        Me.gpBox.SuspendLayout()
        CType(Me.txtStock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_HNDW_CST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MIS_CST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STICH_CST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MARGIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ITEMRATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEdtCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_rate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numedt_pack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numedt_cut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picdesgn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpBox
        '
        Me.gpBox.Controls.Add(Me.txtStock)
        Me.gpBox.Controls.Add(Me.Label24)
        Me.gpBox.Controls.Add(Me.CMB_FAB_TYPE)
        Me.gpBox.Controls.Add(Me.Label23)
        Me.gpBox.Controls.Add(Me.TXT_HNDW_CST)
        Me.gpBox.Controls.Add(Me.Label22)
        Me.gpBox.Controls.Add(Me.TXT_MIS_CST)
        Me.gpBox.Controls.Add(Me.TXT_STICH_CST)
        Me.gpBox.Controls.Add(Me.Label21)
        Me.gpBox.Controls.Add(Me.Label6)
        Me.gpBox.Controls.Add(Me.TXT_MARGIN)
        Me.gpBox.Controls.Add(Me.Label20)
        Me.gpBox.Controls.Add(Me.TXT_ITEMRATE)
        Me.gpBox.Controls.Add(Me.Label19)
        Me.gpBox.Controls.Add(Me.Label18)
        Me.gpBox.Controls.Add(Me.TXT_ACCOUNT)
        Me.gpBox.Controls.Add(Me.Label17)
        Me.gpBox.Controls.Add(Me.CMB_DUPTACLR)
        Me.gpBox.Controls.Add(Me.Label16)
        Me.gpBox.Controls.Add(Me.CMB_BTMCLR)
        Me.gpBox.Controls.Add(Me.Label15)
        Me.gpBox.Controls.Add(Me.CMB_TOPCLR)
        Me.gpBox.Controls.Add(Me.Label14)
        Me.gpBox.Controls.Add(Me.Label13)
        Me.gpBox.Controls.Add(Me.numEdtCost)
        Me.gpBox.Controls.Add(Me.cmbCatType)
        Me.gpBox.Controls.Add(Me.Label12)
        Me.gpBox.Controls.Add(Me.txt_work)
        Me.gpBox.Controls.Add(Me.Label11)
        Me.gpBox.Controls.Add(Me.txt_dType)
        Me.gpBox.Controls.Add(Me.Label10)
        Me.gpBox.Controls.Add(Me.txt_bartag)
        Me.gpBox.Controls.Add(Me.Label9)
        Me.gpBox.Controls.Add(Me.txt_desc)
        Me.gpBox.Controls.Add(Me.Label8)
        Me.gpBox.Controls.Add(Me.cmb_per)
        Me.gpBox.Controls.Add(Me.Label7)
        Me.gpBox.Controls.Add(Me.num_rate)
        Me.gpBox.Controls.Add(Me.txt_imgpath)
        Me.gpBox.Controls.Add(Me.Label5)
        Me.gpBox.Controls.Add(Me.btn_browse)
        Me.gpBox.Controls.Add(Me.cmb_dno)
        Me.gpBox.Controls.Add(Me.numedt_pack)
        Me.gpBox.Controls.Add(Me.Label4)
        Me.gpBox.Controls.Add(Me.numedt_cut)
        Me.gpBox.Controls.Add(Me.Label3)
        Me.gpBox.Controls.Add(Me.cmb_item)
        Me.gpBox.Controls.Add(Me.Label2)
        Me.gpBox.Controls.Add(Me.Label1)
        Me.gpBox.Location = New System.Drawing.Point(6, 2)
        Me.gpBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpBox.Name = "gpBox"
        Me.gpBox.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gpBox.Size = New System.Drawing.Size(447, 505)
        Me.gpBox.TabIndex = 0
        Me.gpBox.TabStop = False
        Me.gpBox.Text = "Data"
        '
        'txtStock
        '
        Me.txtStock.DataType = GetType(Short)
        Me.txtStock.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.txtStock.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtStock.DisplayFormat.NullText = "1"
        Me.txtStock.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.txtStock.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txtStock.EditFormat.NullText = "1"
        Me.txtStock.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txtStock.Location = New System.Drawing.Point(340, 311)
        Me.txtStock.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtStock.Name = "txtStock"
        Me.txtStock.NullText = "1"
        Me.txtStock.Size = New System.Drawing.Size(102, 21)
        Me.txtStock.TabIndex = 17
        Me.txtStock.TabStop = False
        Me.txtStock.Tag = Nothing
        Me.txtStock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStock.Value = CType(0, Short)
        Me.txtStock.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(263, 314)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(49, 16)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "Stock:"
        '
        'CMB_FAB_TYPE
        '
        Me.CMB_FAB_TYPE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_FAB_TYPE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_FAB_TYPE.FormattingEnabled = True
        Me.CMB_FAB_TYPE.Location = New System.Drawing.Point(169, 339)
        Me.CMB_FAB_TYPE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CMB_FAB_TYPE.Name = "CMB_FAB_TYPE"
        Me.CMB_FAB_TYPE.Size = New System.Drawing.Size(272, 24)
        Me.CMB_FAB_TYPE.TabIndex = 18
        Me.CMB_FAB_TYPE.Tag = "0"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(7, 342)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 16)
        Me.Label23.TabIndex = 42
        Me.Label23.Text = "Fabric Type:"
        '
        'TXT_HNDW_CST
        '
        Me.TXT_HNDW_CST.DataType = GetType(Double)
        Me.TXT_HNDW_CST.DisplayFormat.CustomFormat = "##0.000"
        Me.TXT_HNDW_CST.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_HNDW_CST.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_HNDW_CST.DisplayFormat.NullText = "0"
        Me.TXT_HNDW_CST.EditFormat.CustomFormat = "##0.000"
        Me.TXT_HNDW_CST.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_HNDW_CST.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_HNDW_CST.EditFormat.NullText = "0"
        Me.TXT_HNDW_CST.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_HNDW_CST.Location = New System.Drawing.Point(170, 259)
        Me.TXT_HNDW_CST.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_HNDW_CST.Name = "TXT_HNDW_CST"
        Me.TXT_HNDW_CST.NullText = "0"
        Me.TXT_HNDW_CST.Size = New System.Drawing.Size(87, 21)
        Me.TXT_HNDW_CST.TabIndex = 13
        Me.TXT_HNDW_CST.Tag = Nothing
        Me.TXT_HNDW_CST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_HNDW_CST.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 262)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(99, 16)
        Me.Label22.TabIndex = 39
        Me.Label22.Text = "Handwork Cost:"
        '
        'TXT_MIS_CST
        '
        Me.TXT_MIS_CST.DataType = GetType(Double)
        Me.TXT_MIS_CST.DisplayFormat.CustomFormat = "##0.000"
        Me.TXT_MIS_CST.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_MIS_CST.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_MIS_CST.DisplayFormat.NullText = "0"
        Me.TXT_MIS_CST.EditFormat.CustomFormat = "##0.000"
        Me.TXT_MIS_CST.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_MIS_CST.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_MIS_CST.EditFormat.NullText = "0"
        Me.TXT_MIS_CST.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_MIS_CST.Location = New System.Drawing.Point(340, 233)
        Me.TXT_MIS_CST.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_MIS_CST.Name = "TXT_MIS_CST"
        Me.TXT_MIS_CST.NullText = "0"
        Me.TXT_MIS_CST.Size = New System.Drawing.Size(102, 21)
        Me.TXT_MIS_CST.TabIndex = 12
        Me.TXT_MIS_CST.Tag = Nothing
        Me.TXT_MIS_CST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_MIS_CST.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'TXT_STICH_CST
        '
        Me.TXT_STICH_CST.DataType = GetType(Double)
        Me.TXT_STICH_CST.DisplayFormat.CustomFormat = "##0.000"
        Me.TXT_STICH_CST.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_STICH_CST.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_STICH_CST.DisplayFormat.NullText = "0"
        Me.TXT_STICH_CST.EditFormat.CustomFormat = "##0.000"
        Me.TXT_STICH_CST.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_STICH_CST.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_STICH_CST.EditFormat.NullText = "0"
        Me.TXT_STICH_CST.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_STICH_CST.Location = New System.Drawing.Point(170, 233)
        Me.TXT_STICH_CST.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_STICH_CST.Name = "TXT_STICH_CST"
        Me.TXT_STICH_CST.NullText = "0"
        Me.TXT_STICH_CST.Size = New System.Drawing.Size(87, 21)
        Me.TXT_STICH_CST.TabIndex = 11
        Me.TXT_STICH_CST.Tag = Nothing
        Me.TXT_STICH_CST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_STICH_CST.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(263, 236)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 16)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "Misc. Cost:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 236)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 16)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Stiching Cost:"
        '
        'TXT_MARGIN
        '
        Me.TXT_MARGIN.DataType = GetType(Double)
        Me.TXT_MARGIN.DisplayFormat.CustomFormat = "##0.000"
        Me.TXT_MARGIN.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_MARGIN.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_MARGIN.DisplayFormat.NullText = "0"
        Me.TXT_MARGIN.EditFormat.CustomFormat = "##0.000"
        Me.TXT_MARGIN.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_MARGIN.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_MARGIN.EditFormat.NullText = "0"
        Me.TXT_MARGIN.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_MARGIN.Location = New System.Drawing.Point(340, 207)
        Me.TXT_MARGIN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_MARGIN.Name = "TXT_MARGIN"
        Me.TXT_MARGIN.NullText = "0"
        Me.TXT_MARGIN.Size = New System.Drawing.Size(102, 21)
        Me.TXT_MARGIN.TabIndex = 10
        Me.TXT_MARGIN.Tag = Nothing
        Me.TXT_MARGIN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_MARGIN.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(263, 210)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(73, 16)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Margin (%)"
        '
        'TXT_ITEMRATE
        '
        Me.TXT_ITEMRATE.DataType = GetType(Double)
        Me.TXT_ITEMRATE.DisplayFormat.CustomFormat = "##0.000"
        Me.TXT_ITEMRATE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_ITEMRATE.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_ITEMRATE.DisplayFormat.NullText = "0"
        Me.TXT_ITEMRATE.EditFormat.CustomFormat = "##0.000"
        Me.TXT_ITEMRATE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_ITEMRATE.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_ITEMRATE.EditFormat.NullText = "0"
        Me.TXT_ITEMRATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_ITEMRATE.Location = New System.Drawing.Point(170, 207)
        Me.TXT_ITEMRATE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_ITEMRATE.Name = "TXT_ITEMRATE"
        Me.TXT_ITEMRATE.NullText = "0"
        Me.TXT_ITEMRATE.Size = New System.Drawing.Size(87, 21)
        Me.TXT_ITEMRATE.TabIndex = 9
        Me.TXT_ITEMRATE.Tag = Nothing
        Me.TXT_ITEMRATE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_ITEMRATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 210)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 16)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "Fabrics Rate:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(263, 288)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 16)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "Sale Rate:"
        '
        'TXT_ACCOUNT
        '
        Me.TXT_ACCOUNT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ACCOUNT.Location = New System.Drawing.Point(170, 448)
        Me.TXT_ACCOUNT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_ACCOUNT.MaxLength = 12
        Me.TXT_ACCOUNT.Name = "TXT_ACCOUNT"
        Me.TXT_ACCOUNT.Size = New System.Drawing.Size(272, 23)
        Me.TXT_ACCOUNT.TabIndex = 22
        Me.TXT_ACCOUNT.Tag = "0"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 451)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(89, 16)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Worker/Party:"
        '
        'CMB_DUPTACLR
        '
        Me.CMB_DUPTACLR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_DUPTACLR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_DUPTACLR.FormattingEnabled = True
        Me.CMB_DUPTACLR.Location = New System.Drawing.Point(170, 421)
        Me.CMB_DUPTACLR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CMB_DUPTACLR.Name = "CMB_DUPTACLR"
        Me.CMB_DUPTACLR.Size = New System.Drawing.Size(272, 24)
        Me.CMB_DUPTACLR.TabIndex = 21
        Me.CMB_DUPTACLR.Tag = "0"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 424)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(138, 16)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Dupatta Colour/Fabric:"
        '
        'CMB_BTMCLR
        '
        Me.CMB_BTMCLR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_BTMCLR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_BTMCLR.FormattingEnabled = True
        Me.CMB_BTMCLR.Location = New System.Drawing.Point(170, 394)
        Me.CMB_BTMCLR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CMB_BTMCLR.Name = "CMB_BTMCLR"
        Me.CMB_BTMCLR.Size = New System.Drawing.Size(272, 24)
        Me.CMB_BTMCLR.TabIndex = 20
        Me.CMB_BTMCLR.Tag = "0"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 397)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 16)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "Bottom Colour:"
        '
        'CMB_TOPCLR
        '
        Me.CMB_TOPCLR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CMB_TOPCLR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMB_TOPCLR.FormattingEnabled = True
        Me.CMB_TOPCLR.Location = New System.Drawing.Point(170, 367)
        Me.CMB_TOPCLR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CMB_TOPCLR.Name = "CMB_TOPCLR"
        Me.CMB_TOPCLR.Size = New System.Drawing.Size(272, 24)
        Me.CMB_TOPCLR.TabIndex = 19
        Me.CMB_TOPCLR.Tag = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 370)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(101, 16)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Top Colour/Jari:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 288)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 16)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Cost/Work Rate:"
        '
        'numEdtCost
        '
        Me.numEdtCost.DataType = GetType(Double)
        Me.numEdtCost.DisplayFormat.CustomFormat = "###0.000"
        Me.numEdtCost.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numEdtCost.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numEdtCost.DisplayFormat.NullText = "0"
        Me.numEdtCost.EditFormat.CustomFormat = "###0.000"
        Me.numEdtCost.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numEdtCost.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numEdtCost.EditFormat.NullText = "0"
        Me.numEdtCost.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.numEdtCost.Location = New System.Drawing.Point(170, 285)
        Me.numEdtCost.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.numEdtCost.Name = "numEdtCost"
        Me.numEdtCost.NullText = "0"
        Me.numEdtCost.Size = New System.Drawing.Size(87, 21)
        Me.numEdtCost.TabIndex = 14
        Me.numEdtCost.Tag = Nothing
        Me.numEdtCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numEdtCost.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'cmbCatType
        '
        Me.cmbCatType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCatType.FormattingEnabled = True
        Me.cmbCatType.Items.AddRange(New Object() {"", "SAREE", "DRESS"})
        Me.cmbCatType.Location = New System.Drawing.Point(170, 21)
        Me.cmbCatType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbCatType.MaxDropDownItems = 10
        Me.cmbCatType.Name = "cmbCatType"
        Me.cmbCatType.Size = New System.Drawing.Size(272, 24)
        Me.cmbCatType.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 16)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Catalogue Type:"
        '
        'txt_work
        '
        Me.txt_work.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_work.Location = New System.Drawing.Point(324, 103)
        Me.txt_work.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_work.MaxLength = 75
        Me.txt_work.Name = "txt_work"
        Me.txt_work.Size = New System.Drawing.Size(118, 23)
        Me.txt_work.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(277, 106)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 16)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Work:"
        '
        'txt_dType
        '
        Me.txt_dType.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_dType.Location = New System.Drawing.Point(170, 103)
        Me.txt_dType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_dType.MaxLength = 75
        Me.txt_dType.Name = "txt_dType"
        Me.txt_dType.Size = New System.Drawing.Size(102, 23)
        Me.txt_dType.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 16)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Type:"
        '
        'txt_bartag
        '
        Me.txt_bartag.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_bartag.Location = New System.Drawing.Point(170, 154)
        Me.txt_bartag.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_bartag.MaxLength = 12
        Me.txt_bartag.Name = "txt_bartag"
        Me.txt_bartag.Size = New System.Drawing.Size(272, 23)
        Me.txt_bartag.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 157)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(161, 16)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Barcode Tag/Party Design:"
        '
        'txt_desc
        '
        Me.txt_desc.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_desc.Location = New System.Drawing.Point(170, 128)
        Me.txt_desc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_desc.MaxLength = 40
        Me.txt_desc.Name = "txt_desc"
        Me.txt_desc.Size = New System.Drawing.Size(272, 23)
        Me.txt_desc.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 131)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 16)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Description:"
        '
        'cmb_per
        '
        Me.cmb_per.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_per.FormattingEnabled = True
        Me.cmb_per.Items.AddRange(New Object() {"PIECES", "MTRS"})
        Me.cmb_per.Location = New System.Drawing.Point(170, 311)
        Me.cmb_per.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_per.Name = "cmb_per"
        Me.cmb_per.Size = New System.Drawing.Size(87, 24)
        Me.cmb_per.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 314)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "PER:"
        '
        'num_rate
        '
        Me.num_rate.DataType = GetType(Double)
        Me.num_rate.DisplayFormat.CustomFormat = "###0.000"
        Me.num_rate.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.num_rate.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.num_rate.DisplayFormat.NullText = "0"
        Me.num_rate.EditFormat.CustomFormat = "###0.000"
        Me.num_rate.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.num_rate.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.num_rate.EditFormat.NullText = "0"
        Me.num_rate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.num_rate.Location = New System.Drawing.Point(340, 285)
        Me.num_rate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.num_rate.Name = "num_rate"
        Me.num_rate.NullText = "0"
        Me.num_rate.Size = New System.Drawing.Size(102, 21)
        Me.num_rate.TabIndex = 15
        Me.num_rate.Tag = Nothing
        Me.num_rate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_rate.Value = 0.0R
        Me.num_rate.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'txt_imgpath
        '
        Me.txt_imgpath.BackColor = System.Drawing.Color.White
        Me.txt_imgpath.Location = New System.Drawing.Point(170, 476)
        Me.txt_imgpath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_imgpath.Name = "txt_imgpath"
        Me.txt_imgpath.ReadOnly = True
        Me.txt_imgpath.Size = New System.Drawing.Size(229, 23)
        Me.txt_imgpath.TabIndex = 23
        Me.txt_imgpath.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 480)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Image:"
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(405, 474)
        Me.btn_browse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(37, 26)
        Me.btn_browse.TabIndex = 24
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'cmb_dno
        '
        Me.cmb_dno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_dno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_dno.FormattingEnabled = True
        Me.cmb_dno.Location = New System.Drawing.Point(170, 76)
        Me.cmb_dno.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_dno.MaxDropDownItems = 10
        Me.cmb_dno.MaxLength = 20
        Me.cmb_dno.Name = "cmb_dno"
        Me.cmb_dno.Size = New System.Drawing.Size(272, 24)
        Me.cmb_dno.TabIndex = 2
        '
        'numedt_pack
        '
        Me.numedt_pack.DataType = GetType(Short)
        Me.numedt_pack.DisplayFormat.CustomFormat = "##0"
        Me.numedt_pack.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numedt_pack.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numedt_pack.DisplayFormat.NullText = "1"
        Me.numedt_pack.EditFormat.CustomFormat = "##0"
        Me.numedt_pack.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numedt_pack.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numedt_pack.EditFormat.NullText = "1"
        Me.numedt_pack.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.numedt_pack.Location = New System.Drawing.Point(340, 181)
        Me.numedt_pack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.numedt_pack.Name = "numedt_pack"
        Me.numedt_pack.NullText = "1"
        Me.numedt_pack.Size = New System.Drawing.Size(102, 21)
        Me.numedt_pack.TabIndex = 8
        Me.numedt_pack.Tag = Nothing
        Me.numedt_pack.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numedt_pack.Value = CType(1, Short)
        Me.numedt_pack.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(263, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Match/Pack:"
        '
        'numedt_cut
        '
        Me.numedt_cut.DataType = GetType(Double)
        Me.numedt_cut.DisplayFormat.CustomFormat = "##0.000"
        Me.numedt_cut.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numedt_cut.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numedt_cut.DisplayFormat.NullText = "0"
        Me.numedt_cut.EditFormat.CustomFormat = "##0.000"
        Me.numedt_cut.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.numedt_cut.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numedt_cut.EditFormat.NullText = "0"
        Me.numedt_cut.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.numedt_cut.Location = New System.Drawing.Point(170, 181)
        Me.numedt_cut.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.numedt_cut.Name = "numedt_cut"
        Me.numedt_cut.NullText = "0"
        Me.numedt_cut.Size = New System.Drawing.Size(87, 21)
        Me.numedt_cut.TabIndex = 7
        Me.numedt_cut.Tag = Nothing
        Me.numedt_cut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numedt_cut.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Cut:"
        '
        'cmb_item
        '
        Me.cmb_item.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_item.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_item.FormattingEnabled = True
        Me.cmb_item.Location = New System.Drawing.Point(170, 49)
        Me.cmb_item.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_item.MaxDropDownItems = 10
        Me.cmb_item.Name = "cmb_item"
        Me.cmb_item.Size = New System.Drawing.Size(272, 24)
        Me.cmb_item.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Item/Quality:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Design Number:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.picdesgn)
        Me.GroupBox1.Location = New System.Drawing.Point(457, 2)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(396, 467)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Design Image"
        '
        'picdesgn
        '
        Me.picdesgn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picdesgn.Location = New System.Drawing.Point(3, 20)
        Me.picdesgn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picdesgn.Name = "picdesgn"
        Me.picdesgn.Size = New System.Drawing.Size(390, 443)
        Me.picdesgn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picdesgn.TabIndex = 0
        Me.picdesgn.TabStop = False
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(740, 473)
        Me.btn_close.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(114, 34)
        Me.btn_close.TabIndex = 2
        Me.btn_close.Text = "Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(605, 473)
        Me.btn_Save.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(129, 34)
        Me.btn_Save.TabIndex = 1
        Me.btn_Save.Text = "Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'errProvdr
        '
        Me.errProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.errProvdr.ContainerControl = Me
        '
        'btn_delete
        '
        Me.btn_delete.Location = New System.Drawing.Point(480, 473)
        Me.btn_delete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(119, 34)
        Me.btn_delete.TabIndex = 3
        Me.btn_delete.Text = "Delete [Ctrl+Del]"
        Me.btn_delete.UseVisualStyleBackColor = True
        '
        'DesignMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(858, 510)
        Me.Controls.Add(Me.btn_delete)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gpBox)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DesignMasterForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DesigrMastrFrm"
        Me.gpBox.ResumeLayout(False)
        Me.gpBox.PerformLayout()
        CType(Me.txtStock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_HNDW_CST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MIS_CST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STICH_CST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MARGIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ITEMRATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEdtCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_rate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numedt_pack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numedt_cut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.picdesgn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gpBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picdesgn As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_item As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numedt_cut As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents numedt_pack As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_dno As System.Windows.Forms.ComboBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_imgpath As System.Windows.Forms.TextBox
    Friend WithEvents num_rate As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents cmb_per As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents errProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents txt_desc As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btn_delete As System.Windows.Forms.Button
    Friend WithEvents txt_bartag As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_dType As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_work As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbCatType As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents numEdtCost As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CMB_BTMCLR As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CMB_TOPCLR As System.Windows.Forms.ComboBox
    Friend WithEvents CMB_DUPTACLR As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TXT_ACCOUNT As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TXT_ITEMRATE As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TXT_MARGIN As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TXT_MIS_CST As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents TXT_STICH_CST As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TXT_HNDW_CST As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CMB_FAB_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtStock As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label24 As Label
End Class
