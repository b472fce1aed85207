<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportPrinting
    Inherits ParamDlg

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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.oGuiPrint = New System.Windows.Forms.RadioButton()
        Me.oDosPrint = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.oDosPrint)
        Me.GroupBox1.Controls.Add(Me.oGuiPrint)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(293, 59)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Printing Type"
        '
        'oGuiPrint
        '
        Me.oGuiPrint.AutoSize = True
        Me.oGuiPrint.Location = New System.Drawing.Point(19, 25)
        Me.oGuiPrint.Name = "oGuiPrint"
        Me.oGuiPrint.Size = New System.Drawing.Size(84, 17)
        Me.oGuiPrint.TabIndex = 0
        Me.oGuiPrint.TabStop = True
        Me.oGuiPrint.Text = "GUI Print"
        Me.oGuiPrint.UseVisualStyleBackColor = True
        '
        'oDosPrint
        '
        Me.oDosPrint.AutoSize = True
        Me.oDosPrint.Location = New System.Drawing.Point(158, 24)
        Me.oDosPrint.Name = "oDosPrint"
        Me.oDosPrint.Size = New System.Drawing.Size(86, 17)
        Me.oDosPrint.TabIndex = 1
        Me.oDosPrint.TabStop = True
        Me.oDosPrint.Text = "DOS Print"
        Me.oDosPrint.UseVisualStyleBackColor = True
        '
        'ReportPrinting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 143)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ReportPrinting"
        Me.Text = "ReportPrinting"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents oDosPrint As System.Windows.Forms.RadioButton
    Friend WithEvents oGuiPrint As System.Windows.Forms.RadioButton
End Class
