<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowUserGrp
    Inherits MIVOTOR.SuperClass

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
        Me.oGroup = New SLGET(Me.components)
        Me.SlLabel1 = New SLLabel(Me.components)
        Me.SuspendLayout()
        '
        'oGroup
        '
        Me.oGroup.AllowKeys = SLGET.AllowedKeys.Uppercase
        Me.oGroup.BackColor = System.Drawing.Color.White
        Me.oGroup.Cargo = 0
        Me.oGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oGroup.DecimalLength = 0
        Me.oGroup.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.oGroup.Location = New System.Drawing.Point(114, 38)
        Me.oGroup.Name = "oGroup"
        Me.oGroup.SaveToFld = ""
        Me.oGroup.SetMask = Nothing
        Me.oGroup.SetValue = ""
        Me.oGroup.Size = New System.Drawing.Size(204, 20)
        Me.oGroup.TabIndex = 0
        Me.oGroup.Value = ""
        '
        'SlLabel1
        '
        Me.SlLabel1.AutoSize = True
        Me.SlLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SlLabel1.Location = New System.Drawing.Point(36, 38)
        Me.SlLabel1.Name = "SlLabel1"
        Me.SlLabel1.Size = New System.Drawing.Size(72, 13)
        Me.SlLabel1.TabIndex = 137
        Me.SlLabel1.Text = "User Group"
        '
        'ShowUserGrp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 116)
        Me.Controls.Add(Me.oGroup)
        Me.Controls.Add(Me.SlLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "ShowUserGrp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "User Group Master"
        Me.Controls.SetChildIndex(Me.SlLabel1, 0)
        Me.Controls.SetChildIndex(Me.oGroup, 0)
        Me.Controls.SetChildIndex(Me.cmdAdd, 0)
        Me.Controls.SetChildIndex(Me.cmdEdit, 0)
        Me.Controls.SetChildIndex(Me.cmdDelete, 0)
        Me.Controls.SetChildIndex(Me.cmdSpec, 0)
        Me.Controls.SetChildIndex(Me.cmdPrint, 0)
        Me.Controls.SetChildIndex(Me.cmdExit, 0)
        Me.Controls.SetChildIndex(Me.CmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdCancel, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oGroup As SLGET
    Friend WithEvents SlLabel1 As SLLabel
End Class
