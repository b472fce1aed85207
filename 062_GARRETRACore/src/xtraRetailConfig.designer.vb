<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraRetailConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraRetailConfig))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.CHK_BLK_STK_SALE = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_BLK_SR_UPD = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_BLK_SALE_UPD = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_UCODE_SORDR = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_PRNT_UPD = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_RNDON5 = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_PARTYID = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_TARE = New DevExpress.XtraEditors.CheckEdit()
        Me.CMB_DEV_SALE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.CHK_BLK_STK_SALE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BLK_SR_UPD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BLK_SALE_UPD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_UCODE_SORDR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_PRNT_UPD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_RNDON5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTYID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_TARE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DEV_SALE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.CHK_BLK_STK_SALE)
        Me.GroupControl1.Controls.Add(Me.CHK_BLK_SR_UPD)
        Me.GroupControl1.Controls.Add(Me.CHK_BLK_SALE_UPD)
        Me.GroupControl1.Controls.Add(Me.CHK_UCODE_SORDR)
        Me.GroupControl1.Controls.Add(Me.CHK_PRNT_UPD)
        Me.GroupControl1.Controls.Add(Me.CHK_RNDON5)
        Me.GroupControl1.Controls.Add(Me.TXT_PARTYID)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.CHK_TARE)
        Me.GroupControl1.Controls.Add(Me.CMB_DEV_SALE)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(3, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(453, 311)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'CHK_BLK_STK_SALE
        '
        Me.CHK_BLK_STK_SALE.EnterMoveNextControl = True
        Me.CHK_BLK_STK_SALE.Location = New System.Drawing.Point(7, 158)
        Me.CHK_BLK_STK_SALE.Name = "CHK_BLK_STK_SALE"
        Me.CHK_BLK_STK_SALE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_BLK_STK_SALE.Properties.Appearance.Options.UseFont = True
        Me.CHK_BLK_STK_SALE.Properties.Caption = "Block sales if no stock"
        Me.CHK_BLK_STK_SALE.Size = New System.Drawing.Size(155, 20)
        Me.CHK_BLK_STK_SALE.TabIndex = 12
        '
        'CHK_BLK_SR_UPD
        '
        Me.CHK_BLK_SR_UPD.EnterMoveNextControl = True
        Me.CHK_BLK_SR_UPD.Location = New System.Drawing.Point(7, 139)
        Me.CHK_BLK_SR_UPD.Name = "CHK_BLK_SR_UPD"
        Me.CHK_BLK_SR_UPD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_BLK_SR_UPD.Properties.Appearance.Options.UseFont = True
        Me.CHK_BLK_SR_UPD.Properties.Caption = "Block Sales Return Updation"
        Me.CHK_BLK_SR_UPD.Size = New System.Drawing.Size(190, 20)
        Me.CHK_BLK_SR_UPD.TabIndex = 11
        '
        'CHK_BLK_SALE_UPD
        '
        Me.CHK_BLK_SALE_UPD.EnterMoveNextControl = True
        Me.CHK_BLK_SALE_UPD.Location = New System.Drawing.Point(7, 119)
        Me.CHK_BLK_SALE_UPD.Name = "CHK_BLK_SALE_UPD"
        Me.CHK_BLK_SALE_UPD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_BLK_SALE_UPD.Properties.Appearance.Options.UseFont = True
        Me.CHK_BLK_SALE_UPD.Properties.Caption = "Block Sale Updation"
        Me.CHK_BLK_SALE_UPD.Size = New System.Drawing.Size(144, 20)
        Me.CHK_BLK_SALE_UPD.TabIndex = 10
        '
        'CHK_UCODE_SORDR
        '
        Me.CHK_UCODE_SORDR.EnterMoveNextControl = True
        Me.CHK_UCODE_SORDR.Location = New System.Drawing.Point(7, 100)
        Me.CHK_UCODE_SORDR.Name = "CHK_UCODE_SORDR"
        Me.CHK_UCODE_SORDR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_UCODE_SORDR.Properties.Appearance.Options.UseFont = True
        Me.CHK_UCODE_SORDR.Properties.Caption = "Enable unicode in sale order description"
        Me.CHK_UCODE_SORDR.Size = New System.Drawing.Size(256, 20)
        Me.CHK_UCODE_SORDR.TabIndex = 9
        '
        'CHK_PRNT_UPD
        '
        Me.CHK_PRNT_UPD.EnterMoveNextControl = True
        Me.CHK_PRNT_UPD.Location = New System.Drawing.Point(7, 79)
        Me.CHK_PRNT_UPD.Name = "CHK_PRNT_UPD"
        Me.CHK_PRNT_UPD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PRNT_UPD.Properties.Appearance.Options.UseFont = True
        Me.CHK_PRNT_UPD.Properties.Caption = "Show Print dialog after Sale Bill &Update"
        Me.CHK_PRNT_UPD.Size = New System.Drawing.Size(256, 20)
        Me.CHK_PRNT_UPD.TabIndex = 8
        '
        'CHK_RNDON5
        '
        Me.CHK_RNDON5.EnterMoveNextControl = True
        Me.CHK_RNDON5.Location = New System.Drawing.Point(7, 58)
        Me.CHK_RNDON5.Name = "CHK_RNDON5"
        Me.CHK_RNDON5.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_RNDON5.Properties.Appearance.Options.UseFont = True
        Me.CHK_RNDON5.Properties.Caption = "Sale Amount Round-Off on Rs.&5"
        Me.CHK_RNDON5.Size = New System.Drawing.Size(223, 20)
        Me.CHK_RNDON5.TabIndex = 7
        '
        'TXT_PARTYID
        '
        Me.TXT_PARTYID.EnterMoveNextControl = True
        Me.TXT_PARTYID.Location = New System.Drawing.Point(106, 33)
        Me.TXT_PARTYID.Name = "TXT_PARTYID"
        Me.TXT_PARTYID.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARTYID.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTYID.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PARTYID.Size = New System.Drawing.Size(339, 22)
        Me.TXT_PARTYID.TabIndex = 6
        Me.TXT_PARTYID.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(9, 36)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(49, 16)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Cash ID:"
        '
        'CHK_TARE
        '
        Me.CHK_TARE.EnterMoveNextControl = True
        Me.CHK_TARE.Location = New System.Drawing.Point(345, 8)
        Me.CHK_TARE.Name = "CHK_TARE"
        Me.CHK_TARE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_TARE.Properties.Appearance.Options.UseFont = True
        Me.CHK_TARE.Properties.Caption = "Auto &Tare"
        Me.CHK_TARE.Size = New System.Drawing.Size(100, 20)
        Me.CHK_TARE.TabIndex = 3
        '
        'CMB_DEV_SALE
        '
        Me.CMB_DEV_SALE.EnterMoveNextControl = True
        Me.CMB_DEV_SALE.Location = New System.Drawing.Point(106, 8)
        Me.CMB_DEV_SALE.Name = "CMB_DEV_SALE"
        Me.CMB_DEV_SALE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DEV_SALE.Properties.Appearance.Options.UseFont = True
        Me.CMB_DEV_SALE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DEV_SALE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DEV_SALE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DEV_SALE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DEV_SALE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DEV_SALE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DEV_SALE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DEV_SALE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DEV_SALE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DEV_SALE.Properties.Items.AddRange(New Object() {"MANUL", "BARCODE", "WEIGHING SCALE"})
        Me.CMB_DEV_SALE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DEV_SALE.Size = New System.Drawing.Size(233, 22)
        Me.CMB_DEV_SALE.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(9, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(91, 16)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Device for Sale:"
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Appearance.Options.UseFont = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(354, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(102, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel [Esc]"
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.Location = New System.Drawing.Point(246, 320)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(102, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK [Ctrl+S]"
        '
        'xtraRetailConfig
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(460, 347)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraRetailConfig.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraRetailConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraConfig"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.CHK_BLK_STK_SALE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BLK_SR_UPD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BLK_SALE_UPD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_UCODE_SORDR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_PRNT_UPD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_RNDON5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTYID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_TARE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DEV_SALE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CMB_DEV_SALE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_TARE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PARTYID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CHK_RNDON5 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_PRNT_UPD As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_UCODE_SORDR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_BLK_SALE_UPD As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_BLK_SR_UPD As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_BLK_STK_SALE As DevExpress.XtraEditors.CheckEdit
End Class
