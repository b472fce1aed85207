<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRptPrint
    Inherits MIVOTOR.ParamDlg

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
        Me.oCondense = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'oCondense
        '
        Me.oCondense.AutoSize = True
        Me.oCondense.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oCondense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.oCondense.Location = New System.Drawing.Point(12, 12)
        Me.oCondense.Name = "oCondense"
        Me.oCondense.Size = New System.Drawing.Size(178, 18)
        Me.oCondense.TabIndex = 1001
        Me.oCondense.Text = "Print In Condense Mode"
        Me.oCondense.UseVisualStyleBackColor = True
        '
        'FrmRptPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 84)
        Me.Controls.Add(Me.oCondense)
        Me.Name = "FrmRptPrint"
        Me.Text = "Report Printing"
        Me.Controls.SetChildIndex(Me.oCondense, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oCondense As System.Windows.Forms.CheckBox
End Class
