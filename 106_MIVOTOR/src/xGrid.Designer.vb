<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.oFooter = New System.Windows.Forms.DataGridView()
        Me.oGrid = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        CType(Me.oFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.oFooter)
        Me.GroupBox1.Controls.Add(Me.oGrid)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(422, 159)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(226, 68)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 2
        '
        'oFooter
        '
        Me.oFooter.AllowUserToAddRows = False
        Me.oFooter.AllowUserToDeleteRows = False
        Me.oFooter.AllowUserToResizeColumns = False
        Me.oFooter.AllowUserToResizeRows = False
        Me.oFooter.BackgroundColor = System.Drawing.Color.White
        Me.oFooter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.oFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oFooter.Enabled = False
        Me.oFooter.EnableHeadersVisualStyles = False
        Me.oFooter.Location = New System.Drawing.Point(3, 136)
        Me.oFooter.Name = "oFooter"
        Me.oFooter.ReadOnly = True
        Me.oFooter.Size = New System.Drawing.Size(416, 20)
        Me.oFooter.TabIndex = 1
        '
        'oGrid
        '
        Me.oGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.oGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.oGrid.Location = New System.Drawing.Point(3, 16)
        Me.oGrid.Name = "oGrid"
        Me.oGrid.RowTemplate.Height = 20
        Me.oGrid.Size = New System.Drawing.Size(416, 140)
        Me.oGrid.TabIndex = 0
        '
        'xGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "xGrid"
        Me.Size = New System.Drawing.Size(422, 159)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.oFooter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents oFooter As System.Windows.Forms.DataGridView
    Public WithEvents oGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
