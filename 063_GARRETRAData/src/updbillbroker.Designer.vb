<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class updbillbroker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(updbillbroker))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_update = New System.Windows.Forms.Button()
        Me.PBAR = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.flx)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 1)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(925, 362)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Bills"
        '
        'flx
        '
        Me.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx.Location = New System.Drawing.Point(3, 18)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 19
        Me.flx.ShowCellLabels = True
        Me.flx.ShowCursor = True
        Me.flx.Size = New System.Drawing.Size(919, 341)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 0
        Me.flx.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(802, 366)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(126, 28)
        Me.btn_close.TabIndex = 1
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_update
        '
        Me.btn_update.Location = New System.Drawing.Point(674, 366)
        Me.btn_update.Name = "btn_update"
        Me.btn_update.Size = New System.Drawing.Size(126, 28)
        Me.btn_update.TabIndex = 2
        Me.btn_update.Text = "&Update [F6]"
        Me.btn_update.UseVisualStyleBackColor = True
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(3, 371)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Size = New System.Drawing.Size(665, 23)
        Me.PBAR.TabIndex = 3
        Me.PBAR.Text = "[Formatted]"
        '
        'updbillbroker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(930, 398)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.btn_update)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "updbillbroker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "updbillbroker"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_update As System.Windows.Forms.Button
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PBAR As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
End Class
