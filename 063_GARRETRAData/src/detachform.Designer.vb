<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class detachform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(detachform))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btn_read = New System.Windows.Forms.Button()
        Me.mtxt_todt = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_frmdt = New System.Windows.Forms.Label()
        Me.mtxt_frmdt = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_todt = New System.Windows.Forms.Label()
        Me.probar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lbl_pro = New System.Windows.Forms.Label()
        Me.lbl_bills = New System.Windows.Forms.Label()
        Me.btn_Detach = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_port = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_host = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.btn_read)
        Me.UltraGroupBox1.Controls.Add(Me.mtxt_todt)
        Me.UltraGroupBox1.Controls.Add(Me.lbl_frmdt)
        Me.UltraGroupBox1.Controls.Add(Me.mtxt_frmdt)
        Me.UltraGroupBox1.Controls.Add(Me.lbl_todt)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 56)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(471, 56)
        Me.UltraGroupBox1.TabIndex = 1
        Me.UltraGroupBox1.Text = "Enrty Date"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'btn_read
        '
        Me.btn_read.Location = New System.Drawing.Point(355, 22)
        Me.btn_read.Name = "btn_read"
        Me.btn_read.Size = New System.Drawing.Size(110, 28)
        Me.btn_read.TabIndex = 2
        Me.btn_read.Text = "&Read [F7]"
        Me.btn_read.UseVisualStyleBackColor = True
        '
        'mtxt_todt
        '
        Me.mtxt_todt.BeepOnError = True
        Me.mtxt_todt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mtxt_todt.Location = New System.Drawing.Point(169, 26)
        Me.mtxt_todt.Mask = "00/00/0000"
        Me.mtxt_todt.Name = "mtxt_todt"
        Me.mtxt_todt.Size = New System.Drawing.Size(80, 22)
        Me.mtxt_todt.TabIndex = 1
        Me.mtxt_todt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.mtxt_todt.ValidatingType = GetType(Date)
        '
        'lbl_frmdt
        '
        Me.lbl_frmdt.AutoSize = True
        Me.lbl_frmdt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_frmdt.Location = New System.Drawing.Point(7, 29)
        Me.lbl_frmdt.Name = "lbl_frmdt"
        Me.lbl_frmdt.Size = New System.Drawing.Size(38, 14)
        Me.lbl_frmdt.TabIndex = 9
        Me.lbl_frmdt.Text = "From:"
        '
        'mtxt_frmdt
        '
        Me.mtxt_frmdt.BeepOnError = True
        Me.mtxt_frmdt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mtxt_frmdt.Location = New System.Drawing.Point(51, 26)
        Me.mtxt_frmdt.Mask = "00/00/0000"
        Me.mtxt_frmdt.Name = "mtxt_frmdt"
        Me.mtxt_frmdt.Size = New System.Drawing.Size(80, 22)
        Me.mtxt_frmdt.TabIndex = 0
        Me.mtxt_frmdt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.mtxt_frmdt.ValidatingType = GetType(Date)
        '
        'lbl_todt
        '
        Me.lbl_todt.AutoSize = True
        Me.lbl_todt.BackColor = System.Drawing.Color.Transparent
        Me.lbl_todt.Location = New System.Drawing.Point(137, 29)
        Me.lbl_todt.Name = "lbl_todt"
        Me.lbl_todt.Size = New System.Drawing.Size(26, 14)
        Me.lbl_todt.TabIndex = 10
        Me.lbl_todt.Text = "To:"
        '
        'probar
        '
        Me.probar.Location = New System.Drawing.Point(10, 72)
        Me.probar.Name = "probar"
        Me.probar.Size = New System.Drawing.Size(455, 21)
        Me.probar.TabIndex = 1
        Me.probar.Text = "[Formatted]"
        '
        'lbl_pro
        '
        Me.lbl_pro.AutoSize = True
        Me.lbl_pro.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro.Location = New System.Drawing.Point(7, 55)
        Me.lbl_pro.Name = "lbl_pro"
        Me.lbl_pro.Size = New System.Drawing.Size(16, 14)
        Me.lbl_pro.TabIndex = 12
        Me.lbl_pro.Text = "#"
        '
        'lbl_bills
        '
        Me.lbl_bills.AutoSize = True
        Me.lbl_bills.BackColor = System.Drawing.Color.Transparent
        Me.lbl_bills.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_bills.Location = New System.Drawing.Point(7, 16)
        Me.lbl_bills.Name = "lbl_bills"
        Me.lbl_bills.Size = New System.Drawing.Size(15, 14)
        Me.lbl_bills.TabIndex = 14
        Me.lbl_bills.Text = "0"
        '
        'btn_Detach
        '
        Me.btn_Detach.Location = New System.Drawing.Point(243, 223)
        Me.btn_Detach.Name = "btn_Detach"
        Me.btn_Detach.Size = New System.Drawing.Size(110, 28)
        Me.btn_Detach.TabIndex = 3
        Me.btn_Detach.Text = "&Detach [F8]"
        Me.btn_Detach.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(355, 223)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(110, 28)
        Me.btn_Close.TabIndex = 4
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.txt_port)
        Me.UltraGroupBox3.Controls.Add(Me.Label2)
        Me.UltraGroupBox3.Controls.Add(Me.txt_host)
        Me.UltraGroupBox3.Controls.Add(Me.Label1)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(0, 1)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(471, 55)
        Me.UltraGroupBox3.TabIndex = 0
        Me.UltraGroupBox3.Text = "Secondary Server"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txt_port
        '
        Me.txt_port.Location = New System.Drawing.Point(403, 25)
        Me.txt_port.Name = "txt_port"
        Me.txt_port.Size = New System.Drawing.Size(62, 22)
        Me.txt_port.TabIndex = 1
        Me.txt_port.Text = "3311"
        Me.txt_port.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(363, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 14)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Port:"
        '
        'txt_host
        '
        Me.txt_host.Location = New System.Drawing.Point(51, 25)
        Me.txt_host.Name = "txt_host"
        Me.txt_host.Size = New System.Drawing.Size(306, 22)
        Me.txt_host.TabIndex = 0
        Me.txt_host.Text = "localhost"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 14)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Host:"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.lbl_bills)
        Me.UltraGroupBox2.Controls.Add(Me.probar)
        Me.UltraGroupBox2.Controls.Add(Me.lbl_pro)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(0, 111)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(471, 111)
        Me.UltraGroupBox2.TabIndex = 2
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'detachform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 253)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Detach)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "detachform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "detachform"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents mtxt_todt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_frmdt As System.Windows.Forms.Label
    Friend WithEvents mtxt_frmdt As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_todt As System.Windows.Forms.Label
    Friend WithEvents btn_read As System.Windows.Forms.Button
    Friend WithEvents lbl_pro As System.Windows.Forms.Label
    Friend WithEvents probar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents lbl_bills As System.Windows.Forms.Label
    Friend WithEvents btn_Detach As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_host As System.Windows.Forms.TextBox
    Friend WithEvents txt_port As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
End Class
