<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sndbillform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(sndbillform))
        Me.gp_1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_startsnd = New System.Windows.Forms.Button()
        Me.probar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lbl_pro_text = New System.Windows.Forms.Label()
        Me.btn_refresh = New System.Windows.Forms.Button()
        Me.btn_reject = New System.Windows.Forms.Button()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.chkRejAll = New System.Windows.Forms.CheckBox()
        CType(Me.gp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_1.SuspendLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gp_1
        '
        Me.gp_1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_1.Controls.Add(Me.flx)
        Me.gp_1.Location = New System.Drawing.Point(12, 12)
        Me.gp_1.Name = "gp_1"
        Me.gp_1.Size = New System.Drawing.Size(591, 222)
        Me.gp_1.TabIndex = 0
        Me.gp_1.Text = "Unsent Bills"
        Me.gp_1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2010
        '
        'flx
        '
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx.Location = New System.Drawing.Point(6, 21)
        Me.flx.Name = "flx"
        Me.flx.Rows.Count = 0
        Me.flx.Rows.DefaultSize = 19
        Me.flx.Rows.Fixed = 0
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx.ShowCellLabels = True
        Me.flx.ShowCursor = True
        Me.flx.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx.Size = New System.Drawing.Size(509, 182)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 6
        Me.flx.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(731, 445)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(145, 28)
        Me.btn_close.TabIndex = 3
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_startsnd
        '
        Me.btn_startsnd.Location = New System.Drawing.Point(389, 445)
        Me.btn_startsnd.Name = "btn_startsnd"
        Me.btn_startsnd.Size = New System.Drawing.Size(145, 28)
        Me.btn_startsnd.TabIndex = 1
        Me.btn_startsnd.Text = "Start &Sending [Ctrl+F8]"
        Me.btn_startsnd.UseVisualStyleBackColor = True
        '
        'probar
        '
        Me.probar.Location = New System.Drawing.Point(12, 454)
        Me.probar.Name = "probar"
        Me.probar.Size = New System.Drawing.Size(202, 19)
        Me.probar.TabIndex = 4
        Me.probar.Text = "[Formatted]"
        '
        'lbl_pro_text
        '
        Me.lbl_pro_text.AutoSize = True
        Me.lbl_pro_text.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_pro_text.Location = New System.Drawing.Point(15, 437)
        Me.lbl_pro_text.Name = "lbl_pro_text"
        Me.lbl_pro_text.Size = New System.Drawing.Size(57, 14)
        Me.lbl_pro_text.TabIndex = 5
        Me.lbl_pro_text.Text = "Sending"
        '
        'btn_refresh
        '
        Me.btn_refresh.Location = New System.Drawing.Point(560, 445)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(145, 28)
        Me.btn_refresh.TabIndex = 2
        Me.btn_refresh.Text = "&Refresh [F5]"
        Me.btn_refresh.UseVisualStyleBackColor = True
        '
        'btn_reject
        '
        Me.btn_reject.Enabled = False
        Me.btn_reject.Location = New System.Drawing.Point(242, 382)
        Me.btn_reject.Name = "btn_reject"
        Me.btn_reject.Size = New System.Drawing.Size(145, 28)
        Me.btn_reject.TabIndex = 6
        Me.btn_reject.Text = "&Reject Message"
        Me.btn_reject.UseVisualStyleBackColor = True
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.BackColor = System.Drawing.Color.Transparent
        Me.chkAll.Location = New System.Drawing.Point(12, 416)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(74, 18)
        Me.chkAll.TabIndex = 7
        Me.chkAll.Text = "Select &all"
        Me.chkAll.UseVisualStyleBackColor = False
        '
        'chkRejAll
        '
        Me.chkRejAll.AutoSize = True
        Me.chkRejAll.BackColor = System.Drawing.Color.Transparent
        Me.chkRejAll.Location = New System.Drawing.Point(104, 416)
        Me.chkRejAll.Name = "chkRejAll"
        Me.chkRejAll.Size = New System.Drawing.Size(75, 18)
        Me.chkRejAll.TabIndex = 8
        Me.chkRejAll.Text = "Re&ject all"
        Me.chkRejAll.UseVisualStyleBackColor = False
        '
        'sndbillform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 485)
        Me.Controls.Add(Me.chkRejAll)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.btn_reject)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.lbl_pro_text)
        Me.Controls.Add(Me.probar)
        Me.Controls.Add(Me.btn_startsnd)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.gp_1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "sndbillform"
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        CType(Me.gp_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_1.ResumeLayout(False)
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gp_1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_startsnd As System.Windows.Forms.Button
    Friend WithEvents probar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents lbl_pro_text As System.Windows.Forms.Label
    Friend WithEvents btn_refresh As System.Windows.Forms.Button
    Friend WithEvents btn_reject As System.Windows.Forms.Button
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkRejAll As System.Windows.Forms.CheckBox
End Class
