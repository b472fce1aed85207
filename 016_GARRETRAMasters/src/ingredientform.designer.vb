<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ingredientform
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ingredientform))
        Me.gp_item = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmb_items = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gp_incred = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_incred = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.errpr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btn_del = New System.Windows.Forms.Button()
        CType(Me.gp_item, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_item.SuspendLayout()
        CType(Me.gp_incred, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_incred.SuspendLayout()
        CType(Me.flx_incred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.errpr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gp_item
        '
        Me.gp_item.Controls.Add(Me.cmb_items)
        Me.gp_item.Controls.Add(Me.Label1)
        Me.gp_item.Location = New System.Drawing.Point(3, 2)
        Me.gp_item.Name = "gp_item"
        Me.gp_item.Size = New System.Drawing.Size(555, 61)
        Me.gp_item.TabIndex = 0
        Me.gp_item.Text = "Parent Item"
        Me.gp_item.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'cmb_items
        '
        Me.cmb_items.FormattingEnabled = True
        Me.cmb_items.Location = New System.Drawing.Point(84, 21)
        Me.cmb_items.Name = "cmb_items"
        Me.cmb_items.Size = New System.Drawing.Size(448, 22)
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
        Me.gp_incred.Controls.Add(Me.flx_incred)
        Me.gp_incred.Location = New System.Drawing.Point(3, 63)
        Me.gp_incred.Name = "gp_incred"
        Me.gp_incred.Size = New System.Drawing.Size(555, 291)
        Me.gp_incred.TabIndex = 1
        Me.gp_incred.Text = "Ingredients [Keys : Ins - Inserts new row | Shift+Del - Deletes selected rows]"
        Me.gp_incred.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_incred
        '
        Me.flx_incred.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_incred.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_incred.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_incred.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_incred.Location = New System.Drawing.Point(5, 21)
        Me.flx_incred.Name = "flx_incred"
        Me.flx_incred.Rows.Count = 1
        Me.flx_incred.Rows.DefaultSize = 19
        Me.flx_incred.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.flx_incred.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flx_incred.ShowCellLabels = True
        Me.flx_incred.ShowCursor = True
        Me.flx_incred.Size = New System.Drawing.Size(544, 265)
        Me.flx_incred.StyleInfo = resources.GetString("flx_incred.StyleInfo")
        Me.flx_incred.TabIndex = 0
        Me.flx_incred.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(451, 357)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(107, 28)
        Me.btn_close.TabIndex = 2
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(342, 357)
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
        'btn_del
        '
        Me.btn_del.Location = New System.Drawing.Point(229, 357)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(107, 28)
        Me.btn_del.TabIndex = 4
        Me.btn_del.Text = "&Delete [Ctrl+D]"
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'ingredientform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 389)
        Me.Controls.Add(Me.btn_del)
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
        Me.Name = "ingredientform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ingredientform"
        CType(Me.gp_item, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_item.ResumeLayout(False)
        Me.gp_item.PerformLayout()
        CType(Me.gp_incred, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_incred.ResumeLayout(False)
        CType(Me.flx_incred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errpr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gp_item As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmb_items As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gp_incred As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_incred As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents errpr As System.Windows.Forms.ErrorProvider
    Friend WithEvents btn_del As System.Windows.Forms.Button
End Class
