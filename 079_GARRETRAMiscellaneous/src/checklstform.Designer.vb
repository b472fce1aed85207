Imports System.Windows.Forms
Imports System.Windows.Forms.Control
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class checklstform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(checklstform))
        Me.btn_mv_close = New System.Windows.Forms.Button()
        Me.btn_mv_print = New System.Windows.Forms.Button()
        Me.cmb_mv_types = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_mv_load = New System.Windows.Forms.Button()
        Me.cmb_mv_chmnus = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_mv_pamnus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rb_mv_inv = New System.Windows.Forms.RadioButton()
        Me.rb_mv_trans = New System.Windows.Forms.RadioButton()
        Me.flx_vm = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.flx_vm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_mv_close
        '
        Me.btn_mv_close.Location = New System.Drawing.Point(721, 38)
        Me.btn_mv_close.Name = "btn_mv_close"
        Me.btn_mv_close.Size = New System.Drawing.Size(109, 28)
        Me.btn_mv_close.TabIndex = 7
        Me.btn_mv_close.Text = "&Close [F9]"
        Me.btn_mv_close.UseVisualStyleBackColor = True
        '
        'btn_mv_print
        '
        Me.btn_mv_print.Location = New System.Drawing.Point(606, 38)
        Me.btn_mv_print.Name = "btn_mv_print"
        Me.btn_mv_print.Size = New System.Drawing.Size(109, 28)
        Me.btn_mv_print.TabIndex = 6
        Me.btn_mv_print.Text = "&Print [Ctrl+P]"
        Me.btn_mv_print.UseVisualStyleBackColor = True
        '
        'cmb_mv_types
        '
        Me.cmb_mv_types.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_mv_types.FormattingEnabled = True
        Me.cmb_mv_types.Items.AddRange(New Object() {"Missing Only", "Occupied", "Both"})
        Me.cmb_mv_types.Location = New System.Drawing.Point(533, 13)
        Me.cmb_mv_types.Name = "cmb_mv_types"
        Me.cmb_mv_types.Size = New System.Drawing.Size(182, 22)
        Me.cmb_mv_types.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(488, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 14)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Type:"
        '
        'btn_mv_load
        '
        Me.btn_mv_load.Location = New System.Drawing.Point(491, 38)
        Me.btn_mv_load.Name = "btn_mv_load"
        Me.btn_mv_load.Size = New System.Drawing.Size(109, 28)
        Me.btn_mv_load.TabIndex = 5
        Me.btn_mv_load.Text = "&Load [F5]"
        Me.btn_mv_load.UseVisualStyleBackColor = True
        '
        'cmb_mv_chmnus
        '
        Me.cmb_mv_chmnus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_mv_chmnus.FormattingEnabled = True
        Me.cmb_mv_chmnus.Location = New System.Drawing.Point(194, 40)
        Me.cmb_mv_chmnus.Name = "cmb_mv_chmnus"
        Me.cmb_mv_chmnus.Size = New System.Drawing.Size(288, 22)
        Me.cmb_mv_chmnus.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(102, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 14)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Child Menus:"
        '
        'cmb_mv_pamnus
        '
        Me.cmb_mv_pamnus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_mv_pamnus.FormattingEnabled = True
        Me.cmb_mv_pamnus.Location = New System.Drawing.Point(194, 13)
        Me.cmb_mv_pamnus.Name = "cmb_mv_pamnus"
        Me.cmb_mv_pamnus.Size = New System.Drawing.Size(288, 22)
        Me.cmb_mv_pamnus.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(102, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Parent Menus:"
        '
        'rb_mv_inv
        '
        Me.rb_mv_inv.AutoSize = True
        Me.rb_mv_inv.Location = New System.Drawing.Point(8, 41)
        Me.rb_mv_inv.Name = "rb_mv_inv"
        Me.rb_mv_inv.Size = New System.Drawing.Size(86, 18)
        Me.rb_mv_inv.TabIndex = 1
        Me.rb_mv_inv.Text = "&Inventories"
        Me.rb_mv_inv.UseVisualStyleBackColor = True
        Me.rb_mv_inv.Visible = False
        '
        'rb_mv_trans
        '
        Me.rb_mv_trans.AutoSize = True
        Me.rb_mv_trans.Checked = True
        Me.rb_mv_trans.Location = New System.Drawing.Point(8, 14)
        Me.rb_mv_trans.Name = "rb_mv_trans"
        Me.rb_mv_trans.Size = New System.Drawing.Size(93, 18)
        Me.rb_mv_trans.TabIndex = 0
        Me.rb_mv_trans.TabStop = True
        Me.rb_mv_trans.Text = "&Transactions"
        Me.rb_mv_trans.UseVisualStyleBackColor = True
        '
        'flx_vm
        '
        Me.flx_vm.AllowEditing = False
        Me.flx_vm.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_vm.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_vm.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_vm.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_vm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_vm.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_vm.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_vm.Location = New System.Drawing.Point(0, 72)
        Me.flx_vm.Name = "flx_vm"
        Me.flx_vm.Rows.Count = 0
        Me.flx_vm.Rows.DefaultSize = 21
        Me.flx_vm.Rows.Fixed = 0
        Me.flx_vm.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_vm.ShowCellLabels = True
        Me.flx_vm.ShowCursor = True
        Me.flx_vm.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_vm.Size = New System.Drawing.Size(1154, 375)
        Me.flx_vm.StyleInfo = resources.GetString("flx_vm.StyleInfo")
        Me.flx_vm.TabIndex = 1
        Me.flx_vm.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rb_mv_trans)
        Me.Panel1.Controls.Add(Me.btn_mv_close)
        Me.Panel1.Controls.Add(Me.rb_mv_inv)
        Me.Panel1.Controls.Add(Me.cmb_mv_pamnus)
        Me.Panel1.Controls.Add(Me.btn_mv_print)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btn_mv_load)
        Me.Panel1.Controls.Add(Me.cmb_mv_types)
        Me.Panel1.Controls.Add(Me.cmb_mv_chmnus)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1154, 72)
        Me.Panel1.TabIndex = 8
        '
        'checklstform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1154, 447)
        Me.Controls.Add(Me.flx_vm)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "checklstform"
        Me.ShowInTaskbar = False
        Me.Text = "checklstform"
        CType(Me.flx_vm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rb_mv_inv As System.Windows.Forms.RadioButton
    Friend WithEvents rb_mv_trans As System.Windows.Forms.RadioButton
    Friend WithEvents cmb_mv_chmnus As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_mv_pamnus As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_mv_load As System.Windows.Forms.Button
    Friend WithEvents cmb_mv_types As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_mv_close As System.Windows.Forms.Button
    Friend WithEvents btn_mv_print As System.Windows.Forms.Button
    Friend WithEvents flx_vm As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
