Partial Class agtrbalfrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(agtrbalfrm))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Updates and shows Trial Balance with current values.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Use Ctr+S,O,D for filter selection from Keyboard", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.gpbx_Filter = New System.Windows.Forms.GroupBox()
        Me.ll_filters = New System.Windows.Forms.LinkLabel()
        Me.btn_show = New System.Windows.Forms.Button()
        Me.cmb_types = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtmak_toDate = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtmak_FromDate = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkbx_woop = New System.Windows.Forms.CheckBox()
        Me.lbl_promsg = New System.Windows.Forms.Label()
        Me.cms_options = New System.Windows.Forms.ContextMenuStrip()
        Me.tsm_showLedger = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_cngacgrp = New System.Windows.Forms.ToolStripMenuItem()
        Me.flxtot = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider()
        Me.pnl_proce = New System.Windows.Forms.Panel()
        Me.lbl_names = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.probar = New System.Windows.Forms.ProgressBar()
        Me.pnl_f_head = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.pnl_filters = New System.Windows.Forms.Panel()
        Me.flx_cos = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.chkbx_summall = New System.Windows.Forms.CheckBox()
        Me.btn_load = New System.Windows.Forms.Button()
        Me.txt_csearch = New System.Windows.Forms.TextBox()
        Me.rb_gcontseach = New System.Windows.Forms.RadioButton()
        Me.rb_all = New System.Windows.Forms.RadioButton()
        Me.chkbx_selall = New System.Windows.Forms.CheckBox()
        Me.chkbx_setdefault = New System.Windows.Forms.CheckBox()
        Me.flx_filters = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TTMNGR = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager()
        Me.btn_export = New System.Windows.Forms.Button()
        Me.lbl_message = New System.Windows.Forms.Label()
        Me.flxtrbal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gpbx_Filter.SuspendLayout()
        Me.cms_options.SuspendLayout()
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_proce.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_f_head.SuspendLayout()
        Me.pnl_filters.SuspendLayout()
        CType(Me.flx_cos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_filters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbx_Filter
        '
        Me.gpbx_Filter.Controls.Add(Me.ll_filters)
        Me.gpbx_Filter.Controls.Add(Me.btn_show)
        Me.gpbx_Filter.Controls.Add(Me.cmb_types)
        Me.gpbx_Filter.Controls.Add(Me.Label3)
        Me.gpbx_Filter.Controls.Add(Me.txtmak_toDate)
        Me.gpbx_Filter.Controls.Add(Me.Label2)
        Me.gpbx_Filter.Controls.Add(Me.txtmak_FromDate)
        Me.gpbx_Filter.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.gpbx_Filter, "gpbx_Filter")
        Me.gpbx_Filter.Name = "gpbx_Filter"
        Me.gpbx_Filter.TabStop = False
        '
        'll_filters
        '
        resources.ApplyResources(Me.ll_filters, "ll_filters")
        Me.ll_filters.Name = "ll_filters"
        Me.ll_filters.TabStop = True
        '
        'btn_show
        '
        resources.ApplyResources(Me.btn_show, "btn_show")
        Me.btn_show.Name = "btn_show"
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.TTMNGR.SetUltraToolTip(Me.btn_show, UltraToolTipInfo1)
        Me.btn_show.UseVisualStyleBackColor = True
        '
        'cmb_types
        '
        Me.cmb_types.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_types.FormattingEnabled = True
        Me.cmb_types.Items.AddRange(New Object() {resources.GetString("cmb_types.Items"), resources.GetString("cmb_types.Items1"), resources.GetString("cmb_types.Items2")})
        resources.ApplyResources(Me.cmb_types, "cmb_types")
        Me.cmb_types.Name = "cmb_types"
        resources.ApplyResources(UltraToolTipInfo2, "UltraToolTipInfo2")
        Me.TTMNGR.SetUltraToolTip(Me.cmb_types, UltraToolTipInfo2)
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
        'chkbx_woop
        '
        resources.ApplyResources(Me.chkbx_woop, "chkbx_woop")
        Me.chkbx_woop.Checked = True
        Me.chkbx_woop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbx_woop.Name = "chkbx_woop"
        Me.chkbx_woop.UseVisualStyleBackColor = True
        '
        'lbl_promsg
        '
        resources.ApplyResources(Me.lbl_promsg, "lbl_promsg")
        Me.lbl_promsg.ForeColor = System.Drawing.Color.Red
        Me.lbl_promsg.Name = "lbl_promsg"
        '
        'cms_options
        '
        Me.cms_options.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_showLedger, Me.ToolStripMenuItem1, Me.tsm_cngacgrp})
        Me.cms_options.Name = "cms_options"
        resources.ApplyResources(Me.cms_options, "cms_options")
        '
        'tsm_showLedger
        '
        resources.ApplyResources(Me.tsm_showLedger, "tsm_showLedger")
        Me.tsm_showLedger.Name = "tsm_showLedger"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'tsm_cngacgrp
        '
        Me.tsm_cngacgrp.Name = "tsm_cngacgrp"
        resources.ApplyResources(Me.tsm_cngacgrp, "tsm_cngacgrp")
        '
        'flxtot
        '
        Me.flxtot.AllowEditing = False
        Me.flxtot.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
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
        Me.PictureBox1.Image = Global.GARRETRA.Agency.My.Resources.Resources.spinner1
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
        'pnl_f_head
        '
        Me.pnl_f_head.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnl_f_head.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.pnl_f_head, "pnl_f_head")
        Me.pnl_f_head.Name = "pnl_f_head"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        resources.ApplyResources(Me.btn_OK, "btn_OK")
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'pnl_filters
        '
        Me.pnl_filters.BackColor = System.Drawing.Color.White
        Me.pnl_filters.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_filters.Controls.Add(Me.flx_cos)
        Me.pnl_filters.Controls.Add(Me.chkbx_summall)
        Me.pnl_filters.Controls.Add(Me.btn_load)
        Me.pnl_filters.Controls.Add(Me.txt_csearch)
        Me.pnl_filters.Controls.Add(Me.rb_gcontseach)
        Me.pnl_filters.Controls.Add(Me.rb_all)
        Me.pnl_filters.Controls.Add(Me.chkbx_selall)
        Me.pnl_filters.Controls.Add(Me.chkbx_woop)
        Me.pnl_filters.Controls.Add(Me.chkbx_setdefault)
        Me.pnl_filters.Controls.Add(Me.flx_filters)
        Me.pnl_filters.Controls.Add(Me.btn_OK)
        Me.pnl_filters.Controls.Add(Me.btn_cancel)
        Me.pnl_filters.Controls.Add(Me.pnl_f_head)
        resources.ApplyResources(Me.pnl_filters, "pnl_filters")
        Me.pnl_filters.Name = "pnl_filters"
        '
        'flx_cos
        '
        Me.flx_cos.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_cos.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_cos.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx_cos.AutoSearchDelay = 2.0R
        Me.flx_cos.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.flx_cos, "flx_cos")
        Me.flx_cos.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_cos.Name = "flx_cos"
        Me.flx_cos.Rows.DefaultSize = 19
        Me.flx_cos.ShowCellLabels = True
        Me.flx_cos.ShowCursor = True
        Me.flx_cos.StyleInfo = resources.GetString("flx_cos.StyleInfo")
        Me.flx_cos.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'chkbx_summall
        '
        resources.ApplyResources(Me.chkbx_summall, "chkbx_summall")
        Me.chkbx_summall.Name = "chkbx_summall"
        Me.chkbx_summall.UseVisualStyleBackColor = True
        '
        'btn_load
        '
        resources.ApplyResources(Me.btn_load, "btn_load")
        Me.btn_load.Name = "btn_load"
        Me.btn_load.UseVisualStyleBackColor = True
        '
        'txt_csearch
        '
        Me.txt_csearch.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.txt_csearch, "txt_csearch")
        Me.txt_csearch.Name = "txt_csearch"
        '
        'rb_gcontseach
        '
        resources.ApplyResources(Me.rb_gcontseach, "rb_gcontseach")
        Me.rb_gcontseach.Name = "rb_gcontseach"
        Me.rb_gcontseach.UseVisualStyleBackColor = True
        '
        'rb_all
        '
        resources.ApplyResources(Me.rb_all, "rb_all")
        Me.rb_all.Checked = True
        Me.rb_all.Name = "rb_all"
        Me.rb_all.TabStop = True
        Me.rb_all.UseVisualStyleBackColor = True
        '
        'chkbx_selall
        '
        resources.ApplyResources(Me.chkbx_selall, "chkbx_selall")
        Me.chkbx_selall.Name = "chkbx_selall"
        Me.chkbx_selall.UseVisualStyleBackColor = True
        '
        'chkbx_setdefault
        '
        resources.ApplyResources(Me.chkbx_setdefault, "chkbx_setdefault")
        Me.chkbx_setdefault.Name = "chkbx_setdefault"
        Me.chkbx_setdefault.UseVisualStyleBackColor = True
        '
        'flx_filters
        '
        Me.flx_filters.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_filters.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_filters.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flx_filters.AutoSearchDelay = 2.0R
        Me.flx_filters.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.flx_filters, "flx_filters")
        Me.flx_filters.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_filters.Name = "flx_filters"
        Me.flx_filters.Rows.DefaultSize = 19
        Me.flx_filters.ShowCellLabels = True
        Me.flx_filters.ShowCursor = True
        Me.flx_filters.StyleInfo = resources.GetString("flx_filters.StyleInfo")
        Me.flx_filters.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'TTMNGR
        '
        Me.TTMNGR.ContainingControl = Me
        Me.TTMNGR.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.TTMNGR.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        '
        'btn_export
        '
        resources.ApplyResources(Me.btn_export, "btn_export")
        Me.btn_export.Name = "btn_export"
        Me.btn_export.UseVisualStyleBackColor = True
        '
        'lbl_message
        '
        resources.ApplyResources(Me.lbl_message, "lbl_message")
        Me.lbl_message.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_message.Name = "lbl_message"
        '
        'flxtrbal
        '
        Me.flxtrbal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxtrbal.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.flxtrbal.AutoSearchDelay = 2.0R
        Me.flxtrbal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.flxtrbal, "flxtrbal")
        Me.flxtrbal.ContextMenuStrip = Me.cms_options
        Me.flxtrbal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxtrbal.Name = "flxtrbal"
        Me.flxtrbal.Rows.DefaultSize = 23
        Me.flxtrbal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxtrbal.ShowCellLabels = True
        Me.flxtrbal.ShowCursor = True
        Me.flxtrbal.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxtrbal.StyleInfo = resources.GetString("flxtrbal.StyleInfo")
        '
        'agtrbalfrm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_message)
        Me.Controls.Add(Me.pnl_filters)
        Me.Controls.Add(Me.pnl_proce)
        Me.Controls.Add(Me.flxtot)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.gpbx_Filter)
        Me.Controls.Add(Me.btn_export)
        Me.Controls.Add(Me.flxtrbal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "agtrbalfrm"
        Me.ShowInTaskbar = False
        Me.gpbx_Filter.ResumeLayout(False)
        Me.gpbx_Filter.PerformLayout()
        Me.cms_options.ResumeLayout(False)
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_proce.ResumeLayout(False)
        Me.pnl_proce.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_f_head.ResumeLayout(False)
        Me.pnl_f_head.PerformLayout()
        Me.pnl_filters.ResumeLayout(False)
        Me.pnl_filters.PerformLayout()
        CType(Me.flx_cos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_filters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gpbx_Filter As System.Windows.Forms.GroupBox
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
End Class
