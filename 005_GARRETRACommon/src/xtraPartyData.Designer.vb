<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraPartyData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPartyData))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ADD1 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ADD2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ADD3 = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TXT_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADD1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADD2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADD3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 14)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(39, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Name:"
        '
        'TXT_NAME
        '
        Me.TXT_NAME.EnterMoveNextControl = True
        Me.TXT_NAME.Location = New System.Drawing.Point(92, 11)
        Me.TXT_NAME.Name = "TXT_NAME"
        Me.TXT_NAME.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NAME.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NAME.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NAME.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_NAME.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NAME.Properties.MaxLength = 50
        Me.TXT_NAME.Size = New System.Drawing.Size(309, 24)
        Me.TXT_NAME.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(12, 39)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(26, 17)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "City:"
        '
        'TXT_ADD1
        '
        Me.TXT_ADD1.EnterMoveNextControl = True
        Me.TXT_ADD1.Location = New System.Drawing.Point(92, 36)
        Me.TXT_ADD1.Name = "TXT_ADD1"
        Me.TXT_ADD1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ADD1.Properties.Appearance.Options.UseFont = True
        Me.TXT_ADD1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ADD1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD1.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ADD1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ADD1.Properties.MaxLength = 100
        Me.TXT_ADD1.Size = New System.Drawing.Size(309, 24)
        Me.TXT_ADD1.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 64)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Mobile:"
        '
        'TXT_ADD2
        '
        Me.TXT_ADD2.EnterMoveNextControl = True
        Me.TXT_ADD2.Location = New System.Drawing.Point(92, 61)
        Me.TXT_ADD2.Name = "TXT_ADD2"
        Me.TXT_ADD2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ADD2.Properties.Appearance.Options.UseFont = True
        Me.TXT_ADD2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ADD2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD2.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ADD2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ADD2.Properties.MaxLength = 100
        Me.TXT_ADD2.Size = New System.Drawing.Size(309, 24)
        Me.TXT_ADD2.TabIndex = 3
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(12, 89)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(40, 17)
        Me.LabelControl4.TabIndex = 6
        Me.LabelControl4.Text = "GSTIN:"
        '
        'TXT_ADD3
        '
        Me.TXT_ADD3.EnterMoveNextControl = True
        Me.TXT_ADD3.Location = New System.Drawing.Point(92, 86)
        Me.TXT_ADD3.Name = "TXT_ADD3"
        Me.TXT_ADD3.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ADD3.Properties.Appearance.Options.UseFont = True
        Me.TXT_ADD3.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD3.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ADD3.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD3.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ADD3.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ADD3.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ADD3.Properties.MaxLength = 100
        Me.TXT_ADD3.Size = New System.Drawing.Size(309, 24)
        Me.TXT_ADD3.TabIndex = 4
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(187, 114)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BTN_OK.Size = New System.Drawing.Size(104, 23)
        Me.BTN_OK.TabIndex = 5
        Me.BTN_OK.Text = "OK"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(297, 114)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_CLOSE.TabIndex = 6
        Me.BTN_CLOSE.Text = "Cancel [Esc]"
        '
        'xtraPartyData
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(411, 144)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.TXT_ADD3)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.TXT_ADD2)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.TXT_ADD1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.TXT_NAME)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraPartyData.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraPartyData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xtraAddBlock"
        CType(Me.TXT_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADD1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADD2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADD3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_NAME As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_ADD1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_ADD2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_ADD3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
End Class
