<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChequeMasterfrm
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChequeMasterfrm))
        Me.GpBox_Details = New System.Windows.Forms.GroupBox
        Me.txtLstUsedChq = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_Chq_Se_to = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_Chq_Se_From = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmb_BankName = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.ErrPrvdr = New System.Windows.Forms.ErrorProvider
        Me.HlpPrvdr = New System.Windows.Forms.HelpProvider
        Me.GpBox_Details.SuspendLayout()
        CType(Me.ErrPrvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GpBox_Details
        '
        Me.GpBox_Details.Controls.Add(Me.txtLstUsedChq)
        Me.GpBox_Details.Controls.Add(Me.Label2)
        Me.GpBox_Details.Controls.Add(Me.txt_Chq_Se_to)
        Me.GpBox_Details.Controls.Add(Me.Label4)
        Me.GpBox_Details.Controls.Add(Me.txt_Chq_Se_From)
        Me.GpBox_Details.Controls.Add(Me.Label3)
        Me.GpBox_Details.Controls.Add(Me.cmb_BankName)
        Me.GpBox_Details.Controls.Add(Me.Label1)
        Me.GpBox_Details.Location = New System.Drawing.Point(7, 3)
        Me.GpBox_Details.Name = "GpBox_Details"
        Me.GpBox_Details.Size = New System.Drawing.Size(458, 106)
        Me.GpBox_Details.TabIndex = 0
        Me.GpBox_Details.TabStop = False
        Me.GpBox_Details.Text = "Details"
        '
        'txtLstUsedChq
        '
        Me.txtLstUsedChq.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLstUsedChq.ForeColor = System.Drawing.Color.White
        Me.txtLstUsedChq.Location = New System.Drawing.Point(135, 74)
        Me.txtLstUsedChq.MaxLength = 20
        Me.txtLstUsedChq.Name = "txtLstUsedChq"
        Me.txtLstUsedChq.ReadOnly = True
        Me.txtLstUsedChq.Size = New System.Drawing.Size(308, 22)
        Me.txtLstUsedChq.TabIndex = 7
        Me.txtLstUsedChq.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 14)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Last Used Cheque:"
        '
        'txt_Chq_Se_to
        '
        Me.txt_Chq_Se_to.Location = New System.Drawing.Point(310, 47)
        Me.txt_Chq_Se_to.MaxLength = 20
        Me.txt_Chq_Se_to.Name = "txt_Chq_Se_to"
        Me.txt_Chq_Se_to.Size = New System.Drawing.Size(133, 22)
        Me.txt_Chq_Se_to.TabIndex = 3
        Me.txt_Chq_Se_to.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(274, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 14)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "to:"
        '
        'txt_Chq_Se_From
        '
        Me.txt_Chq_Se_From.Location = New System.Drawing.Point(135, 47)
        Me.txt_Chq_Se_From.MaxLength = 20
        Me.txt_Chq_Se_From.Name = "txt_Chq_Se_From"
        Me.txt_Chq_Se_From.Size = New System.Drawing.Size(133, 22)
        Me.txt_Chq_Se_From.TabIndex = 2
        Me.txt_Chq_Se_From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Cheque Serial From:"
        '
        'cmb_BankName
        '
        Me.cmb_BankName.FormattingEnabled = True
        Me.HlpPrvdr.SetHelpNavigator(Me.cmb_BankName, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpPrvdr.SetHelpString(Me.cmb_BankName, "Press F5 to refresh Bank List. Select existed Bank and Press Enter to update, if " & _
                "data exists. ")
        Me.cmb_BankName.Location = New System.Drawing.Point(135, 19)
        Me.cmb_BankName.Name = "cmb_BankName"
        Me.HlpPrvdr.SetShowHelp(Me.cmb_BankName, True)
        Me.cmb_BankName.Size = New System.Drawing.Size(308, 22)
        Me.cmb_BankName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bank Name:"
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HlpPrvdr.SetHelpKeyword(Me.btn_Close, "")
        Me.HlpPrvdr.SetHelpNavigator(Me.btn_Close, System.Windows.Forms.HelpNavigator.Topic)
        Me.HlpPrvdr.SetHelpString(Me.btn_Close, "Press Ctrl+Q to Close")
        Me.btn_Close.Location = New System.Drawing.Point(340, 115)
        Me.btn_Close.Name = "btn_Close"
        Me.HlpPrvdr.SetShowHelp(Me.btn_Close, True)
        Me.btn_Close.Size = New System.Drawing.Size(125, 30)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(202, 115)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(132, 30)
        Me.btn_Save.TabIndex = 1
        Me.btn_Save.Text = "Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'ErrPrvdr
        '
        Me.ErrPrvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrPrvdr.ContainerControl = Me
        '
        'ChequeMasterfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Close
        Me.ClientSize = New System.Drawing.Size(472, 150)
        Me.Controls.Add(Me.GpBox_Details)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChequeMasterfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ChequeMasterfrm"
        Me.GpBox_Details.ResumeLayout(False)
        Me.GpBox_Details.PerformLayout()
        CType(Me.ErrPrvdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GpBox_Details As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Chq_Se_to As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Chq_Se_From As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_BankName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents ErrPrvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents HlpPrvdr As System.Windows.Forms.HelpProvider
    Friend WithEvents txtLstUsedChq As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
