<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraRepairAcMstEMP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraRepairAcMstEMP))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LBL_COMP = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_TRANFER = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_REPIED = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_CREATED = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LBL_CREATED)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LBL_REPIED)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.LBL_COMP)
        Me.PanelControl1.Controls.Add(Me.LBL_MSG)
        Me.PanelControl1.Controls.Add(Me.PBAR)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(598, 120)
        Me.PanelControl1.TabIndex = 3
        '
        'LBL_COMP
        '
        Me.LBL_COMP.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_COMP.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_COMP.Location = New System.Drawing.Point(9, 15)
        Me.LBL_COMP.Name = "LBL_COMP"
        Me.LBL_COMP.Size = New System.Drawing.Size(10, 16)
        Me.LBL_COMP.TabIndex = 5
        Me.LBL_COMP.Text = "#"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_MSG.Location = New System.Drawing.Point(126, 64)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 13)
        Me.LBL_MSG.TabIndex = 4
        Me.LBL_MSG.Text = "#"
        '
        'PBAR
        '
        Me.PBAR.EnterMoveNextControl = True
        Me.PBAR.Location = New System.Drawing.Point(5, 85)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(588, 18)
        Me.PBAR.TabIndex = 3
        '
        'BTN_TRANFER
        '
        Me.BTN_TRANFER.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_TRANFER.Appearance.Options.UseFont = True
        Me.BTN_TRANFER.Location = New System.Drawing.Point(325, 140)
        Me.BTN_TRANFER.Name = "BTN_TRANFER"
        Me.BTN_TRANFER.Size = New System.Drawing.Size(135, 29)
        Me.BTN_TRANFER.TabIndex = 4
        Me.BTN_TRANFER.Text = "Repair"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(466, 140)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(135, 29)
        Me.BTN_CLOSE.TabIndex = 5
        Me.BTN_CLOSE.Text = "Close"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl1.Location = New System.Drawing.Point(471, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(56, 16)
        Me.LabelControl1.TabIndex = 6
        Me.LabelControl1.Text = "Repaired:"
        '
        'LBL_REPIED
        '
        Me.LBL_REPIED.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_REPIED.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_REPIED.Location = New System.Drawing.Point(533, 8)
        Me.LBL_REPIED.Name = "LBL_REPIED"
        Me.LBL_REPIED.Size = New System.Drawing.Size(7, 16)
        Me.LBL_REPIED.TabIndex = 7
        Me.LBL_REPIED.Text = "0"
        '
        'LBL_CREATED
        '
        Me.LBL_CREATED.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_CREATED.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_CREATED.Location = New System.Drawing.Point(533, 28)
        Me.LBL_CREATED.Name = "LBL_CREATED"
        Me.LBL_CREATED.Size = New System.Drawing.Size(7, 16)
        Me.LBL_CREATED.TabIndex = 9
        Me.LBL_CREATED.Text = "0"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl3.Location = New System.Drawing.Point(471, 28)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(50, 16)
        Me.LabelControl3.TabIndex = 8
        Me.LabelControl3.Text = "Created:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl2.Location = New System.Drawing.Point(5, 62)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(115, 16)
        Me.LabelControl2.TabIndex = 8
        Me.LabelControl2.Text = "Processing Account:"
        '
        'xtraRepairAcMstEMP
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 178)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_TRANFER)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraRepairAcMstEMP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraRepairAcMstEMP"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_TRANFER As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_COMP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_CREATED As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_REPIED As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
