<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class newyearform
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
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(newyearform))
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.CMB_NYR1 = New System.Windows.Forms.ComboBox()
        Me.pbar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lbl_process = New System.Windows.Forms.Label()
        Me.lbl_pro_text = New System.Windows.Forms.Label()
        Me.lbl_newyear = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_create = New System.Windows.Forms.Button()
        Me.lbl_source_year = New System.Windows.Forms.Label()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Center
        Me.UltraGroupBox2.Controls.Add(Me.lbl_source_year)
        Me.UltraGroupBox2.Controls.Add(Me.CMB_NYR1)
        Me.UltraGroupBox2.Controls.Add(Me.pbar)
        Me.UltraGroupBox2.Controls.Add(Me.lbl_process)
        Me.UltraGroupBox2.Controls.Add(Me.lbl_pro_text)
        Me.UltraGroupBox2.Controls.Add(Me.lbl_newyear)
        Me.UltraGroupBox2.Controls.Add(Me.Label3)
        Me.UltraGroupBox2.Controls.Add(Me.Label1)
        Appearance11.FontData.BoldAsString = "False"
        Me.UltraGroupBox2.HeaderAppearance = Appearance11
        Me.UltraGroupBox2.Location = New System.Drawing.Point(2, 2)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(555, 120)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.Text = "Create New Database"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'CMB_NYR1
        '
        Me.CMB_NYR1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_NYR1.FormattingEnabled = True
        Me.CMB_NYR1.Location = New System.Drawing.Point(93, 47)
        Me.CMB_NYR1.Name = "CMB_NYR1"
        Me.CMB_NYR1.Size = New System.Drawing.Size(65, 22)
        Me.CMB_NYR1.TabIndex = 8
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(93, 91)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(456, 21)
        Me.pbar.TabIndex = 7
        Me.pbar.Text = "[Formatted]"
        '
        'lbl_process
        '
        Me.lbl_process.AutoSize = True
        Me.lbl_process.BackColor = System.Drawing.Color.Transparent
        Me.lbl_process.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_process.ForeColor = System.Drawing.Color.Blue
        Me.lbl_process.Location = New System.Drawing.Point(90, 72)
        Me.lbl_process.Name = "lbl_process"
        Me.lbl_process.Size = New System.Drawing.Size(28, 14)
        Me.lbl_process.TabIndex = 5
        Me.lbl_process.Text = "200"
        '
        'lbl_pro_text
        '
        Me.lbl_pro_text.AutoSize = True
        Me.lbl_pro_text.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_text.Location = New System.Drawing.Point(6, 72)
        Me.lbl_pro_text.Name = "lbl_pro_text"
        Me.lbl_pro_text.Size = New System.Drawing.Size(51, 14)
        Me.lbl_pro_text.TabIndex = 4
        Me.lbl_pro_text.Text = "Process:"
        '
        'lbl_newyear
        '
        Me.lbl_newyear.AutoSize = True
        Me.lbl_newyear.BackColor = System.Drawing.Color.Transparent
        Me.lbl_newyear.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_newyear.Location = New System.Drawing.Point(160, 50)
        Me.lbl_newyear.Name = "lbl_newyear"
        Me.lbl_newyear.Size = New System.Drawing.Size(31, 14)
        Me.lbl_newyear.TabIndex = 3
        Me.lbl_newyear.Text = "200"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "New Year:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source Year:"
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(455, 125)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(102, 28)
        Me.btn_cancel.TabIndex = 3
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_create
        '
        Me.btn_create.Location = New System.Drawing.Point(347, 125)
        Me.btn_create.Name = "btn_create"
        Me.btn_create.Size = New System.Drawing.Size(102, 28)
        Me.btn_create.TabIndex = 4
        Me.btn_create.Text = "C&reate [F8]"
        Me.btn_create.UseVisualStyleBackColor = True
        '
        'lbl_source_year
        '
        Me.lbl_source_year.AutoSize = True
        Me.lbl_source_year.BackColor = System.Drawing.Color.Transparent
        Me.lbl_source_year.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_source_year.Location = New System.Drawing.Point(90, 25)
        Me.lbl_source_year.Name = "lbl_source_year"
        Me.lbl_source_year.Size = New System.Drawing.Size(31, 14)
        Me.lbl_source_year.TabIndex = 9
        Me.lbl_source_year.Text = "200"
        '
        'newyearform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(558, 157)
        Me.Controls.Add(Me.btn_create)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "newyearform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "newyearform"
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_create As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_newyear As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_process As System.Windows.Forms.Label
    Friend WithEvents lbl_pro_text As System.Windows.Forms.Label
    Friend WithEvents pbar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents CMB_NYR1 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_source_year As System.Windows.Forms.Label
End Class
