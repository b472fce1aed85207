<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class faceform
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(faceform))
        Me.dlookfeel = New DevExpress.LookAndFeel.DefaultLookAndFeel()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.chk_saveas = New DevExpress.XtraEditors.CheckEdit()
        Me.txt_name = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.gp_formula = New DevExpress.XtraEditors.GroupControl()
        Me.btn_fmla_save = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_fmla_cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.lst_fmla_flds = New DevExpress.XtraEditors.ListBoxControl()
        Me.txt_fmla_edit = New DevExpress.XtraEditors.MemoEdit()
        Me.flx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_save = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btn_expre = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_remexps = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.chk_saveas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_name.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.gp_formula, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_formula.SuspendLayout()
        CType(Me.lst_fmla_flds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_fmla_edit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.Appearance.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.Black
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl1.Controls.Add(Me.chk_saveas)
        Me.GroupControl1.Controls.Add(Me.txt_name)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(2, 3)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(314, 59)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Save Template"
        '
        'chk_saveas
        '
        Me.chk_saveas.Location = New System.Drawing.Point(5, 28)
        Me.chk_saveas.Name = "chk_saveas"
        Me.chk_saveas.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_saveas.Properties.Appearance.Options.UseFont = True
        Me.chk_saveas.Properties.Caption = "Save &as"
        Me.chk_saveas.Size = New System.Drawing.Size(75, 20)
        Me.chk_saveas.TabIndex = 0
        '
        'txt_name
        '
        Me.txt_name.EditValue = " "
        Me.txt_name.Location = New System.Drawing.Point(125, 28)
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_name.Properties.Appearance.Options.UseFont = True
        Me.txt_name.Size = New System.Drawing.Size(184, 22)
        ToolTipTitleItem9.Text = "Template Name"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Maximum 75 characters length, remaining will be omitted."
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        SuperToolTip5.Items.Add(ToolTipItem9)
        Me.txt_name.SuperTip = SuperToolTip5
        Me.txt_name.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(81, 31)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(38, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Name:"
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.Appearance.Options.UseFont = True
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.AppearanceCaption.ForeColor = System.Drawing.Color.Black
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl2.Controls.Add(Me.gp_formula)
        Me.GroupControl2.Controls.Add(Me.flx)
        Me.GroupControl2.Location = New System.Drawing.Point(2, 66)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(664, 317)
        Me.GroupControl2.TabIndex = 3
        Me.GroupControl2.Text = "Report Columns"
        '
        'gp_formula
        '
        Me.gp_formula.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gp_formula.Appearance.Options.UseFont = True
        Me.gp_formula.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gp_formula.AppearanceCaption.ForeColor = System.Drawing.Color.Black
        Me.gp_formula.AppearanceCaption.Options.UseFont = True
        Me.gp_formula.AppearanceCaption.Options.UseForeColor = True
        Me.gp_formula.Controls.Add(Me.btn_fmla_save)
        Me.gp_formula.Controls.Add(Me.btn_fmla_cancel)
        Me.gp_formula.Controls.Add(Me.LabelControl4)
        Me.gp_formula.Controls.Add(Me.LabelControl3)
        Me.gp_formula.Controls.Add(Me.lst_fmla_flds)
        Me.gp_formula.Controls.Add(Me.txt_fmla_edit)
        Me.gp_formula.Location = New System.Drawing.Point(40, 60)
        Me.gp_formula.Name = "gp_formula"
        Me.gp_formula.Size = New System.Drawing.Size(583, 230)
        Me.gp_formula.TabIndex = 7
        Me.gp_formula.Text = "Formula Editor"
        '
        'btn_fmla_save
        '
        Me.btn_fmla_save.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_fmla_save.Appearance.Options.UseFont = True
        Me.btn_fmla_save.Location = New System.Drawing.Point(366, 201)
        Me.btn_fmla_save.Name = "btn_fmla_save"
        Me.btn_fmla_save.Size = New System.Drawing.Size(105, 24)
        Me.btn_fmla_save.TabIndex = 6
        Me.btn_fmla_save.Text = "Sa&ve [Ctrl+S]"
        '
        'btn_fmla_cancel
        '
        Me.btn_fmla_cancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_fmla_cancel.Appearance.Options.UseFont = True
        Me.btn_fmla_cancel.Location = New System.Drawing.Point(474, 201)
        Me.btn_fmla_cancel.Name = "btn_fmla_cancel"
        Me.btn_fmla_cancel.Size = New System.Drawing.Size(105, 24)
        Me.btn_fmla_cancel.TabIndex = 5
        Me.btn_fmla_cancel.Text = "Cance&l [Esc]"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(206, 24)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(38, 16)
        Me.LabelControl4.TabIndex = 3
        Me.LabelControl4.Text = "Editor:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(4, 24)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(38, 16)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Fields:"
        '
        'lst_fmla_flds
        '
        Me.lst_fmla_flds.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_fmla_flds.Appearance.Options.UseFont = True
        Me.lst_fmla_flds.Location = New System.Drawing.Point(4, 42)
        Me.lst_fmla_flds.Name = "lst_fmla_flds"
        Me.lst_fmla_flds.Size = New System.Drawing.Size(198, 155)
        Me.lst_fmla_flds.TabIndex = 0
        '
        'txt_fmla_edit
        '
        Me.txt_fmla_edit.EditValue = ""
        Me.txt_fmla_edit.Location = New System.Drawing.Point(206, 42)
        Me.txt_fmla_edit.Name = "txt_fmla_edit"
        Me.txt_fmla_edit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fmla_edit.Properties.Appearance.Options.UseFont = True
        Me.txt_fmla_edit.Size = New System.Drawing.Size(373, 155)
        Me.txt_fmla_edit.TabIndex = 4
        '
        'flx
        '
        Me.flx.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx.AutoSearchDelay = 2.0R
        Me.flx.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.flx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flx.Location = New System.Drawing.Point(2, 23)
        Me.flx.Name = "flx"
        Me.flx.Rows.DefaultSize = 20
        Me.flx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx.ShowCellLabels = True
        Me.flx.Size = New System.Drawing.Size(660, 292)
        Me.flx.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.flx.TabIndex = 1
        Me.flx.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btn_cancel
        '
        Me.btn_cancel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_cancel.Appearance.Options.UseFont = True
        Me.btn_cancel.Location = New System.Drawing.Point(561, 388)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(105, 31)
        Me.btn_cancel.TabIndex = 4
        Me.btn_cancel.Text = "&Cancel [F9]"
        '
        'btn_save
        '
        Me.btn_save.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.Appearance.Options.UseFont = True
        Me.btn_save.Location = New System.Drawing.Point(452, 388)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(105, 31)
        Me.btn_save.TabIndex = 5
        Me.btn_save.Text = "&Save [Ctrl+S]"
        '
        'GroupControl3
        '
        Me.GroupControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl3.Appearance.Options.UseFont = True
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl3.AppearanceCaption.ForeColor = System.Drawing.Color.Black
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl3.Controls.Add(Me.LabelControl2)
        Me.GroupControl3.Location = New System.Drawing.Point(320, 3)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(346, 59)
        Me.GroupControl3.TabIndex = 6
        Me.GroupControl3.Text = "Report and Code"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 31)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(33, 16)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Name"
        '
        'btn_expre
        '
        Me.btn_expre.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_expre.Appearance.Options.UseFont = True
        Me.btn_expre.Location = New System.Drawing.Point(343, 388)
        Me.btn_expre.Name = "btn_expre"
        Me.btn_expre.Size = New System.Drawing.Size(105, 31)
        Me.btn_expre.TabIndex = 7
        Me.btn_expre.Text = "&Formula [Ins]"
        '
        'btn_remexps
        '
        Me.btn_remexps.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_remexps.Appearance.Options.UseFont = True
        Me.btn_remexps.Location = New System.Drawing.Point(149, 388)
        Me.btn_remexps.Name = "btn_remexps"
        Me.btn_remexps.Size = New System.Drawing.Size(190, 31)
        Me.btn_remexps.TabIndex = 8
        Me.btn_remexps.Text = "&Remove Formula [Shift+Del]"
        '
        'faceform
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 423)
        Me.Controls.Add(Me.btn_remexps)
        Me.Controls.Add(Me.btn_expre)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "faceform"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "interface"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.chk_saveas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_name.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.gp_formula, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_formula.ResumeLayout(False)
        Me.gp_formula.PerformLayout()
        CType(Me.lst_fmla_flds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_fmla_edit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dlookfeel As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chk_saveas As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txt_name As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btn_cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_save As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents flx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_expre As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_remexps As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gp_formula As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lst_fmla_flds As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_fmla_edit As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btn_fmla_cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_fmla_save As DevExpress.XtraEditors.SimpleButton
End Class
