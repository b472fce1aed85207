<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class expbilform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(expbilform))
        Me.gp_company = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmb_exp_to_co = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_a_co = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gp_btypes = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rb_grey_purchase = New System.Windows.Forms.RadioButton()
        Me.gp_search = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btn_load = New System.Windows.Forms.Button()
        Me.txt_search = New System.Windows.Forms.TextBox()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_export = New System.Windows.Forms.Button()
        Me.gp_vouchers = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_vochers = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.gp_company, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_company.SuspendLayout()
        CType(Me.gp_btypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_btypes.SuspendLayout()
        CType(Me.gp_search, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_search.SuspendLayout()
        CType(Me.gp_vouchers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_vouchers.SuspendLayout()
        CType(Me.flx_vochers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gp_company
        '
        Me.gp_company.Controls.Add(Me.cmb_exp_to_co)
        Me.gp_company.Controls.Add(Me.Label3)
        Me.gp_company.Controls.Add(Me.txt_a_co)
        Me.gp_company.Controls.Add(Me.Label2)
        Me.gp_company.Location = New System.Drawing.Point(12, 30)
        Me.gp_company.Name = "gp_company"
        Me.gp_company.Size = New System.Drawing.Size(430, 81)
        Me.gp_company.TabIndex = 0
        Me.gp_company.Text = "Company to Export"
        Me.gp_company.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'cmb_exp_to_co
        '
        Me.cmb_exp_to_co.FormattingEnabled = True
        Me.cmb_exp_to_co.Location = New System.Drawing.Point(111, 50)
        Me.cmb_exp_to_co.Name = "cmb_exp_to_co"
        Me.cmb_exp_to_co.Size = New System.Drawing.Size(313, 22)
        Me.cmb_exp_to_co.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Export to:"
        '
        'txt_a_co
        '
        Me.txt_a_co.BackColor = System.Drawing.Color.White
        Me.txt_a_co.Location = New System.Drawing.Point(111, 24)
        Me.txt_a_co.Name = "txt_a_co"
        Me.txt_a_co.ReadOnly = True
        Me.txt_a_co.Size = New System.Drawing.Size(313, 22)
        Me.txt_a_co.TabIndex = 0
        Me.txt_a_co.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Active Company:"
        '
        'gp_btypes
        '
        Me.gp_btypes.Controls.Add(Me.rb_grey_purchase)
        Me.gp_btypes.Location = New System.Drawing.Point(448, 30)
        Me.gp_btypes.Name = "gp_btypes"
        Me.gp_btypes.Size = New System.Drawing.Size(325, 81)
        Me.gp_btypes.TabIndex = 1
        Me.gp_btypes.Text = "Bill Types"
        Me.gp_btypes.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'rb_grey_purchase
        '
        Me.rb_grey_purchase.AutoSize = True
        Me.rb_grey_purchase.BackColor = System.Drawing.Color.Transparent
        Me.rb_grey_purchase.Checked = True
        Me.rb_grey_purchase.Location = New System.Drawing.Point(6, 21)
        Me.rb_grey_purchase.Name = "rb_grey_purchase"
        Me.rb_grey_purchase.Size = New System.Drawing.Size(108, 18)
        Me.rb_grey_purchase.TabIndex = 0
        Me.rb_grey_purchase.TabStop = True
        Me.rb_grey_purchase.Text = "&Grey Purchases"
        Me.rb_grey_purchase.UseVisualStyleBackColor = False
        '
        'gp_search
        '
        Me.gp_search.Controls.Add(Me.btn_load)
        Me.gp_search.Controls.Add(Me.txt_search)
        Me.gp_search.Location = New System.Drawing.Point(779, 30)
        Me.gp_search.Name = "gp_search"
        Me.gp_search.Size = New System.Drawing.Size(142, 81)
        Me.gp_search.TabIndex = 2
        Me.gp_search.Text = "Search Voucher & Load"
        Me.gp_search.UseMnemonic = False
        Me.gp_search.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'btn_load
        '
        Me.btn_load.Location = New System.Drawing.Point(6, 47)
        Me.btn_load.Name = "btn_load"
        Me.btn_load.Size = New System.Drawing.Size(131, 28)
        Me.btn_load.TabIndex = 1
        Me.btn_load.Text = "Loa&d [Ctrl+D]"
        Me.btn_load.UseVisualStyleBackColor = True
        '
        'txt_search
        '
        Me.txt_search.Location = New System.Drawing.Point(6, 21)
        Me.txt_search.Name = "txt_search"
        Me.txt_search.Size = New System.Drawing.Size(131, 22)
        Me.txt_search.TabIndex = 0
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(812, 467)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(109, 28)
        Me.btn_close.TabIndex = 5
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_export
        '
        Me.btn_export.Location = New System.Drawing.Point(697, 467)
        Me.btn_export.Name = "btn_export"
        Me.btn_export.Size = New System.Drawing.Size(109, 28)
        Me.btn_export.TabIndex = 4
        Me.btn_export.Text = "&Export [Ctrl+E]"
        Me.btn_export.UseVisualStyleBackColor = True
        '
        'gp_vouchers
        '
        Me.gp_vouchers.Controls.Add(Me.flx_vochers)
        Me.gp_vouchers.Location = New System.Drawing.Point(12, 117)
        Me.gp_vouchers.Name = "gp_vouchers"
        Me.gp_vouchers.Size = New System.Drawing.Size(909, 149)
        Me.gp_vouchers.TabIndex = 3
        Me.gp_vouchers.Text = "Existed entries"
        Me.gp_vouchers.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'flx_vochers
        '
        Me.flx_vochers.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_vochers.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_vochers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_vochers.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_vochers.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_vochers.Location = New System.Drawing.Point(3, 18)
        Me.flx_vochers.Name = "flx_vochers"
        Me.flx_vochers.Rows.DefaultSize = 21
        Me.flx_vochers.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_vochers.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_vochers.Size = New System.Drawing.Size(903, 128)
        Me.flx_vochers.StyleInfo = resources.GetString("flx_vochers.StyleInfo")
        Me.flx_vochers.TabIndex = 0
        Me.flx_vochers.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'expbilform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(928, 522)
        Me.Controls.Add(Me.btn_export)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.gp_vouchers)
        Me.Controls.Add(Me.gp_search)
        Me.Controls.Add(Me.gp_btypes)
        Me.Controls.Add(Me.gp_company)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "expbilform"
        Me.ShowInTaskbar = False
        Me.Text = "expbilform"
        CType(Me.gp_company, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_company.ResumeLayout(False)
        Me.gp_company.PerformLayout()
        CType(Me.gp_btypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_btypes.ResumeLayout(False)
        Me.gp_btypes.PerformLayout()
        CType(Me.gp_search, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_search.ResumeLayout(False)
        Me.gp_search.PerformLayout()
        CType(Me.gp_vouchers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_vouchers.ResumeLayout(False)
        CType(Me.flx_vochers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gp_company As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmb_exp_to_co As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_a_co As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gp_btypes As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rb_grey_purchase As System.Windows.Forms.RadioButton
    Friend WithEvents gp_search As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_search As System.Windows.Forms.TextBox
    Friend WithEvents btn_load As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_export As System.Windows.Forms.Button
    Friend WithEvents gp_vouchers As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_vochers As C1.Win.C1FlexGrid.C1FlexGrid
End Class
