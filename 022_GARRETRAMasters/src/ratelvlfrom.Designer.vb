<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ratelvlfrom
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ratelvlfrom))
        Me.gp_item = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_code = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_items = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gp_incred = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_levels = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.components = New System.ComponentModel.Container()
        Me.errpr = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.gp_item, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_item.SuspendLayout()
        CType(Me.gp_incred, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_incred.SuspendLayout()
        CType(Me.flx_levels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errpr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gp_item
        '
        Me.gp_item.Controls.Add(Me.txt_code)
        Me.gp_item.Controls.Add(Me.Label2)
        Me.gp_item.Controls.Add(Me.cmb_items)
        Me.gp_item.Controls.Add(Me.Label1)
        Me.gp_item.Location = New System.Drawing.Point(3, 2)
        Me.gp_item.Name = "gp_item"
        Me.gp_item.Size = New System.Drawing.Size(688, 61)
        Me.gp_item.TabIndex = 0
        Me.gp_item.Text = "Parent Item"
        Me.gp_item.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txt_code
        '
        Me.txt_code.BackColor = System.Drawing.Color.White
        Me.txt_code.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_code.ForeColor = System.Drawing.Color.Maroon
        Me.txt_code.Location = New System.Drawing.Point(568, 21)
        Me.txt_code.Name = "txt_code"
        Me.txt_code.ReadOnly = True
        Me.txt_code.Size = New System.Drawing.Size(110, 22)
        Me.txt_code.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(523, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Code:"
        '
        'cmb_items
        '
        Me.cmb_items.FormattingEnabled = True
        Me.cmb_items.Location = New System.Drawing.Point(84, 21)
        Me.cmb_items.Name = "cmb_items"
        Me.cmb_items.Size = New System.Drawing.Size(433, 22)
        Me.cmb_items.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Item Name:"
        '
        'gp_incred
        '
        Me.gp_incred.Controls.Add(Me.flx_levels)
        Me.gp_incred.Location = New System.Drawing.Point(3, 63)
        Me.gp_incred.Name = "gp_incred"
        Me.gp_incred.Size = New System.Drawing.Size(688, 291)
        Me.gp_incred.TabIndex = 1
        Me.gp_incred.Text = "Rate Level [Keys : Ins - Inserts new row | Shift+Del - Deletes selected rows]"
        Me.gp_incred.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_levels
        '
        Me.flx_levels.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Flat
        Me.flx_levels.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_levels.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_levels.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_levels.Location = New System.Drawing.Point(5, 21)
        Me.flx_levels.Name = "flx_levels"
        Me.flx_levels.Rows.Count = 1
        Me.flx_levels.Rows.DefaultSize = 19
        Me.flx_levels.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.flx_levels.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_levels.ShowCellLabels = True
        Me.flx_levels.ShowCursor = True
        Me.flx_levels.Size = New System.Drawing.Size(678, 265)
        Me.flx_levels.StyleInfo = resources.GetString("flx_levels.StyleInfo")
        Me.flx_levels.TabIndex = 0
        Me.flx_levels.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(584, 357)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(107, 28)
        Me.btn_close.TabIndex = 2
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(475, 357)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(107, 28)
        Me.btn_Save.TabIndex = 3
        Me.btn_Save.Text = "&Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'errpr
        '
        Me.errpr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.errpr.ContainerControl = Me
        '
        'ratelvlfrom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(693, 388)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.gp_incred)
        Me.Controls.Add(Me.gp_item)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ratelvlfrom"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ratelvlform"
        CType(Me.gp_item, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_item.ResumeLayout(False)
        Me.gp_item.PerformLayout()
        CType(Me.gp_incred, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_incred.ResumeLayout(False)
        CType(Me.flx_levels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errpr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gp_item As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmb_items As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gp_incred As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_levels As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents errpr As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_code As System.Windows.Forms.TextBox
End Class
