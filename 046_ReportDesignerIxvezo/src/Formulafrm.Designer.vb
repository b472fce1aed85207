<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Formulafrm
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
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lstBox = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtExpression = New System.Windows.Forms.RichTextBox()
        Me.btn_Clear = New System.Windows.Forms.Button()
        Me.btn_Multy = New System.Windows.Forms.Button()
        Me.btn_Division = New System.Windows.Forms.Button()
        Me.btn_Subtract = New System.Windows.Forms.Button()
        Me.btn_Plus = New System.Windows.Forms.Button()
        Me.btn_Verify = New System.Windows.Forms.Button()
        Me.btn_Insert = New System.Windows.Forms.Button()
        Me.tmr_KeyPress = New System.Windows.Forms.Timer(Me.components)
        Me.hlpProvder = New System.Windows.Forms.HelpProvider()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.hlpProvder.SetHelpNavigator(Me.btn_Cancel, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Cancel, "Cancels the Formula WorkShop")
        Me.btn_Cancel.Location = New System.Drawing.Point(368, 186)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.hlpProvder.SetShowHelp(Me.btn_Cancel, True)
        Me.btn_Cancel.Size = New System.Drawing.Size(99, 28)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lstBox
        '
        Me.lstBox.FormattingEnabled = True
        Me.hlpProvder.SetHelpNavigator(Me.lstBox, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.lstBox, "Existed data fields")
        Me.lstBox.Location = New System.Drawing.Point(6, 40)
        Me.lstBox.Name = "lstBox"
        Me.hlpProvder.SetShowHelp(Me.lstBox, True)
        Me.lstBox.Size = New System.Drawing.Size(120, 121)
        Me.lstBox.Sorted = True
        Me.lstBox.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lstBox)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(455, 167)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "New Formula"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Formula Fields"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtExpression)
        Me.GroupBox2.Controls.Add(Me.btn_Clear)
        Me.GroupBox2.Controls.Add(Me.btn_Multy)
        Me.GroupBox2.Controls.Add(Me.btn_Division)
        Me.GroupBox2.Controls.Add(Me.btn_Subtract)
        Me.GroupBox2.Controls.Add(Me.btn_Plus)
        Me.GroupBox2.Controls.Add(Me.btn_Verify)
        Me.GroupBox2.Location = New System.Drawing.Point(132, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(314, 141)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Expression Editor"
        '
        'txtExpression
        '
        Me.txtExpression.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtExpression.CausesValidation = False
        Me.txtExpression.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpression.Location = New System.Drawing.Point(6, 48)
        Me.txtExpression.Name = "txtExpression"
        Me.txtExpression.Size = New System.Drawing.Size(302, 54)
        Me.txtExpression.TabIndex = 7
        Me.txtExpression.Text = ""
        '
        'btn_Clear
        '
        Me.btn_Clear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Clear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Clear.ForeColor = System.Drawing.Color.Blue
        Me.hlpProvder.SetHelpNavigator(Me.btn_Clear, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Clear, "Clears the Expression Editor")
        Me.btn_Clear.Location = New System.Drawing.Point(286, 20)
        Me.btn_Clear.Name = "btn_Clear"
        Me.hlpProvder.SetShowHelp(Me.btn_Clear, True)
        Me.btn_Clear.Size = New System.Drawing.Size(22, 22)
        Me.btn_Clear.TabIndex = 5
        Me.btn_Clear.Text = "C"
        Me.btn_Clear.UseVisualStyleBackColor = True
        '
        'btn_Multy
        '
        Me.btn_Multy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Multy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Multy.ForeColor = System.Drawing.Color.Blue
        Me.hlpProvder.SetHelpNavigator(Me.btn_Multy, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Multy, "Insert Multiplication Operator to Expression Editor")
        Me.btn_Multy.Location = New System.Drawing.Point(248, 20)
        Me.btn_Multy.Name = "btn_Multy"
        Me.hlpProvder.SetShowHelp(Me.btn_Multy, True)
        Me.btn_Multy.Size = New System.Drawing.Size(22, 22)
        Me.btn_Multy.TabIndex = 4
        Me.btn_Multy.Text = "*"
        Me.btn_Multy.UseVisualStyleBackColor = True
        '
        'btn_Division
        '
        Me.btn_Division.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Division.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Division.ForeColor = System.Drawing.Color.Blue
        Me.hlpProvder.SetHelpNavigator(Me.btn_Division, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Division, "Insert Divisional Operator to Expression Editor")
        Me.btn_Division.Location = New System.Drawing.Point(220, 20)
        Me.btn_Division.Name = "btn_Division"
        Me.hlpProvder.SetShowHelp(Me.btn_Division, True)
        Me.btn_Division.Size = New System.Drawing.Size(22, 22)
        Me.btn_Division.TabIndex = 3
        Me.btn_Division.Text = "/"
        Me.btn_Division.UseVisualStyleBackColor = True
        '
        'btn_Subtract
        '
        Me.btn_Subtract.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Subtract.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Subtract.ForeColor = System.Drawing.Color.Blue
        Me.hlpProvder.SetHelpNavigator(Me.btn_Subtract, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Subtract, "Insert Subtraction Operator to Expression Editor")
        Me.btn_Subtract.Location = New System.Drawing.Point(192, 20)
        Me.btn_Subtract.Name = "btn_Subtract"
        Me.hlpProvder.SetShowHelp(Me.btn_Subtract, True)
        Me.btn_Subtract.Size = New System.Drawing.Size(22, 22)
        Me.btn_Subtract.TabIndex = 2
        Me.btn_Subtract.Text = "-"
        Me.btn_Subtract.UseVisualStyleBackColor = True
        '
        'btn_Plus
        '
        Me.btn_Plus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Plus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Plus.ForeColor = System.Drawing.Color.Blue
        Me.hlpProvder.SetHelpNavigator(Me.btn_Plus, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Plus, "Insert Addition Operator to Expression Editor")
        Me.btn_Plus.Location = New System.Drawing.Point(164, 20)
        Me.btn_Plus.Name = "btn_Plus"
        Me.hlpProvder.SetShowHelp(Me.btn_Plus, True)
        Me.btn_Plus.Size = New System.Drawing.Size(22, 22)
        Me.btn_Plus.TabIndex = 1
        Me.btn_Plus.Text = "+"
        Me.btn_Plus.UseVisualStyleBackColor = True
        '
        'btn_Verify
        '
        Me.hlpProvder.SetHelpNavigator(Me.btn_Verify, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Verify, "Verify the Expression before insertion.")
        Me.btn_Verify.Location = New System.Drawing.Point(248, 108)
        Me.btn_Verify.Name = "btn_Verify"
        Me.hlpProvder.SetShowHelp(Me.btn_Verify, True)
        Me.btn_Verify.Size = New System.Drawing.Size(60, 27)
        Me.btn_Verify.TabIndex = 6
        Me.btn_Verify.Text = "&Verify"
        Me.btn_Verify.UseVisualStyleBackColor = True
        '
        'btn_Insert
        '
        Me.hlpProvder.SetHelpNavigator(Me.btn_Insert, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvder.SetHelpString(Me.btn_Insert, "Insert the verified Expression to Report.")
        Me.btn_Insert.Location = New System.Drawing.Point(263, 185)
        Me.btn_Insert.Name = "btn_Insert"
        Me.hlpProvder.SetShowHelp(Me.btn_Insert, True)
        Me.btn_Insert.Size = New System.Drawing.Size(99, 28)
        Me.btn_Insert.TabIndex = 1
        Me.btn_Insert.Text = "&Insert"
        Me.btn_Insert.UseVisualStyleBackColor = True
        '
        'tmr_KeyPress
        '
        Me.tmr_KeyPress.Interval = 170
        '
        'Formulafrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(483, 220)
        Me.Controls.Add(Me.btn_Insert)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Formulafrm"
        Me.hlpProvder.SetShowHelp(Me, False)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formulafrm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lstBox As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Verify As System.Windows.Forms.Button
    Friend WithEvents btn_Insert As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Subtract As System.Windows.Forms.Button
    Friend WithEvents btn_Plus As System.Windows.Forms.Button
    Friend WithEvents btn_Multy As System.Windows.Forms.Button
    Friend WithEvents btn_Division As System.Windows.Forms.Button
    Friend WithEvents btn_Clear As System.Windows.Forms.Button
    Friend WithEvents tmr_KeyPress As System.Windows.Forms.Timer
    Friend WithEvents hlpProvder As System.Windows.Forms.HelpProvider
    Friend WithEvents txtExpression As System.Windows.Forms.RichTextBox
End Class
