<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpbalBasic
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpbalBasic))
        Me.txt_bacno = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.optCr = New System.Windows.Forms.RadioButton()
        Me.optDr = New System.Windows.Forms.RadioButton()
        Me.numAmount = New C1.Win.C1Input.C1NumericEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAccountName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Addnew = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbStmtDr = New System.Windows.Forms.RadioButton()
        Me.rbStmtCr = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.numstmtamt = New C1.Win.C1Input.C1NumericEdit()
        Me.BTN_DELETE = New System.Windows.Forms.Button()
        CType(Me.numAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.numstmtamt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_bacno
        '
        Me.txt_bacno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_bacno.Location = New System.Drawing.Point(110, 50)
        Me.txt_bacno.MaxLength = 20
        Me.txt_bacno.Name = "txt_bacno"
        Me.txt_bacno.Size = New System.Drawing.Size(299, 22)
        Me.txt_bacno.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 14)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Bank A/C No.:"
        '
        'optCr
        '
        Me.optCr.AutoSize = True
        Me.optCr.BackColor = System.Drawing.Color.Transparent
        Me.optCr.Location = New System.Drawing.Point(321, 77)
        Me.optCr.Name = "optCr"
        Me.optCr.Size = New System.Drawing.Size(81, 18)
        Me.optCr.TabIndex = 4
        Me.optCr.TabStop = True
        Me.optCr.Text = "Cr&edit [Cr]"
        Me.optCr.UseVisualStyleBackColor = False
        '
        'optDr
        '
        Me.optDr.AutoSize = True
        Me.optDr.BackColor = System.Drawing.Color.Transparent
        Me.optDr.Location = New System.Drawing.Point(230, 77)
        Me.optDr.Name = "optDr"
        Me.optDr.Size = New System.Drawing.Size(79, 18)
        Me.optDr.TabIndex = 3
        Me.optDr.TabStop = True
        Me.optDr.Text = "&Debit [Dr]"
        Me.optDr.UseVisualStyleBackColor = False
        '
        'numAmount
        '
        Me.numAmount.DisplayFormat.Inherit = CType(150, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numAmount.DisplayFormat.NullText = "0"
        Me.numAmount.Location = New System.Drawing.Point(110, 75)
        Me.numAmount.Name = "numAmount"
        Me.numAmount.Size = New System.Drawing.Size(111, 22)
        Me.numAmount.TabIndex = 2
        Me.numAmount.Tag = Nothing
        Me.numAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numAmount.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Amount:"
        '
        'txtAccountName
        '
        Me.txtAccountName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAccountName.Location = New System.Drawing.Point(110, 25)
        Me.txtAccountName.Name = "txtAccountName"
        Me.txtAccountName.Size = New System.Drawing.Size(299, 22)
        Me.txtAccountName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Account Name:"
        '
        'btn_Addnew
        '
        Me.btn_Addnew.Location = New System.Drawing.Point(229, 137)
        Me.btn_Addnew.Name = "btn_Addnew"
        Me.btn_Addnew.Size = New System.Drawing.Size(96, 30)
        Me.btn_Addnew.TabIndex = 1
        Me.btn_Addnew.Text = "&Update [F8]"
        Me.btn_Addnew.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(326, 137)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(96, 30)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "&Close [F9]"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Me.UltraGroupBox1.Controls.Add(Me.Panel1)
        Me.UltraGroupBox1.Controls.Add(Me.Label3)
        Me.UltraGroupBox1.Controls.Add(Me.numstmtamt)
        Me.UltraGroupBox1.Controls.Add(Me.txtAccountName)
        Me.UltraGroupBox1.Controls.Add(Me.txt_bacno)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.numAmount)
        Me.UltraGroupBox1.Controls.Add(Me.optDr)
        Me.UltraGroupBox1.Controls.Add(Me.optCr)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 1)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(422, 134)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Opening Balance / Bank Account Number Entry"
        Me.UltraGroupBox1.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rbStmtDr)
        Me.Panel1.Controls.Add(Me.rbStmtCr)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(222, 101)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(194, 27)
        Me.Panel1.TabIndex = 10
        Me.Panel1.Visible = False
        '
        'rbStmtDr
        '
        Me.rbStmtDr.AutoSize = True
        Me.rbStmtDr.BackColor = System.Drawing.Color.Transparent
        Me.rbStmtDr.Location = New System.Drawing.Point(8, 4)
        Me.rbStmtDr.Name = "rbStmtDr"
        Me.rbStmtDr.Size = New System.Drawing.Size(79, 18)
        Me.rbStmtDr.TabIndex = 6
        Me.rbStmtDr.TabStop = True
        Me.rbStmtDr.Text = "&Debit [Dr]"
        Me.rbStmtDr.UseVisualStyleBackColor = False
        '
        'rbStmtCr
        '
        Me.rbStmtCr.AutoSize = True
        Me.rbStmtCr.BackColor = System.Drawing.Color.Transparent
        Me.rbStmtCr.Location = New System.Drawing.Point(99, 4)
        Me.rbStmtCr.Name = "rbStmtCr"
        Me.rbStmtCr.Size = New System.Drawing.Size(81, 18)
        Me.rbStmtCr.TabIndex = 7
        Me.rbStmtCr.TabStop = True
        Me.rbStmtCr.Text = "Cr&edit [Cr]"
        Me.rbStmtCr.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(6, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 14)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Statement Amt.:"
        Me.Label3.Visible = False
        '
        'numstmtamt
        '
        Me.numstmtamt.DisplayFormat.Inherit = CType(150, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numstmtamt.DisplayFormat.NullText = "0"
        Me.numstmtamt.Enabled = False
        Me.numstmtamt.Location = New System.Drawing.Point(110, 103)
        Me.numstmtamt.Name = "numstmtamt"
        Me.numstmtamt.Size = New System.Drawing.Size(111, 22)
        Me.numstmtamt.TabIndex = 5
        Me.numstmtamt.Tag = Nothing
        Me.numstmtamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numstmtamt.Visible = False
        Me.numstmtamt.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'BTN_DELETE
        '
        Me.BTN_DELETE.Location = New System.Drawing.Point(110, 137)
        Me.BTN_DELETE.Name = "BTN_DELETE"
        Me.BTN_DELETE.Size = New System.Drawing.Size(113, 30)
        Me.BTN_DELETE.TabIndex = 3
        Me.BTN_DELETE.Text = "&Delete [Ctrl+D]"
        Me.BTN_DELETE.UseVisualStyleBackColor = True
        '
        'OpbalBasic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 169)
        Me.Controls.Add(Me.BTN_DELETE)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.btn_Addnew)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpbalBasic"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OpbalBasic"
        CType(Me.numAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.numstmtamt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtAccountName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents numAmount As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents optCr As System.Windows.Forms.RadioButton
    Friend WithEvents optDr As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Addnew As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents txt_bacno As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numstmtamt As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbStmtDr As System.Windows.Forms.RadioButton
    Friend WithEvents rbStmtCr As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_DELETE As System.Windows.Forms.Button
End Class
