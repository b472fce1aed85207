<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class itmtrbalform
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(itmtrbalform))
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Updates and shows Trial Balance with current values.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Use Ctr+S,O,D for filter selection from Keyboard", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btn_show = New System.Windows.Forms.Button()
        Me.cmb_types = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtmak_toDate = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtmak_FromDate = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_promsg = New System.Windows.Forms.Label()
        Me.flxtot = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.components = New System.ComponentModel.Container()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnl_proce = New System.Windows.Forms.Panel()
        Me.lbl_names = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.probar = New System.Windows.Forms.ProgressBar()
        Me.TTMNGR = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.btn_export = New System.Windows.Forms.Button()
        Me.flxtrbal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cms_options = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsm_cngacgrp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ttsm_selectall = New System.Windows.Forms.ToolStripMenuItem()
        Me.gpbx_Filter = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_menu = New System.Windows.Forms.TextBox()
        Me.lbl_menu = New System.Windows.Forms.Label()
        Me.gp_main = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gp_menus = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ll_dharalst_clear = New System.Windows.Forms.LinkLabel()
        Me.ll_dhara_sel = New System.Windows.Forms.LinkLabel()
        Me.flx_menus = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.chk_sum = New System.Windows.Forms.CheckBox()
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_proce.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms_options.SuspendLayout()
        CType(Me.gpbx_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbx_Filter.SuspendLayout()
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_main.SuspendLayout()
        CType(Me.gp_menus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_menus.SuspendLayout()
        CType(Me.flx_menus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_show
        '
        resources.ApplyResources(Me.btn_show, "btn_show")
        Me.btn_show.Name = "btn_show"
        resources.ApplyResources(UltraToolTipInfo2, "UltraToolTipInfo2")
        Me.TTMNGR.SetUltraToolTip(Me.btn_show, UltraToolTipInfo2)
        Me.btn_show.UseVisualStyleBackColor = True
        '
        'cmb_types
        '
        Me.cmb_types.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_types.FormattingEnabled = True
        Me.cmb_types.Items.AddRange(New Object() {resources.GetString("cmb_types.Items"), resources.GetString("cmb_types.Items1"), resources.GetString("cmb_types.Items2")})
        resources.ApplyResources(Me.cmb_types, "cmb_types")
        Me.cmb_types.Name = "cmb_types"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.TTMNGR.SetUltraToolTip(Me.cmb_types, UltraToolTipInfo1)
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtmak_toDate
        '
        Me.txtmak_toDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        resources.ApplyResources(Me.txtmak_toDate, "txtmak_toDate")
        Me.txtmak_toDate.Name = "txtmak_toDate"
        Me.txtmak_toDate.ValidatingType = GetType(Date)
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtmak_FromDate
        '
        Me.txtmak_FromDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        resources.ApplyResources(Me.txtmak_FromDate, "txtmak_FromDate")
        Me.txtmak_FromDate.Name = "txtmak_FromDate"
        Me.txtmak_FromDate.ValidatingType = GetType(Date)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lbl_promsg
        '
        resources.ApplyResources(Me.lbl_promsg, "lbl_promsg")
        Me.lbl_promsg.ForeColor = System.Drawing.Color.Red
        Me.lbl_promsg.Name = "lbl_promsg"
        '
        'flxtot
        '
        Me.flxtot.AllowEditing = False
        Me.flxtot.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flxtot.BackColor = System.Drawing.Color.DarkBlue
        Me.flxtot.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.flxtot, "flxtot")
        Me.flxtot.ForeColor = System.Drawing.Color.White
        Me.flxtot.Name = "flxtot"
        Me.flxtot.Rows.DefaultSize = 19
        Me.flxtot.ShowCellLabels = True
        Me.flxtot.ShowCursor = True
        Me.flxtot.StyleInfo = resources.GetString("flxtot.StyleInfo")
        Me.flxtot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'btn_Close
        '
        resources.ApplyResources(Me.btn_Close, "btn_Close")
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Print
        '
        resources.ApplyResources(Me.btn_Print, "btn_Print")
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'pnl_proce
        '
        Me.pnl_proce.BackColor = System.Drawing.Color.White
        Me.pnl_proce.Controls.Add(Me.lbl_names)
        Me.pnl_proce.Controls.Add(Me.PictureBox1)
        Me.pnl_proce.Controls.Add(Me.probar)
        Me.pnl_proce.Controls.Add(Me.lbl_promsg)
        resources.ApplyResources(Me.pnl_proce, "pnl_proce")
        Me.pnl_proce.Name = "pnl_proce"
        '
        'lbl_names
        '
        resources.ApplyResources(Me.lbl_names, "lbl_names")
        Me.lbl_names.ForeColor = System.Drawing.Color.Black
        Me.lbl_names.Name = "lbl_names"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'probar
        '
        resources.ApplyResources(Me.probar, "probar")
        Me.probar.Name = "probar"
        Me.probar.Step = 1
        '
        'TTMNGR
        '
        Me.TTMNGR.ContainingControl = Me
        Me.TTMNGR.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WindowsVista
        Me.TTMNGR.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        '
        'btn_export
        '
        resources.ApplyResources(Me.btn_export, "btn_export")
        Me.btn_export.Name = "btn_export"
        Me.btn_export.UseVisualStyleBackColor = True
        '
        'flxtrbal
        '
        Me.flxtrbal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxtrbal.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flxtrbal.AutoSearchDelay = 2.0R
        Me.flxtrbal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.flxtrbal, "flxtrbal")
        Me.flxtrbal.ContextMenuStrip = Me.cms_options
        Me.flxtrbal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxtrbal.Name = "flxtrbal"
        Me.flxtrbal.Rows.DefaultSize = 23
        Me.flxtrbal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxtrbal.ShowCellLabels = True
        Me.flxtrbal.ShowCursor = True
        Me.flxtrbal.ShowSort = False
        Me.flxtrbal.StyleInfo = resources.GetString("flxtrbal.StyleInfo")
        '
        'cms_options
        '
        Me.cms_options.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_cngacgrp, Me.ttsm_selectall})
        Me.cms_options.Name = "cms_options"
        resources.ApplyResources(Me.cms_options, "cms_options")
        '
        'tsm_cngacgrp
        '
        Me.tsm_cngacgrp.Name = "tsm_cngacgrp"
        resources.ApplyResources(Me.tsm_cngacgrp, "tsm_cngacgrp")
        '
        'ttsm_selectall
        '
        Me.ttsm_selectall.Name = "ttsm_selectall"
        resources.ApplyResources(Me.ttsm_selectall, "ttsm_selectall")
        '
        'gpbx_Filter
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = "FontData|"
        Me.gpbx_Filter.Appearance = Appearance10
        Me.gpbx_Filter.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolidAlphaBlend
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Appearance11.BackColor2 = System.Drawing.Color.Transparent
        Appearance11.BorderColor = System.Drawing.Color.DodgerBlue
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        Me.gpbx_Filter.ContentAreaAppearance = Appearance11
        Me.gpbx_Filter.Controls.Add(Me.chk_sum)
        Me.gpbx_Filter.Controls.Add(Me.txt_menu)
        Me.gpbx_Filter.Controls.Add(Me.lbl_menu)
        Me.gpbx_Filter.Controls.Add(Me.btn_show)
        Me.gpbx_Filter.Controls.Add(Me.Label1)
        Me.gpbx_Filter.Controls.Add(Me.cmb_types)
        Me.gpbx_Filter.Controls.Add(Me.txtmak_FromDate)
        Me.gpbx_Filter.Controls.Add(Me.Label3)
        Me.gpbx_Filter.Controls.Add(Me.Label2)
        Me.gpbx_Filter.Controls.Add(Me.txtmak_toDate)
        Appearance12.BackColor = System.Drawing.Color.RoyalBlue
        Appearance12.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.BorderColor = System.Drawing.Color.DodgerBlue
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        Appearance12.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.gpbx_Filter.HeaderAppearance = Appearance12
        Me.gpbx_Filter.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.RoundedSolidAlphaBlend
        resources.ApplyResources(Me.gpbx_Filter, "gpbx_Filter")
        Me.gpbx_Filter.Name = "gpbx_Filter"
        Me.gpbx_Filter.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2010
        '
        'txt_menu
        '
        Me.txt_menu.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txt_menu, "txt_menu")
        Me.txt_menu.Name = "txt_menu"
        Me.txt_menu.ReadOnly = True
        '
        'lbl_menu
        '
        resources.ApplyResources(Me.lbl_menu, "lbl_menu")
        Me.lbl_menu.Name = "lbl_menu"
        '
        'gp_main
        '
        Me.gp_main.Controls.Add(Me.gp_menus)
        Me.gp_main.Controls.Add(Me.gpbx_Filter)
        Me.gp_main.Controls.Add(Me.btn_Close)
        Me.gp_main.Controls.Add(Me.flxtrbal)
        Me.gp_main.Controls.Add(Me.pnl_proce)
        Me.gp_main.Controls.Add(Me.btn_export)
        Me.gp_main.Controls.Add(Me.flxtot)
        Me.gp_main.Controls.Add(Me.btn_Print)
        resources.ApplyResources(Me.gp_main, "gp_main")
        Me.gp_main.Name = "gp_main"
        Me.gp_main.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2010
        '
        'gp_menus
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Appearance1.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        Appearance1.ForceApplyResources = "FontData|"
        Me.gp_menus.Appearance = Appearance1
        Me.gp_menus.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Left
        Appearance3.BackColor = System.Drawing.Color.DodgerBlue
        Appearance3.BackColor2 = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        Appearance3.ForceApplyResources = "FontData|"
        Me.gp_menus.ContentAreaAppearance = Appearance3
        Me.gp_menus.Controls.Add(Me.ll_dharalst_clear)
        Me.gp_menus.Controls.Add(Me.ll_dhara_sel)
        Me.gp_menus.Controls.Add(Me.flx_menus)
        Appearance2.BackColor = System.Drawing.Color.DodgerBlue
        Appearance2.BackColor2 = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.ForceApplyResources = "FontData"
        Me.gp_menus.HeaderAppearance = Appearance2
        Me.gp_menus.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.BottomLeft
        resources.ApplyResources(Me.gp_menus, "gp_menus")
        Me.gp_menus.Name = "gp_menus"
        Me.gp_menus.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2010
        '
        'll_dharalst_clear
        '
        resources.ApplyResources(Me.ll_dharalst_clear, "ll_dharalst_clear")
        Me.ll_dharalst_clear.BackColor = System.Drawing.Color.Transparent
        Me.ll_dharalst_clear.Name = "ll_dharalst_clear"
        Me.ll_dharalst_clear.TabStop = True
        '
        'll_dhara_sel
        '
        resources.ApplyResources(Me.ll_dhara_sel, "ll_dhara_sel")
        Me.ll_dhara_sel.BackColor = System.Drawing.Color.Transparent
        Me.ll_dhara_sel.Name = "ll_dhara_sel"
        Me.ll_dhara_sel.TabStop = True
        '
        'flx_menus
        '
        Me.flx_menus.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_menus.AutoSearchDelay = 2.0R
        Me.flx_menus.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        resources.ApplyResources(Me.flx_menus, "flx_menus")
        Me.flx_menus.Name = "flx_menus"
        Me.flx_menus.Rows.DefaultSize = 19
        Me.flx_menus.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_menus.ShowCellLabels = True
        Me.flx_menus.StyleInfo = resources.GetString("flx_menus.StyleInfo")
        Me.flx_menus.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'chk_sum
        '
        resources.ApplyResources(Me.chk_sum, "chk_sum")
        Me.chk_sum.Name = "chk_sum"
        Me.chk_sum.UseVisualStyleBackColor = True
        '
        'itmtrbalform
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DodgerBlue
        Me.Controls.Add(Me.gp_main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "itmtrbalform"
        Me.ShowInTaskbar = False
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_proce.ResumeLayout(False)
        Me.pnl_proce.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms_options.ResumeLayout(False)
        CType(Me.gpbx_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbx_Filter.ResumeLayout(False)
        Me.gpbx_Filter.PerformLayout()
        CType(Me.gp_main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_main.ResumeLayout(False)
        CType(Me.gp_menus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_menus.ResumeLayout(False)
        Me.gp_menus.PerformLayout()
        CType(Me.flx_menus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtmak_FromDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtmak_toDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_types As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_show As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents flxtot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents lbl_promsg As System.Windows.Forms.Label
    Friend WithEvents pnl_proce As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_names As System.Windows.Forms.Label
    Friend WithEvents probar As System.Windows.Forms.ProgressBar
    Friend WithEvents TTMNGR As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btn_export As System.Windows.Forms.Button
    Friend WithEvents flxtrbal As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents gpbx_Filter As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_main As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_menu As System.Windows.Forms.TextBox
    Friend WithEvents lbl_menu As System.Windows.Forms.Label
    Friend WithEvents gp_menus As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ll_dharalst_clear As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_dhara_sel As System.Windows.Forms.LinkLabel
    Friend WithEvents flx_menus As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cms_options As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsm_cngacgrp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ttsm_selectall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chk_sum As System.Windows.Forms.CheckBox
End Class
