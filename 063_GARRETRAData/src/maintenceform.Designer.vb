<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class maintenceform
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(maintenceform))
        Me.gp_main = New Infragistics.Win.Misc.UltraGroupBox
        Me.gp_filters = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkResetOldMenus = New System.Windows.Forms.CheckBox
        Me.chk_rem_repo = New System.Windows.Forms.CheckBox
        Me.chk_usr_lgin = New System.Windows.Forms.CheckBox
        Me.chk_bill_resv = New System.Windows.Forms.CheckBox
        Me.chk_vh_resv = New System.Windows.Forms.CheckBox
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.btn_release = New System.Windows.Forms.Button
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_main.SuspendLayout()
        CType(Me.gp_filters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_filters.SuspendLayout()
        Me.SuspendLayout()
        '
        'gp_main
        '
        Me.gp_main.Controls.Add(Me.gp_filters)
        Me.gp_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gp_main.Location = New System.Drawing.Point(0, 0)
        Me.gp_main.Name = "gp_main"
        Me.gp_main.Size = New System.Drawing.Size(471, 192)
        Me.gp_main.TabIndex = 1
        Me.gp_main.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'gp_filters
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.gp_filters.Appearance = Appearance1
        Me.gp_filters.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BackColor2 = System.Drawing.Color.Transparent
        Appearance2.BorderColor = System.Drawing.Color.LightSkyBlue
        Me.gp_filters.ContentAreaAppearance = Appearance2
        Me.gp_filters.Controls.Add(Me.chkResetOldMenus)
        Me.gp_filters.Controls.Add(Me.chk_rem_repo)
        Me.gp_filters.Controls.Add(Me.chk_usr_lgin)
        Me.gp_filters.Controls.Add(Me.chk_bill_resv)
        Me.gp_filters.Controls.Add(Me.chk_vh_resv)
        Me.gp_filters.Controls.Add(Me.btn_cancel)
        Me.gp_filters.Controls.Add(Me.btn_release)
        Appearance3.BackColor = System.Drawing.Color.RoyalBlue
        Appearance3.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Appearance3.BorderColor = System.Drawing.Color.DodgerBlue
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.ForeColor = System.Drawing.Color.White
        Me.gp_filters.HeaderAppearance = Appearance3
        Me.gp_filters.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded
        Me.gp_filters.Location = New System.Drawing.Point(4, 4)
        Me.gp_filters.Name = "gp_filters"
        Me.gp_filters.Size = New System.Drawing.Size(463, 201)
        Me.gp_filters.TabIndex = 0
        Me.gp_filters.Text = "GARRETRA Maintenance"
        Me.gp_filters.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'chkResetOldMenus
        '
        Me.chkResetOldMenus.AutoSize = True
        Me.chkResetOldMenus.Location = New System.Drawing.Point(15, 129)
        Me.chkResetOldMenus.Name = "chkResetOldMenus"
        Me.chkResetOldMenus.Size = New System.Drawing.Size(190, 18)
        Me.chkResetOldMenus.TabIndex = 5
        Me.chkResetOldMenus.Text = "Reset Menu and its Properties"
        Me.chkResetOldMenus.UseVisualStyleBackColor = False
        '
        'chk_rem_repo
        '
        Me.chk_rem_repo.AutoSize = True
        Me.chk_rem_repo.Location = New System.Drawing.Point(15, 105)
        Me.chk_rem_repo.Name = "chk_rem_repo"
        Me.chk_rem_repo.Size = New System.Drawing.Size(100, 18)
        Me.chk_rem_repo.TabIndex = 4
        Me.chk_rem_repo.Text = "&Report Setup"
        Me.chk_rem_repo.UseVisualStyleBackColor = True
        '
        'chk_usr_lgin
        '
        Me.chk_usr_lgin.AutoSize = True
        Me.chk_usr_lgin.Location = New System.Drawing.Point(15, 81)
        Me.chk_usr_lgin.Name = "chk_usr_lgin"
        Me.chk_usr_lgin.Size = New System.Drawing.Size(83, 18)
        Me.chk_usr_lgin.TabIndex = 3
        Me.chk_usr_lgin.Text = "&User Login"
        Me.chk_usr_lgin.UseVisualStyleBackColor = True
        '
        'chk_bill_resv
        '
        Me.chk_bill_resv.AutoSize = True
        Me.chk_bill_resv.Checked = True
        Me.chk_bill_resv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_bill_resv.Location = New System.Drawing.Point(15, 57)
        Me.chk_bill_resv.Name = "chk_bill_resv"
        Me.chk_bill_resv.Size = New System.Drawing.Size(168, 18)
        Me.chk_bill_resv.TabIndex = 2
        Me.chk_bill_resv.Text = "&Bill edit mode reservations"
        Me.chk_bill_resv.UseVisualStyleBackColor = True
        '
        'chk_vh_resv
        '
        Me.chk_vh_resv.AutoSize = True
        Me.chk_vh_resv.Checked = True
        Me.chk_vh_resv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_vh_resv.Location = New System.Drawing.Point(15, 33)
        Me.chk_vh_resv.Name = "chk_vh_resv"
        Me.chk_vh_resv.Size = New System.Drawing.Size(131, 18)
        Me.chk_vh_resv.TabIndex = 1
        Me.chk_vh_resv.Text = "&Voucher Generator"
        Me.chk_vh_resv.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(353, 154)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(104, 28)
        Me.btn_cancel.TabIndex = 8
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_release
        '
        Me.btn_release.Location = New System.Drawing.Point(245, 154)
        Me.btn_release.Name = "btn_release"
        Me.btn_release.Size = New System.Drawing.Size(104, 28)
        Me.btn_release.TabIndex = 7
        Me.btn_release.Text = "&Reset [F8]"
        Me.btn_release.UseVisualStyleBackColor = True
        '
        'maintenceform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DodgerBlue
        Me.ClientSize = New System.Drawing.Size(471, 192)
        Me.Controls.Add(Me.gp_main)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "maintenceform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "maintenance"
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_main.ResumeLayout(False)
        CType(Me.gp_filters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_filters.ResumeLayout(False)
        Me.gp_filters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gp_main As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents gp_filters As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_release As System.Windows.Forms.Button
    Friend WithEvents chk_usr_lgin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_bill_resv As System.Windows.Forms.CheckBox
    Friend WithEvents chk_vh_resv As System.Windows.Forms.CheckBox
    Friend WithEvents chk_rem_repo As System.Windows.Forms.CheckBox
    Friend WithEvents chkResetOldMenus As System.Windows.Forms.CheckBox
End Class
