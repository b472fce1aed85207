<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtra_upd_bill_addless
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtra_upd_bill_addless))
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_UPDATE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_UPD_ITMMST = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_UPD_ITMMST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBAR
        '
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(12, 58)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Gainsboro
        Me.PBAR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PBAR.Properties.EndColor = System.Drawing.Color.DodgerBlue
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Properties.StartColor = System.Drawing.Color.DodgerBlue
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(407, 18)
        Me.PBAR.TabIndex = 0
        '
        'BTN_UPDATE
        '
        Me.BTN_UPDATE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_UPDATE.Appearance.Options.UseFont = True
        Me.BTN_UPDATE.Location = New System.Drawing.Point(229, 85)
        Me.BTN_UPDATE.Name = "BTN_UPDATE"
        Me.BTN_UPDATE.Size = New System.Drawing.Size(92, 25)
        Me.BTN_UPDATE.TabIndex = 1
        Me.BTN_UPDATE.Text = "&Update"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(327, 85)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(92, 25)
        Me.BTN_CANCEL.TabIndex = 2
        Me.BTN_CANCEL.Text = "&Cancel"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Location = New System.Drawing.Point(12, 39)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 13)
        Me.LBL_MSG.TabIndex = 3
        Me.LBL_MSG.Text = "#"
        '
        'CHK_UPD_ITMMST
        '
        Me.CHK_UPD_ITMMST.Enabled = False
        Me.CHK_UPD_ITMMST.Location = New System.Drawing.Point(12, 4)
        Me.CHK_UPD_ITMMST.Name = "CHK_UPD_ITMMST"
        Me.CHK_UPD_ITMMST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_UPD_ITMMST.Properties.Appearance.Options.UseFont = True
        Me.CHK_UPD_ITMMST.Properties.Caption = "Update HSN Code Percentage from 2019-2020"
        Me.CHK_UPD_ITMMST.Size = New System.Drawing.Size(408, 20)
        Me.CHK_UPD_ITMMST.TabIndex = 5
        Me.CHK_UPD_ITMMST.Visible = False
        '
        'xtra_upd_bill_addless
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(432, 117)
        Me.Controls.Add(Me.CHK_UPD_ITMMST)
        Me.Controls.Add(Me.LBL_MSG)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.BTN_UPDATE)
        Me.Controls.Add(Me.PBAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtra_upd_bill_addless"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtra_upd_bill_addless"
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_UPD_ITMMST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_UPDATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_UPD_ITMMST As DevExpress.XtraEditors.CheckEdit
End Class
