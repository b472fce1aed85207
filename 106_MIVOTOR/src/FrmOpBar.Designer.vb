Partial Class FrmOpBar
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents OpBar As JCS.Components.NeroBar
    Friend WithEvents Label2 As Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.OpBar = New JCS.Components.NeroBar
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Location = New System.Drawing.Point(8, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(304, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Visible = False
        '
        'OpBar
        '
        Me.OpBar.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.OpBar.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.OpBar.BackColor = System.Drawing.Color.Transparent
        Me.OpBar.Location = New System.Drawing.Point(8, 45)
        Me.OpBar.Name = "OpBar"
        Me.OpBar.PercentageBasedOn = JCS.Components.NeroBar.NeroBarPercentageCalculationModes.[End]
        Me.OpBar.Size = New System.Drawing.Size(304, 18)
        Me.OpBar.TabIndex = 3
        Me.OpBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmOpBar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 70)
        Me.Controls.Add(Me.OpBar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOpBar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmOpBar"
        Me.ResumeLayout(False)

    End Sub

End Class
