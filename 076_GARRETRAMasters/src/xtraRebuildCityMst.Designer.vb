<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraRebuildCityMst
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraRebuildCityMst))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TOT_CITY_MST = New DevExpress.XtraEditors.TextEdit()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TXT_TOT_CITY_USD = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_BUILD = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_COUNTER = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_TOT_CITY_MST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_CITY_USD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LBL_COUNTER)
        Me.PanelControl1.Controls.Add(Me.LBL_MSG)
        Me.PanelControl1.Controls.Add(Me.TXT_TOT_CITY_USD)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.PBAR)
        Me.PanelControl1.Controls.Add(Me.TXT_TOT_CITY_MST)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(5, 6)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(396, 95)
        Me.PanelControl1.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(7, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(126, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Total Cities in Master:"
        '
        'TXT_TOT_CITY_MST
        '
        Me.TXT_TOT_CITY_MST.EnterMoveNextControl = True
        Me.TXT_TOT_CITY_MST.Location = New System.Drawing.Point(139, 7)
        Me.TXT_TOT_CITY_MST.Name = "TXT_TOT_CITY_MST"
        Me.TXT_TOT_CITY_MST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_CITY_MST.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_CITY_MST.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CITY_MST.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_CITY_MST.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CITY_MST.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_CITY_MST.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CITY_MST.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_CITY_MST.Properties.ReadOnly = True
        Me.TXT_TOT_CITY_MST.Size = New System.Drawing.Size(71, 22)
        Me.TXT_TOT_CITY_MST.TabIndex = 1
        Me.TXT_TOT_CITY_MST.TabStop = False
        '
        'PBAR
        '
        Me.PBAR.EnterMoveNextControl = True
        Me.PBAR.Location = New System.Drawing.Point(7, 69)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(384, 18)
        Me.PBAR.TabIndex = 2
        '
        'TXT_TOT_CITY_USD
        '
        Me.TXT_TOT_CITY_USD.EnterMoveNextControl = True
        Me.TXT_TOT_CITY_USD.Location = New System.Drawing.Point(320, 7)
        Me.TXT_TOT_CITY_USD.Name = "TXT_TOT_CITY_USD"
        Me.TXT_TOT_CITY_USD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_CITY_USD.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_CITY_USD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CITY_USD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_CITY_USD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CITY_USD.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_CITY_USD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CITY_USD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_CITY_USD.Properties.ReadOnly = True
        Me.TXT_TOT_CITY_USD.Size = New System.Drawing.Size(71, 22)
        Me.TXT_TOT_CITY_USD.TabIndex = 4
        Me.TXT_TOT_CITY_USD.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(216, 10)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(101, 16)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Total Used Cities:"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Location = New System.Drawing.Point(7, 47)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG.TabIndex = 5
        Me.LBL_MSG.Text = "#"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(308, 108)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(93, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "&Close"
        '
        'BTN_BUILD
        '
        Me.BTN_BUILD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BUILD.Appearance.Options.UseFont = True
        Me.BTN_BUILD.Location = New System.Drawing.Point(209, 108)
        Me.BTN_BUILD.Name = "BTN_BUILD"
        Me.BTN_BUILD.Size = New System.Drawing.Size(93, 23)
        Me.BTN_BUILD.TabIndex = 1
        Me.BTN_BUILD.Text = "&Build"
        '
        'LBL_COUNTER
        '
        Me.LBL_COUNTER.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_COUNTER.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LBL_COUNTER.AutoSizeMode = CType(1, DevExpress.XtraEditors.LabelAutoSizeMode)
        Me.LBL_COUNTER.Location = New System.Drawing.Point(263, 47)
        Me.LBL_COUNTER.Name = "LBL_COUNTER"
        Me.LBL_COUNTER.Size = New System.Drawing.Size(128, 16)
        Me.LBL_COUNTER.TabIndex = 6
        Me.LBL_COUNTER.Text = "#"
        '
        'xtraRebuildCityMst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 137)
        Me.Controls.Add(Me.BTN_BUILD)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraRebuildCityMst"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraResetCity"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_TOT_CITY_MST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_CITY_USD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TOT_CITY_MST As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TOT_CITY_USD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_BUILD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_COUNTER As DevExpress.XtraEditors.LabelControl
End Class
