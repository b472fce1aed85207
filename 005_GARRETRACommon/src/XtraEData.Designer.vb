<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraEData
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
        Dim Code128Generator1 As DevExpress.XtraPrinting.BarCode.Code128Generator = New DevExpress.XtraPrinting.BarCode.Code128Generator()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraEData))
        Dim QRCodeGenerator2 As DevExpress.XtraPrinting.BarCode.QRCodeGenerator = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.BarCodeEway = New DevExpress.XtraEditors.BarCodeControl()
        Me.txtEwayDate = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtEwbNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.lnkResetEInv = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.txtEInvIRN = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.BarCodeEInv = New DevExpress.XtraEditors.BarCodeControl()
        Me.txtEInvDate = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtEInvNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtEwayDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEwbNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtEInvIRN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEInvDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEInvNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.BarCodeEway)
        Me.GroupControl1.Controls.Add(Me.txtEwayDate)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.txtEwbNumber)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 3)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(464, 99)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "E-WAY BILL DATA"
        '
        'BarCodeEway
        '
        Me.BarCodeEway.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarCodeEway.Appearance.Options.UseFont = True
        Me.BarCodeEway.AutoModule = True
        Me.BarCodeEway.Location = New System.Drawing.Point(284, 35)
        Me.BarCodeEway.Name = "BarCodeEway"
        Me.BarCodeEway.Padding = New System.Windows.Forms.Padding(10, 2, 10, 0)
        Me.BarCodeEway.Size = New System.Drawing.Size(175, 51)
        Me.BarCodeEway.Symbology = Code128Generator1
        Me.BarCodeEway.TabIndex = 4
        Me.BarCodeEway.TabStop = False
        Me.BarCodeEway.Text = "661285506670"
        '
        'txtEwayDate
        '
        Me.txtEwayDate.EnterMoveNextControl = True
        Me.txtEwayDate.Location = New System.Drawing.Point(64, 62)
        Me.txtEwayDate.Name = "txtEwayDate"
        Me.txtEwayDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEwayDate.Properties.Appearance.Options.UseFont = True
        Me.txtEwayDate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEwayDate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtEwayDate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEwayDate.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtEwayDate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEwayDate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtEwayDate.Properties.ReadOnly = True
        Me.txtEwayDate.Size = New System.Drawing.Size(215, 24)
        Me.txtEwayDate.TabIndex = 3
        Me.txtEwayDate.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 65)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(31, 17)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Date:"
        '
        'txtEwbNumber
        '
        Me.txtEwbNumber.EnterMoveNextControl = True
        Me.txtEwbNumber.Location = New System.Drawing.Point(64, 35)
        Me.txtEwbNumber.Name = "txtEwbNumber"
        Me.txtEwbNumber.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEwbNumber.Properties.Appearance.Options.UseFont = True
        Me.txtEwbNumber.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEwbNumber.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtEwbNumber.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEwbNumber.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtEwbNumber.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEwbNumber.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtEwbNumber.Properties.ReadOnly = True
        Me.txtEwbNumber.Size = New System.Drawing.Size(215, 24)
        Me.txtEwbNumber.TabIndex = 1
        Me.txtEwbNumber.TabStop = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 38)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(53, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Number:"
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.lnkResetEInv)
        Me.GroupControl2.Controls.Add(Me.txtEInvIRN)
        Me.GroupControl2.Controls.Add(Me.LabelControl5)
        Me.GroupControl2.Controls.Add(Me.BarCodeEInv)
        Me.GroupControl2.Controls.Add(Me.txtEInvDate)
        Me.GroupControl2.Controls.Add(Me.LabelControl3)
        Me.GroupControl2.Controls.Add(Me.txtEInvNumber)
        Me.GroupControl2.Controls.Add(Me.LabelControl4)
        Me.GroupControl2.Location = New System.Drawing.Point(12, 108)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(464, 202)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "E-INVOICE DATA"
        '
        'lnkResetEInv
        '
        Me.lnkResetEInv.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkResetEInv.Appearance.Options.UseFont = True
        Me.lnkResetEInv.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lnkResetEInv.AppearanceDisabled.Options.UseFont = True
        Me.lnkResetEInv.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lnkResetEInv.AppearanceHovered.Options.UseFont = True
        Me.lnkResetEInv.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lnkResetEInv.AppearancePressed.Options.UseFont = True
        Me.lnkResetEInv.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftTop
        Me.lnkResetEInv.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkResetEInv.ImageOptions.Image = CType(resources.GetObject("lnkResetEInv.ImageOptions.Image"), System.Drawing.Image)
        Me.lnkResetEInv.LineColor = System.Drawing.Color.Red
        Me.lnkResetEInv.Location = New System.Drawing.Point(5, 162)
        Me.lnkResetEInv.Name = "lnkResetEInv"
        Me.lnkResetEInv.Size = New System.Drawing.Size(271, 36)
        Me.lnkResetEInv.TabIndex = 3
        Me.lnkResetEInv.Text = "Reset e-invoice to regenerate [Ctrl+F8]"
        '
        'txtEInvIRN
        '
        Me.txtEInvIRN.EnterMoveNextControl = True
        Me.txtEInvIRN.Location = New System.Drawing.Point(64, 90)
        Me.txtEInvIRN.Name = "txtEInvIRN"
        Me.txtEInvIRN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEInvIRN.Properties.Appearance.Options.UseFont = True
        Me.txtEInvIRN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtEInvIRN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtEInvIRN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtEInvIRN.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtEInvIRN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtEInvIRN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtEInvIRN.Properties.ReadOnly = True
        Me.txtEInvIRN.Size = New System.Drawing.Size(215, 71)
        Me.txtEInvIRN.TabIndex = 2
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(5, 92)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(25, 17)
        Me.LabelControl5.TabIndex = 5
        Me.LabelControl5.Text = "IRN:"
        '
        'BarCodeEInv
        '
        Me.BarCodeEInv.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarCodeEInv.Appearance.Options.UseFont = True
        Me.BarCodeEInv.AutoModule = True
        Me.BarCodeEInv.Location = New System.Drawing.Point(284, 35)
        Me.BarCodeEInv.Name = "BarCodeEInv"
        Me.BarCodeEInv.Padding = New System.Windows.Forms.Padding(10, 2, 10, 0)
        Me.BarCodeEInv.ShowText = False
        Me.BarCodeEInv.Size = New System.Drawing.Size(175, 152)
        QRCodeGenerator2.Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.Version1
        Me.BarCodeEInv.Symbology = QRCodeGenerator2
        Me.BarCodeEInv.TabIndex = 4
        Me.BarCodeEInv.TabStop = False
        Me.BarCodeEInv.Text = "661285506670"
        '
        'txtEInvDate
        '
        Me.txtEInvDate.EnterMoveNextControl = True
        Me.txtEInvDate.Location = New System.Drawing.Point(64, 62)
        Me.txtEInvDate.Name = "txtEInvDate"
        Me.txtEInvDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEInvDate.Properties.Appearance.Options.UseFont = True
        Me.txtEInvDate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEInvDate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtEInvDate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEInvDate.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtEInvDate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEInvDate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtEInvDate.Properties.ReadOnly = True
        Me.txtEInvDate.Size = New System.Drawing.Size(215, 24)
        Me.txtEInvDate.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 65)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(31, 17)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Date:"
        '
        'txtEInvNumber
        '
        Me.txtEInvNumber.EnterMoveNextControl = True
        Me.txtEInvNumber.Location = New System.Drawing.Point(64, 35)
        Me.txtEInvNumber.Name = "txtEInvNumber"
        Me.txtEInvNumber.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEInvNumber.Properties.Appearance.Options.UseFont = True
        Me.txtEInvNumber.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEInvNumber.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtEInvNumber.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEInvNumber.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtEInvNumber.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtEInvNumber.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtEInvNumber.Properties.ReadOnly = True
        Me.txtEInvNumber.Size = New System.Drawing.Size(215, 24)
        Me.txtEInvNumber.TabIndex = 0
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(5, 38)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(53, 17)
        Me.LabelControl4.TabIndex = 0
        Me.LabelControl4.Text = "Number:"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(378, 317)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(98, 23)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Enabled = False
        Me.BTN_SAVE.Location = New System.Drawing.Point(274, 317)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(98, 23)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.TabStop = False
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'XtraEData
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(488, 349)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraEData.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraEData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraEData"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtEwayDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEwbNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.txtEInvIRN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEInvDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEInvNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEwbNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEwayDate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarCodeEway As DevExpress.XtraEditors.BarCodeControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BarCodeEInv As DevExpress.XtraEditors.BarCodeControl
    Friend WithEvents txtEInvDate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEInvNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEInvIRN As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lnkResetEInv As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
End Class
