<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class syncform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(syncform))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_oldyr = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flxnewyr = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_next = New System.Windows.Forms.Button()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.flx_oldyr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.flxnewyr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.flx_oldyr)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(911, 156)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Source [2010-2011]"
        '
        'flx_oldyr
        '
        Me.flx_oldyr.AllowEditing = False
        Me.flx_oldyr.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_oldyr.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.flx_oldyr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_oldyr.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_oldyr.Location = New System.Drawing.Point(3, 18)
        Me.flx_oldyr.Name = "flx_oldyr"
        Me.flx_oldyr.Rows.DefaultSize = 19
        Me.flx_oldyr.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_oldyr.ShowCellLabels = True
        Me.flx_oldyr.Size = New System.Drawing.Size(905, 135)
        Me.flx_oldyr.StyleInfo = resources.GetString("flx_oldyr.StyleInfo")
        Me.flx_oldyr.TabIndex = 0
        Me.flx_oldyr.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.flxnewyr)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(5, 161)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(911, 280)
        Me.UltraGroupBox2.TabIndex = 1
        Me.UltraGroupBox2.Text = "Destination [2011-2012]"
        '
        'flxnewyr
        '
        Me.flxnewyr.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flxnewyr.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.flxnewyr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flxnewyr.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flxnewyr.Location = New System.Drawing.Point(3, 18)
        Me.flxnewyr.Name = "flxnewyr"
        Me.flxnewyr.Rows.DefaultSize = 19
        Me.flxnewyr.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxnewyr.ShowCellLabels = True
        Me.flxnewyr.ShowCursor = True
        Me.flxnewyr.Size = New System.Drawing.Size(905, 259)
        Me.flxnewyr.StyleInfo = resources.GetString("flxnewyr.StyleInfo")
        Me.flxnewyr.TabIndex = 0
        Me.flxnewyr.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(799, 444)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(117, 28)
        Me.btn_close.TabIndex = 2
        Me.btn_close.Text = "&Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_next
        '
        Me.btn_next.Enabled = False
        Me.btn_next.Location = New System.Drawing.Point(676, 444)
        Me.btn_next.Name = "btn_next"
        Me.btn_next.Size = New System.Drawing.Size(117, 28)
        Me.btn_next.TabIndex = 3
        Me.btn_next.Text = "&Next"
        Me.btn_next.UseVisualStyleBackColor = True
        '
        'syncform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 479)
        Me.Controls.Add(Me.btn_next)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "syncform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "syncform"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.flx_oldyr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.flxnewyr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_oldyr As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flxnewyr As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_next As System.Windows.Forms.Button
End Class
