<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendSmsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendSmsForm))
        Me.UnsentGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ItemGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_startsnd = New System.Windows.Forms.Button()
        Me.probar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.lbl_pro_text = New System.Windows.Forms.Label()
        Me.btn_refresh = New System.Windows.Forms.Button()
        Me.gbox_msg = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkRejAll = New System.Windows.Forms.CheckBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.btn_upd = New System.Windows.Forms.Button()
        Me.txt_msg = New System.Windows.Forms.TextBox()
        Me.btn_reject = New System.Windows.Forms.Button()
        CType(Me.UnsentGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UnsentGroupBox.SuspendLayout()
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbox_msg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbox_msg.SuspendLayout()
        Me.SuspendLayout()
        '
        'UnsentGroupBox
        '
        Me.UnsentGroupBox.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.UnsentGroupBox.Controls.Add(Me.ItemGrid)
        Me.UnsentGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.UnsentGroupBox.Name = "UnsentGroupBox"
        Me.UnsentGroupBox.Size = New System.Drawing.Size(591, 220)
        Me.UnsentGroupBox.TabIndex = 0
        Me.UnsentGroupBox.Text = "Unsent Items"
        Me.UnsentGroupBox.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'ItemGrid
        '
        Me.ItemGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.ItemGrid.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.ItemGrid.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ItemGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.ItemGrid.Location = New System.Drawing.Point(6, 21)
        Me.ItemGrid.Name = "ItemGrid"
        Me.ItemGrid.Rows.Count = 0
        Me.ItemGrid.Rows.DefaultSize = 19
        Me.ItemGrid.Rows.Fixed = 0
        Me.ItemGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.ItemGrid.ShowCellLabels = True
        Me.ItemGrid.ShowCursor = True
        Me.ItemGrid.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.ItemGrid.Size = New System.Drawing.Size(509, 182)
        Me.ItemGrid.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.ItemGrid.TabIndex = 6
        Me.ItemGrid.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(731, 445)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(165, 28)
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_startsnd
        '
        Me.btn_startsnd.Location = New System.Drawing.Point(389, 445)
        Me.btn_startsnd.Name = "btn_startsnd"
        Me.btn_startsnd.Size = New System.Drawing.Size(165, 28)
        Me.btn_startsnd.TabIndex = 3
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
        Me.btn_refresh.Size = New System.Drawing.Size(165, 28)
        Me.btn_refresh.TabIndex = 4
        Me.btn_refresh.Text = "&Refresh [F5]"
        Me.btn_refresh.UseVisualStyleBackColor = True
        '
        'gbox_msg
        '
        Me.gbox_msg.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gbox_msg.Controls.Add(Me.chkRejAll)
        Me.gbox_msg.Controls.Add(Me.chkAll)
        Me.gbox_msg.Controls.Add(Me.btn_upd)
        Me.gbox_msg.Controls.Add(Me.txt_msg)
        Me.gbox_msg.Location = New System.Drawing.Point(12, 251)
        Me.gbox_msg.Name = "gbox_msg"
        Me.gbox_msg.Size = New System.Drawing.Size(591, 120)
        Me.gbox_msg.TabIndex = 1
        Me.gbox_msg.Text = "Message"
        Me.gbox_msg.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'chkRejAll
        '
        Me.chkRejAll.AutoSize = True
        Me.chkRejAll.BackColor = System.Drawing.Color.Transparent
        Me.chkRejAll.Location = New System.Drawing.Point(102, 94)
        Me.chkRejAll.Name = "chkRejAll"
        Me.chkRejAll.Size = New System.Drawing.Size(75, 18)
        Me.chkRejAll.TabIndex = 9
        Me.chkRejAll.Text = "Re&ject all"
        Me.chkRejAll.UseVisualStyleBackColor = False
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.BackColor = System.Drawing.Color.Transparent
        Me.chkAll.Location = New System.Drawing.Point(6, 94)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(74, 18)
        Me.chkAll.TabIndex = 4
        Me.chkAll.Text = "Select &all"
        Me.chkAll.UseVisualStyleBackColor = False
        '
        'btn_upd
        '
        Me.btn_upd.Location = New System.Drawing.Point(320, 88)
        Me.btn_upd.Name = "btn_upd"
        Me.btn_upd.Size = New System.Drawing.Size(165, 28)
        Me.btn_upd.TabIndex = 3
        Me.btn_upd.Text = "&Update Message [Ctrl+U]"
        Me.btn_upd.UseVisualStyleBackColor = True
        '
        'txt_msg
        '
        Me.txt_msg.Location = New System.Drawing.Point(6, 22)
        Me.txt_msg.MaxLength = 160
        Me.txt_msg.Multiline = True
        Me.txt_msg.Name = "txt_msg"
        Me.txt_msg.Size = New System.Drawing.Size(479, 62)
        Me.txt_msg.TabIndex = 0
        '
        'btn_reject
        '
        Me.btn_reject.Enabled = False
        Me.btn_reject.Location = New System.Drawing.Point(341, 411)
        Me.btn_reject.Name = "btn_reject"
        Me.btn_reject.Size = New System.Drawing.Size(145, 28)
        Me.btn_reject.TabIndex = 2
        Me.btn_reject.Text = "Re&ject Message [Ctrl+J]"
        Me.btn_reject.UseVisualStyleBackColor = True
        '
        'SendSmsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 485)
        Me.Controls.Add(Me.btn_reject)
        Me.Controls.Add(Me.gbox_msg)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.lbl_pro_text)
        Me.Controls.Add(Me.probar)
        Me.Controls.Add(Me.btn_startsnd)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.UnsentGroupBox)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SendSmsForm"
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        CType(Me.UnsentGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UnsentGroupBox.ResumeLayout(False)
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbox_msg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbox_msg.ResumeLayout(False)
        Me.gbox_msg.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UnsentGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ItemGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_startsnd As System.Windows.Forms.Button
    Friend WithEvents probar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents lbl_pro_text As System.Windows.Forms.Label
    Friend WithEvents btn_refresh As System.Windows.Forms.Button
    Friend WithEvents gbox_msg As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_msg As System.Windows.Forms.TextBox
    Friend WithEvents btn_upd As System.Windows.Forms.Button
    Friend WithEvents btn_reject As System.Windows.Forms.Button
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkRejAll As System.Windows.Forms.CheckBox
End Class
