<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraValidateEWay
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraValidateEWay))
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_VALIDATE = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_COUNT = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBAR
        '
        Me.PBAR.EditValue = "100"
        Me.PBAR.Location = New System.Drawing.Point(6, 58)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(406, 6)
        Me.PBAR.TabIndex = 25
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Location = New System.Drawing.Point(6, 35)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG.TabIndex = 26
        Me.LBL_MSG.Text = "#"
        '
        'BTN_VALIDATE
        '
        Me.BTN_VALIDATE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_VALIDATE.Appearance.Options.UseFont = True
        Me.BTN_VALIDATE.Location = New System.Drawing.Point(200, 85)
        Me.BTN_VALIDATE.Name = "BTN_VALIDATE"
        Me.BTN_VALIDATE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_VALIDATE.Size = New System.Drawing.Size(103, 23)
        Me.BTN_VALIDATE.TabIndex = 0
        Me.BTN_VALIDATE.Text = "Validate [F8]"
        '
        'LBL_COUNT
        '
        Me.LBL_COUNT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_COUNT.Appearance.Options.UseFont = True
        Me.LBL_COUNT.Appearance.Options.UseTextOptions = True
        Me.LBL_COUNT.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LBL_COUNT.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LBL_COUNT.Location = New System.Drawing.Point(228, 35)
        Me.LBL_COUNT.Name = "LBL_COUNT"
        Me.LBL_COUNT.Size = New System.Drawing.Size(184, 16)
        Me.LBL_COUNT.TabIndex = 27
        Me.LBL_COUNT.Text = "#"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(6, 6)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(240, 16)
        Me.LabelControl1.TabIndex = 28
        Me.LabelControl1.Text = "Validate selected Invoices for e-Way"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(309, 85)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(103, 23)
        Me.BTN_CLOSE.TabIndex = 1
        Me.BTN_CLOSE.Text = "Cancel [F9]"
        '
        'xtraValidateEWay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(420, 118)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LBL_COUNT)
        Me.Controls.Add(Me.BTN_VALIDATE)
        Me.Controls.Add(Me.LBL_MSG)
        Me.Controls.Add(Me.PBAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraValidateEWay.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraValidateEWay"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validate Invoices for e-Way "
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_VALIDATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_COUNT As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
End Class
