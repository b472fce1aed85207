<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChequePrintForm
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChequePrintForm))
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btn_Printall = New System.Windows.Forms.Button()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.gp_main = New Infragistics.Win.Misc.UltraGroupBox()
        Me.VoucherGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_show = New System.Windows.Forms.Button()
        Me.C1NumericEdit2 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.C1NumericEdit1 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_vh_from = New C1.Win.C1Input.C1NumericEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_account = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_menus = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_main.SuspendLayout()
        CType(Me.VoucherGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1NumericEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1NumericEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_vh_from, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Appearance = Appearance1
        Me.UltraGroupBox1.Controls.Add(Me.btn_Printall)
        Me.UltraGroupBox1.Controls.Add(Me.btn_close)
        Me.UltraGroupBox1.Controls.Add(Me.gp_main)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(932, 490)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007Ribbon
        '
        'btn_Printall
        '
        Me.btn_Printall.Location = New System.Drawing.Point(102, 433)
        Me.btn_Printall.Name = "btn_Printall"
        Me.btn_Printall.Size = New System.Drawing.Size(151, 28)
        Me.btn_Printall.TabIndex = 12
        Me.btn_Printall.Text = "&Print all [Ctrl+P]"
        Me.btn_Printall.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(259, 433)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(151, 28)
        Me.btn_close.TabIndex = 11
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'gp_main
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Appearance13.BackColor2 = System.Drawing.Color.Black
        Me.gp_main.Appearance = Appearance13
        Me.gp_main.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.HeaderLeftAligned
        Me.gp_main.Controls.Add(Me.VoucherGrid)
        Me.gp_main.Controls.Add(Me.btn_show)
        Me.gp_main.Controls.Add(Me.C1NumericEdit2)
        Me.gp_main.Controls.Add(Me.Label5)
        Me.gp_main.Controls.Add(Me.C1NumericEdit1)
        Me.gp_main.Controls.Add(Me.Label4)
        Me.gp_main.Controls.Add(Me.txt_vh_from)
        Me.gp_main.Controls.Add(Me.Label3)
        Me.gp_main.Controls.Add(Me.txt_account)
        Me.gp_main.Controls.Add(Me.Label2)
        Me.gp_main.Controls.Add(Me.cmb_menus)
        Me.gp_main.Controls.Add(Me.Label1)
        Appearance14.BackColor = System.Drawing.Color.DodgerBlue
        Appearance14.BackColor2 = System.Drawing.Color.LightSkyBlue
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.FontData.BoldAsString = "True"
        Appearance14.ForeColor = System.Drawing.Color.White
        Me.gp_main.HeaderAppearance = Appearance14
        Me.gp_main.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        Me.gp_main.Location = New System.Drawing.Point(86, 29)
        Me.gp_main.Name = "gp_main"
        Me.gp_main.Size = New System.Drawing.Size(694, 398)
        Me.gp_main.TabIndex = 1
        Me.gp_main.Text = "Print Cheque"
        Me.gp_main.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Standard
        '
        'VoucherGrid
        '
        Me.VoucherGrid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.VoucherGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.VoucherGrid.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.VoucherGrid.Location = New System.Drawing.Point(9, 89)
        Me.VoucherGrid.Name = "VoucherGrid"
        Me.VoucherGrid.Rows.DefaultSize = 19
        Me.VoucherGrid.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.VoucherGrid.ShowCellLabels = True
        Me.VoucherGrid.ShowCursor = True
        Me.VoucherGrid.Size = New System.Drawing.Size(676, 303)
        Me.VoucherGrid.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.VoucherGrid.TabIndex = 11
        Me.VoucherGrid.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_show
        '
        Me.btn_show.Location = New System.Drawing.Point(490, 56)
        Me.btn_show.Name = "btn_show"
        Me.btn_show.Size = New System.Drawing.Size(195, 28)
        Me.btn_show.TabIndex = 10
        Me.btn_show.Text = "Sho&w Vouchers [Ctrl+W]"
        Me.btn_show.UseVisualStyleBackColor = True
        '
        'C1NumericEdit2
        '
        Me.C1NumericEdit2.DataType = GetType(Integer)
        Me.C1NumericEdit2.Location = New System.Drawing.Point(397, 59)
        Me.C1NumericEdit2.Name = "C1NumericEdit2"
        Me.C1NumericEdit2.Size = New System.Drawing.Size(87, 22)
        Me.C1NumericEdit2.TabIndex = 9
        Me.C1NumericEdit2.Tag = Nothing
        Me.C1NumericEdit2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.C1NumericEdit2.Value = 0
        Me.C1NumericEdit2.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(330, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 14)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Cheque:"
        '
        'C1NumericEdit1
        '
        Me.C1NumericEdit1.DataType = GetType(Integer)
        Me.C1NumericEdit1.Location = New System.Drawing.Point(237, 59)
        Me.C1NumericEdit1.Name = "C1NumericEdit1"
        Me.C1NumericEdit1.Size = New System.Drawing.Size(87, 22)
        Me.C1NumericEdit1.TabIndex = 7
        Me.C1NumericEdit1.Tag = Nothing
        Me.C1NumericEdit1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.C1NumericEdit1.Value = 0
        Me.C1NumericEdit1.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(205, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 14)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "To:"
        '
        'txt_vh_from
        '
        Me.txt_vh_from.DataType = GetType(Integer)
        Me.txt_vh_from.Location = New System.Drawing.Point(105, 59)
        Me.txt_vh_from.Name = "txt_vh_from"
        Me.txt_vh_from.Size = New System.Drawing.Size(87, 22)
        Me.txt_vh_from.TabIndex = 5
        Me.txt_vh_from.Tag = Nothing
        Me.txt_vh_from.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_vh_from.Value = 0
        Me.txt_vh_from.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Voucher From:"
        '
        'txt_account
        '
        Me.txt_account.Location = New System.Drawing.Point(397, 32)
        Me.txt_account.Name = "txt_account"
        Me.txt_account.Size = New System.Drawing.Size(288, 22)
        Me.txt_account.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(330, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Bank A/C:"
        '
        'cmb_menus
        '
        Me.cmb_menus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_menus.FormattingEnabled = True
        Me.cmb_menus.Location = New System.Drawing.Point(105, 32)
        Me.cmb_menus.Name = "cmb_menus"
        Me.cmb_menus.Size = New System.Drawing.Size(219, 22)
        Me.cmb_menus.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Payment Menu:"
        '
        'ChequePrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(932, 490)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChequePrintForm"
        Me.ShowInTaskbar = False
        Me.Text = "chkpntform"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_main.ResumeLayout(False)
        Me.gp_main.PerformLayout()
        CType(Me.VoucherGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1NumericEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1NumericEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_vh_from, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_main As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmb_menus As ComboBox
    Friend WithEvents txt_account As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_vh_from As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents C1NumericEdit1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label4 As Label
    Friend WithEvents C1NumericEdit2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label5 As Label
    Friend WithEvents btn_show As Button
    Friend WithEvents VoucherGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_close As Button
    Friend WithEvents btn_Printall As Button
End Class
