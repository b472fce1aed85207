<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CartonForm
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
        Me.cmb_Denier = New System.Windows.Forms.ComboBox()
        Me.cmb_Colour = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TXT_PRO_VHNO = New C1.Win.C1Input.C1NumericEdit()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CHK_WOFF = New System.Windows.Forms.CheckBox()
        Me.TXT_ACCOUNT = New DevExpress.XtraEditors.TextEdit()
        Me.txtlotno = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NumEdtTareWght = New C1.Win.C1Input.C1NumericEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumEdtCartWght = New C1.Win.C1Input.C1NumericEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_boxNo = New System.Windows.Forms.ComboBox()
        Me.NumEditNetKgs = New C1.Win.C1Input.C1NumericEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumEditTareKg = New C1.Win.C1Input.C1NumericEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_colorno = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NumEdtGrsWeg = New C1.Win.C1Input.C1NumericEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumEdtUnits = New C1.Win.C1Input.C1NumericEdit()
        Me.lbl_Units = New System.Windows.Forms.Label()
        Me.txtmsk_chDate = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_chDate = New System.Windows.Forms.Label()
        Me.btn_Refresh = New System.Windows.Forms.Button()
        Me.btn_DenierSave = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TXT_PRO_VHNO,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.TXT_ACCOUNT.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumEdtTareWght,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumEdtCartWght,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumEditNetKgs,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumEditTareKg,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumEdtGrsWeg,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumEdtUnits,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.ErrProvdr,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'cmb_Denier
        '
        Me.cmb_Denier.FormattingEnabled = true
        Me.cmb_Denier.Location = New System.Drawing.Point(95, 47)
        Me.cmb_Denier.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb_Denier.Name = "cmb_Denier"
        Me.cmb_Denier.Size = New System.Drawing.Size(304, 24)
        Me.cmb_Denier.TabIndex = 2
        '
        'cmb_Colour
        '
        Me.cmb_Colour.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_Colour.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_Colour.Location = New System.Drawing.Point(370, 100)
        Me.cmb_Colour.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb_Colour.Name = "cmb_Colour"
        Me.cmb_Colour.Size = New System.Drawing.Size(248, 24)
        Me.cmb_Colour.TabIndex = 6
        Me.cmb_Colour.Tag = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(288, 103)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 16)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Colour:"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(3, 50)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Denier:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TXT_PRO_VHNO)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.CHK_WOFF)
        Me.GroupBox1.Controls.Add(Me.TXT_ACCOUNT)
        Me.GroupBox1.Controls.Add(Me.txtlotno)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.NumEdtTareWght)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.NumEdtCartWght)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmb_boxNo)
        Me.GroupBox1.Controls.Add(Me.NumEditNetKgs)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.NumEditTareKg)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_colorno)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.NumEdtGrsWeg)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.NumEdtUnits)
        Me.GroupBox1.Controls.Add(Me.lbl_Units)
        Me.GroupBox1.Controls.Add(Me.txtmsk_chDate)
        Me.GroupBox1.Controls.Add(Me.lbl_chDate)
        Me.GroupBox1.Controls.Add(Me.cmb_Denier)
        Me.GroupBox1.Controls.Add(Me.cmb_Colour)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(626, 236)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Carton Entry"
        '
        'TXT_PRO_VHNO
        '
        Me.TXT_PRO_VHNO.DataType = GetType(Double)
        Me.TXT_PRO_VHNO.DisplayFormat.CustomFormat = "######0"
        Me.TXT_PRO_VHNO.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_PRO_VHNO.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_PRO_VHNO.DisplayFormat.NullText = "0"
        Me.TXT_PRO_VHNO.EditFormat.CustomFormat = "######0"
        Me.TXT_PRO_VHNO.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.TXT_PRO_VHNO.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_PRO_VHNO.EditFormat.NullText = "0"
        Me.TXT_PRO_VHNO.Location = New System.Drawing.Point(509, 47)
        Me.TXT_PRO_VHNO.Margin = New System.Windows.Forms.Padding(4)
        Me.TXT_PRO_VHNO.Name = "TXT_PRO_VHNO"
        Me.TXT_PRO_VHNO.NullText = "0"
        Me.TXT_PRO_VHNO.Size = New System.Drawing.Size(109, 23)
        Me.TXT_PRO_VHNO.TabIndex = 3
        Me.TXT_PRO_VHNO.Tag = Nothing
        Me.TXT_PRO_VHNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_PRO_VHNO.Value = 0R
        Me.TXT_PRO_VHNO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.TXT_PRO_VHNO.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(407, 50)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 16)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Prod. Voucher:"
        '
        'CHK_WOFF
        '
        Me.CHK_WOFF.AutoSize = true
        Me.CHK_WOFF.Location = New System.Drawing.Point(291, 208)
        Me.CHK_WOFF.Name = "CHK_WOFF"
        Me.CHK_WOFF.Size = New System.Drawing.Size(79, 20)
        Me.CHK_WOFF.TabIndex = 14
        Me.CHK_WOFF.TabStop = false
        Me.CHK_WOFF.Text = "&Write Off"
        Me.CHK_WOFF.UseVisualStyleBackColor = true
        '
        'TXT_ACCOUNT
        '
        Me.TXT_ACCOUNT.EnterMoveNextControl = true
        Me.TXT_ACCOUNT.Location = New System.Drawing.Point(95, 74)
        Me.TXT_ACCOUNT.Name = "TXT_ACCOUNT"
        Me.TXT_ACCOUNT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TXT_ACCOUNT.Properties.Appearance.Options.UseFont = true
        Me.TXT_ACCOUNT.Size = New System.Drawing.Size(523, 22)
        Me.TXT_ACCOUNT.TabIndex = 4
        Me.TXT_ACCOUNT.Tag = "0"
        '
        'txtlotno
        '
        Me.txtlotno.Location = New System.Drawing.Point(95, 127)
        Me.txtlotno.Name = "txtlotno"
        Me.txtlotno.Size = New System.Drawing.Size(109, 23)
        Me.txtlotno.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(3, 77)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 16)
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "Party:"
        '
        'NumEdtTareWght
        '
        Me.NumEdtTareWght.DataType = GetType(Double)
        Me.NumEdtTareWght.DisplayFormat.CustomFormat = "#########0.000"
        Me.NumEdtTareWght.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtTareWght.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtTareWght.DisplayFormat.NullText = "0"
        Me.NumEdtTareWght.EditFormat.CustomFormat = "#########0.000"
        Me.NumEdtTareWght.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtTareWght.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtTareWght.EditFormat.NullText = "0"
        Me.NumEdtTareWght.Location = New System.Drawing.Point(370, 180)
        Me.NumEdtTareWght.Margin = New System.Windows.Forms.Padding(4)
        Me.NumEdtTareWght.Name = "NumEdtTareWght"
        Me.NumEdtTareWght.NullText = "0"
        Me.NumEdtTareWght.Size = New System.Drawing.Size(248, 23)
        Me.NumEdtTareWght.TabIndex = 12
        Me.NumEdtTareWght.Tag = Nothing
        Me.NumEdtTareWght.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtTareWght.Value = 90R
        Me.NumEdtTareWght.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtTareWght.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(288, 183)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 16)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Tare Wght:"
        '
        'NumEdtCartWght
        '
        Me.NumEdtCartWght.DataType = GetType(Double)
        Me.NumEdtCartWght.DisplayFormat.CustomFormat = "#########0.000"
        Me.NumEdtCartWght.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtCartWght.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtCartWght.DisplayFormat.NullText = "0"
        Me.NumEdtCartWght.EditFormat.CustomFormat = "#########0.000"
        Me.NumEdtCartWght.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtCartWght.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtCartWght.EditFormat.NullText = "0"
        Me.NumEdtCartWght.Location = New System.Drawing.Point(370, 154)
        Me.NumEdtCartWght.Margin = New System.Windows.Forms.Padding(4)
        Me.NumEdtCartWght.Name = "NumEdtCartWght"
        Me.NumEdtCartWght.NullText = "0"
        Me.NumEdtCartWght.Size = New System.Drawing.Size(248, 23)
        Me.NumEdtCartWght.TabIndex = 10
        Me.NumEdtCartWght.Tag = Nothing
        Me.NumEdtCartWght.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtCartWght.Value = 0R
        Me.NumEdtCartWght.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtCartWght.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(288, 157)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 16)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Cart Wght:"
        '
        'cmb_boxNo
        '
        Me.cmb_boxNo.FormattingEnabled = true
        Me.cmb_boxNo.Location = New System.Drawing.Point(95, 20)
        Me.cmb_boxNo.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb_boxNo.Name = "cmb_boxNo"
        Me.cmb_boxNo.Size = New System.Drawing.Size(109, 24)
        Me.cmb_boxNo.TabIndex = 0
        '
        'NumEditNetKgs
        '
        Me.NumEditNetKgs.DataType = GetType(Double)
        Me.NumEditNetKgs.DisplayFormat.CustomFormat = "#########0.000"
        Me.NumEditNetKgs.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEditNetKgs.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEditNetKgs.DisplayFormat.NullText = "0"
        Me.NumEditNetKgs.EditFormat.CustomFormat = "#########0.000"
        Me.NumEditNetKgs.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEditNetKgs.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEditNetKgs.EditFormat.NullText = "0"
        Me.NumEditNetKgs.Location = New System.Drawing.Point(95, 206)
        Me.NumEditNetKgs.Margin = New System.Windows.Forms.Padding(4)
        Me.NumEditNetKgs.Name = "NumEditNetKgs"
        Me.NumEditNetKgs.NullText = "0"
        Me.NumEditNetKgs.Size = New System.Drawing.Size(109, 23)
        Me.NumEditNetKgs.TabIndex = 13
        Me.NumEditNetKgs.Tag = Nothing
        Me.NumEditNetKgs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEditNetKgs.Value = 0R
        Me.NumEditNetKgs.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEditNetKgs.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(3, 209)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Net Kgs:"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(3, 130)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 16)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Lot No.:"
        '
        'NumEditTareKg
        '
        Me.NumEditTareKg.DataType = GetType(Double)
        Me.NumEditTareKg.DisplayFormat.CustomFormat = "#########0.000"
        Me.NumEditTareKg.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEditTareKg.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEditTareKg.DisplayFormat.NullText = "0"
        Me.NumEditTareKg.EditFormat.CustomFormat = "#########0.000"
        Me.NumEditTareKg.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEditTareKg.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEditTareKg.EditFormat.NullText = "0"
        Me.NumEditTareKg.Location = New System.Drawing.Point(95, 180)
        Me.NumEditTareKg.Margin = New System.Windows.Forms.Padding(4)
        Me.NumEditTareKg.Name = "NumEditTareKg"
        Me.NumEditTareKg.NullText = "0"
        Me.NumEditTareKg.Size = New System.Drawing.Size(109, 23)
        Me.NumEditTareKg.TabIndex = 11
        Me.NumEditTareKg.Tag = Nothing
        Me.NumEditTareKg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEditTareKg.Value = 0R
        Me.NumEditTareKg.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEditTareKg.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(3, 183)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Tare Kgs:"
        '
        'txt_colorno
        '
        Me.txt_colorno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_colorno.Location = New System.Drawing.Point(370, 127)
        Me.txt_colorno.Margin = New System.Windows.Forms.Padding(4)
        Me.txt_colorno.MaxLength = 15
        Me.txt_colorno.Name = "txt_colorno"
        Me.txt_colorno.Size = New System.Drawing.Size(248, 23)
        Me.txt_colorno.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = true
        Me.Label15.Location = New System.Drawing.Point(288, 130)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 16)
        Me.Label15.TabIndex = 37
        Me.Label15.Text = "Shade No.:"
        '
        'Label13
        '
        Me.Label13.AutoSize = true
        Me.Label13.Location = New System.Drawing.Point(3, 24)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 36
        Me.Label13.Text = "Box No.:"
        '
        'NumEdtGrsWeg
        '
        Me.NumEdtGrsWeg.DataType = GetType(Double)
        Me.NumEdtGrsWeg.DisplayFormat.CustomFormat = "#########0.000"
        Me.NumEdtGrsWeg.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtGrsWeg.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtGrsWeg.DisplayFormat.NullText = "0"
        Me.NumEdtGrsWeg.EditFormat.CustomFormat = "#########0.000"
        Me.NumEdtGrsWeg.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtGrsWeg.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtGrsWeg.EditFormat.NullText = "0"
        Me.NumEdtGrsWeg.Location = New System.Drawing.Point(95, 154)
        Me.NumEdtGrsWeg.Margin = New System.Windows.Forms.Padding(4)
        Me.NumEdtGrsWeg.Name = "NumEdtGrsWeg"
        Me.NumEdtGrsWeg.NullText = "0"
        Me.NumEdtGrsWeg.Size = New System.Drawing.Size(109, 23)
        Me.NumEdtGrsWeg.TabIndex = 9
        Me.NumEdtGrsWeg.Tag = Nothing
        Me.NumEdtGrsWeg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtGrsWeg.Value = 0R
        Me.NumEdtGrsWeg.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtGrsWeg.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(3, 157)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 16)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Gross Kgs.:"
        '
        'NumEdtUnits
        '
        Me.NumEdtUnits.DataType = GetType(Double)
        Me.NumEdtUnits.DisplayFormat.CustomFormat = "######0"
        Me.NumEdtUnits.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtUnits.DisplayFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtUnits.DisplayFormat.NullText = "0"
        Me.NumEdtUnits.EditFormat.CustomFormat = "######0"
        Me.NumEdtUnits.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.NumEdtUnits.EditFormat.Inherit = CType(((C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd),C1.Win.C1Input.FormatInfoInheritFlags)
        Me.NumEdtUnits.EditFormat.NullText = "0"
        Me.NumEdtUnits.Location = New System.Drawing.Point(95, 100)
        Me.NumEdtUnits.Margin = New System.Windows.Forms.Padding(4)
        Me.NumEdtUnits.Name = "NumEdtUnits"
        Me.NumEdtUnits.NullText = "1"
        Me.NumEdtUnits.Size = New System.Drawing.Size(109, 23)
        Me.NumEdtUnits.TabIndex = 5
        Me.NumEdtUnits.Tag = Nothing
        Me.NumEdtUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumEdtUnits.Value = 1R
        Me.NumEdtUnits.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.NumEdtUnits.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'lbl_Units
        '
        Me.lbl_Units.AutoSize = true
        Me.lbl_Units.Location = New System.Drawing.Point(3, 103)
        Me.lbl_Units.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Units.Name = "lbl_Units"
        Me.lbl_Units.Size = New System.Drawing.Size(60, 16)
        Me.lbl_Units.TabIndex = 30
        Me.lbl_Units.Text = "Chesses:"
        '
        'txtmsk_chDate
        '
        Me.txtmsk_chDate.BeepOnError = true
        Me.txtmsk_chDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmsk_chDate.Location = New System.Drawing.Point(509, 17)
        Me.txtmsk_chDate.Margin = New System.Windows.Forms.Padding(4)
        Me.txtmsk_chDate.Mask = "00/00/0000"
        Me.txtmsk_chDate.Name = "txtmsk_chDate"
        Me.txtmsk_chDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtmsk_chDate.Size = New System.Drawing.Size(109, 23)
        Me.txtmsk_chDate.TabIndex = 1
        Me.txtmsk_chDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtmsk_chDate.ValidatingType = GetType(Date)
        '
        'lbl_chDate
        '
        Me.lbl_chDate.AutoSize = true
        Me.lbl_chDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_chDate.ForeColor = System.Drawing.Color.Black
        Me.lbl_chDate.Location = New System.Drawing.Point(462, 20)
        Me.lbl_chDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_chDate.Name = "lbl_chDate"
        Me.lbl_chDate.Size = New System.Drawing.Size(39, 16)
        Me.lbl_chDate.TabIndex = 28
        Me.lbl_chDate.Text = "Date:"
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Location = New System.Drawing.Point(201, 248)
        Me.btn_Refresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(106, 25)
        Me.btn_Refresh.TabIndex = 3
        Me.btn_Refresh.TabStop = false
        Me.btn_Refresh.Text = "Refresh [F5]"
        Me.btn_Refresh.UseVisualStyleBackColor = true
        '
        'btn_DenierSave
        '
        Me.btn_DenierSave.Location = New System.Drawing.Point(417, 248)
        Me.btn_DenierSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_DenierSave.Name = "btn_DenierSave"
        Me.btn_DenierSave.Size = New System.Drawing.Size(107, 25)
        Me.btn_DenierSave.TabIndex = 1
        Me.btn_DenierSave.Text = "Save [Ctrl+S]"
        Me.btn_DenierSave.UseVisualStyleBackColor = true
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.Location = New System.Drawing.Point(526, 248)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(106, 25)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = true
        '
        'ErrProvdr
        '
        Me.ErrProvdr.ContainerControl = Me
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(308, 248)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(107, 25)
        Me.btnPrint.TabIndex = 24
        Me.btnPrint.TabStop = false
        Me.btnPrint.Text = "Print [Ctrl+P]"
        Me.btnPrint.UseVisualStyleBackColor = true
        '
        'CartonForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 279)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btn_Refresh)
        Me.Controls.Add(Me.btn_DenierSave)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = true
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "CartonForm"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Carton Entry"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        CType(Me.TXT_PRO_VHNO,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.TXT_ACCOUNT.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumEdtTareWght,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumEdtCartWght,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumEditNetKgs,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumEditTareKg,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumEdtGrsWeg,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumEdtUnits,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.ErrProvdr,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents cmb_Denier As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Colour As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtmsk_chDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_chDate As System.Windows.Forms.Label
    Friend WithEvents btn_Refresh As System.Windows.Forms.Button
    Friend WithEvents btn_DenierSave As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents NumEdtUnits As C1.Win.C1Input.C1NumericEdit

    Friend WithEvents lbl_Units As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumEdtGrsWeg As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents txt_colorno As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents NumEditTareKg As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumEditNetKgs As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmb_boxNo As System.Windows.Forms.ComboBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents NumEdtTareWght As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumEdtCartWght As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtlotno As System.Windows.Forms.TextBox
    Friend WithEvents TXT_ACCOUNT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CHK_WOFF As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TXT_PRO_VHNO As C1.Win.C1Input.C1NumericEdit
End Class
