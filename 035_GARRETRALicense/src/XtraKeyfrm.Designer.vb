<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraKeyfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraKeyfrm))
        Me.txtKey = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_COMPANY = New DevExpress.XtraEditors.TextEdit()
        Me.btnDemo = New DevExpress.XtraEditors.SimpleButton()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.btnActivate = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.deAtivation = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lblProduct = New DevExpress.XtraEditors.LabelControl()
        Me.txtSerial = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_License = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TOT_ACSED = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ADD = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_EMAIL = New DevExpress.XtraEditors.TextEdit()
        CType(Me.txtKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.deAtivation.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.deAtivation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtKey
        '
        Me.txtKey.EditValue = ""
        Me.txtKey.EnterMoveNextControl = True
        Me.txtKey.Location = New System.Drawing.Point(110, 196)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtKey.Properties.Appearance.Options.UseFont = True
        Me.txtKey.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtKey.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtKey.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtKey.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtKey.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtKey.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtKey.Size = New System.Drawing.Size(410, 22)
        Me.txtKey.TabIndex = 5
        '
        'TXT_COMPANY
        '
        Me.TXT_COMPANY.EditValue = ""
        Me.TXT_COMPANY.EnterMoveNextControl = True
        Me.TXT_COMPANY.Location = New System.Drawing.Point(12, 32)
        Me.TXT_COMPANY.Name = "TXT_COMPANY"
        Me.TXT_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.TXT_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_COMPANY.Properties.ReadOnly = True
        Me.TXT_COMPANY.Size = New System.Drawing.Size(308, 24)
        Me.TXT_COMPANY.TabIndex = 1
        Me.TXT_COMPANY.TabStop = False
        '
        'btnDemo
        '
        Me.btnDemo.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDemo.Appearance.Options.UseFont = True
        Me.btnDemo.Location = New System.Drawing.Point(206, 224)
        Me.btnDemo.Name = "btnDemo"
        Me.btnDemo.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnDemo.Size = New System.Drawing.Size(104, 25)
        Me.btnDemo.TabIndex = 6
        Me.btnDemo.Text = "Demo [F7]"
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseForeColor = True
        Me.lblMessage.Location = New System.Drawing.Point(209, 146)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(22, 13)
        Me.lblMessage.TabIndex = 9
        Me.lblMessage.Text = "GARRETRA"
        '
        'btnActivate
        '
        Me.btnActivate.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActivate.Appearance.Options.UseFont = True
        Me.btnActivate.Location = New System.Drawing.Point(316, 224)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnActivate.Size = New System.Drawing.Size(99, 25)
        Me.btnActivate.TabIndex = 7
        Me.btnActivate.Text = "Activate [F8]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(421, 224)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(99, 25)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close [F9]"
        '
        'deAtivation
        '
        Me.deAtivation.EditValue = New Date(2013, 1, 22, 11, 17, 3, 936)
        Me.deAtivation.EnterMoveNextControl = True
        Me.deAtivation.Location = New System.Drawing.Point(110, 141)
        Me.deAtivation.Name = "deAtivation"
        Me.deAtivation.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.deAtivation.Properties.Appearance.Options.UseFont = True
        Me.deAtivation.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.deAtivation.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.deAtivation.Properties.AppearanceDisabled.Options.UseFont = True
        Me.deAtivation.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.deAtivation.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.deAtivation.Properties.AppearanceDropDown.Options.UseFont = True
        Me.deAtivation.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.deAtivation.Properties.AppearanceFocused.Options.UseFont = True
        Me.deAtivation.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.deAtivation.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.deAtivation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.deAtivation.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.deAtivation.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.deAtivation.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.deAtivation.Size = New System.Drawing.Size(93, 22)
        Me.deAtivation.TabIndex = 3
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(326, 27)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(82, 15)
        Me.LabelControl4.TabIndex = 8
        Me.LabelControl4.Text = "Version: 2.4.7.0"
        '
        'lblProduct
        '
        Me.lblProduct.Appearance.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.Appearance.Options.UseFont = True
        Me.lblProduct.Location = New System.Drawing.Point(326, 3)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(171, 25)
        Me.lblProduct.TabIndex = 7
        Me.lblProduct.Text = "Soft Account System"
        '
        'txtSerial
        '
        Me.txtSerial.EditValue = ""
        Me.txtSerial.EnterMoveNextControl = True
        Me.txtSerial.Location = New System.Drawing.Point(110, 169)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSerial.Properties.Appearance.Options.UseFont = True
        Me.txtSerial.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSerial.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtSerial.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSerial.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtSerial.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtSerial.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtSerial.Properties.ReadOnly = True
        Me.txtSerial.Size = New System.Drawing.Size(410, 22)
        Me.txtSerial.TabIndex = 4
        Me.txtSerial.TabStop = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(326, 72)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(42, 15)
        Me.LabelControl1.TabIndex = 9
        Me.LabelControl1.Text = "License:"
        '
        'Lbl_License
        '
        Me.Lbl_License.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_License.Appearance.ForeColor = System.Drawing.Color.Red
        Me.Lbl_License.Appearance.Options.UseFont = True
        Me.Lbl_License.Appearance.Options.UseForeColor = True
        Me.Lbl_License.Location = New System.Drawing.Point(374, 72)
        Me.Lbl_License.Name = "Lbl_License"
        Me.Lbl_License.Size = New System.Drawing.Size(73, 15)
        Me.Lbl_License.TabIndex = 10
        Me.Lbl_License.Text = "Not Activated"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(326, 94)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(109, 15)
        Me.LabelControl3.TabIndex = 12
        Me.LabelControl3.Text = "Running Computers:"
        '
        'TXT_TOT_ACSED
        '
        Me.TXT_TOT_ACSED.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_ACSED.Appearance.Options.UseFont = True
        Me.TXT_TOT_ACSED.Location = New System.Drawing.Point(440, 94)
        Me.TXT_TOT_ACSED.Name = "TXT_TOT_ACSED"
        Me.TXT_TOT_ACSED.Size = New System.Drawing.Size(7, 15)
        Me.TXT_TOT_ACSED.TabIndex = 14
        Me.TXT_TOT_ACSED.Text = "0"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(12, 11)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(63, 15)
        Me.LabelControl7.TabIndex = 15
        Me.LabelControl7.Text = "Licensed to:"
        '
        'TXT_ADD
        '
        Me.TXT_ADD.EditValue = ""
        Me.TXT_ADD.Location = New System.Drawing.Point(12, 59)
        Me.TXT_ADD.Name = "TXT_ADD"
        Me.TXT_ADD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ADD.Properties.Appearance.Options.UseFont = True
        Me.TXT_ADD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ADD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADD.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ADD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ADD.Properties.ReadOnly = True
        Me.TXT_ADD.Size = New System.Drawing.Size(308, 50)
        Me.TXT_ADD.TabIndex = 2
        Me.TXT_ADD.TabStop = False
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(12, 142)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(79, 17)
        Me.LabelControl6.TabIndex = 16
        Me.LabelControl6.Text = "Activated On"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(102, 142)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(3, 17)
        Me.LabelControl8.TabIndex = 17
        Me.LabelControl8.Text = ":"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(12, 170)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(74, 17)
        Me.LabelControl9.TabIndex = 18
        Me.LabelControl9.Text = "Product Key"
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(102, 170)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(3, 17)
        Me.LabelControl10.TabIndex = 19
        Me.LabelControl10.Text = ":"
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(12, 197)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(87, 17)
        Me.LabelControl11.TabIndex = 20
        Me.LabelControl11.Text = "Activation Key"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(102, 197)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(3, 17)
        Me.LabelControl12.TabIndex = 21
        Me.LabelControl12.Text = ":"
        '
        'TXT_EMAIL
        '
        Me.TXT_EMAIL.EditValue = ""
        Me.TXT_EMAIL.EnterMoveNextControl = True
        Me.TXT_EMAIL.Location = New System.Drawing.Point(12, 112)
        Me.TXT_EMAIL.Name = "TXT_EMAIL"
        Me.TXT_EMAIL.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EMAIL.Properties.Appearance.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_EMAIL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EMAIL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_EMAIL.Properties.ReadOnly = True
        Me.TXT_EMAIL.Size = New System.Drawing.Size(308, 24)
        Me.TXT_EMAIL.TabIndex = 22
        Me.TXT_EMAIL.TabStop = False
        '
        'XtraKeyfrm
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 259)
        Me.Controls.Add(Me.TXT_EMAIL)
        Me.Controls.Add(Me.LabelControl12)
        Me.Controls.Add(Me.LabelControl11)
        Me.Controls.Add(Me.LabelControl10)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDemo)
        Me.Controls.Add(Me.txtKey)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.TXT_TOT_ACSED)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.txtSerial)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.Lbl_License)
        Me.Controls.Add(Me.TXT_COMPANY)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblProduct)
        Me.Controls.Add(Me.deAtivation)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.TXT_ADD)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraKeyfrm.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraKeyfrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmLicensing"
        CType(Me.txtKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.deAtivation.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.deAtivation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents deAtivation As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtSerial As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtKey As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDemo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblProduct As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_COMPANY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_License As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TOT_ACSED As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_ADD As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_EMAIL As DevExpress.XtraEditors.TextEdit
End Class
