<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivatePro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivatePro))
        Me.chkbx_payroll = New System.Windows.Forms.CheckBox()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lbl_line_1 = New System.Windows.Forms.Label()
        Me.txt_org = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_owner = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_act = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_app = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.gp_filters = New System.Windows.Forms.GroupBox()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_filters.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkbx_payroll
        '
        Me.chkbx_payroll.AutoSize = True
        Me.chkbx_payroll.Location = New System.Drawing.Point(90, 76)
        Me.chkbx_payroll.Name = "chkbx_payroll"
        Me.chkbx_payroll.Size = New System.Drawing.Size(100, 18)
        Me.chkbx_payroll.TabIndex = 2
        Me.chkbx_payroll.Text = "Enable Pa&yroll"
        Me.chkbx_payroll.UseVisualStyleBackColor = True
        '
        'flx
        '
        Me.flx.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx.Location = New System.Drawing.Point(10, 100)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 21
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx.ShowCellLabels = True
        Me.flx.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx.Size = New System.Drawing.Size(476, 153)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 3
        Me.flx.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver
        '
        'lbl_line_1
        '
        Me.lbl_line_1.AutoSize = True
        Me.lbl_line_1.Location = New System.Drawing.Point(6, 77)
        Me.lbl_line_1.Name = "lbl_line_1"
        Me.lbl_line_1.Size = New System.Drawing.Size(51, 14)
        Me.lbl_line_1.TabIndex = 4
        Me.lbl_line_1.Text = "Modules"
        '
        'txt_org
        '
        Me.txt_org.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_org.Location = New System.Drawing.Point(90, 46)
        Me.txt_org.Name = "txt_org"
        Me.txt_org.Size = New System.Drawing.Size(396, 22)
        Me.txt_org.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Organization:"
        '
        'txt_owner
        '
        Me.txt_owner.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_owner.Location = New System.Drawing.Point(90, 22)
        Me.txt_owner.Name = "txt_owner"
        Me.txt_owner.Size = New System.Drawing.Size(396, 22)
        Me.txt_owner.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Owner:"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(394, 332)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(109, 28)
        Me.btn_cancel.TabIndex = 3
        Me.btn_cancel.Text = "Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_act
        '
        Me.btn_act.Location = New System.Drawing.Point(279, 332)
        Me.btn_act.Name = "btn_act"
        Me.btn_act.Size = New System.Drawing.Size(109, 28)
        Me.btn_act.TabIndex = 2
        Me.btn_act.Text = "Register [F8]"
        Me.btn_act.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(78, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Register Product"
        '
        'lbl_app
        '
        Me.lbl_app.AutoSize = True
        Me.lbl_app.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_app.ForeColor = System.Drawing.Color.Black
        Me.lbl_app.Location = New System.Drawing.Point(77, 12)
        Me.lbl_app.Name = "lbl_app"
        Me.lbl_app.Size = New System.Drawing.Size(58, 21)
        Me.lbl_app.TabIndex = 1
        Me.lbl_app.Text = "Label4"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Icons
        Me.PictureBox1.Location = New System.Drawing.Point(6, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'gp_filters
        '
        Me.gp_filters.Controls.Add(Me.flx)
        Me.gp_filters.Controls.Add(Me.chkbx_payroll)
        Me.gp_filters.Controls.Add(Me.txt_org)
        Me.gp_filters.Controls.Add(Me.lbl_line_1)
        Me.gp_filters.Controls.Add(Me.txt_owner)
        Me.gp_filters.Controls.Add(Me.Label2)
        Me.gp_filters.Controls.Add(Me.Label1)
        Me.gp_filters.Location = New System.Drawing.Point(6, 67)
        Me.gp_filters.Name = "gp_filters"
        Me.gp_filters.Size = New System.Drawing.Size(497, 259)
        Me.gp_filters.TabIndex = 0
        Me.gp_filters.TabStop = False
        Me.gp_filters.Text = "User Info"
        '
        'ActivatePro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 365)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_app)
        Me.Controls.Add(Me.gp_filters)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btn_act)
        Me.Controls.Add(Me.btn_cancel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ActivatePro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ActivatePro"
        Me.TopMost = True
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_filters.ResumeLayout(False)
        Me.gp_filters.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_cancel As Button
    Friend WithEvents btn_act As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents lbl_app As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents txt_owner As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txt_org As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lbl_line_1 As Label
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chkbx_payroll As CheckBox
    Friend WithEvents gp_filters As GroupBox
End Class
