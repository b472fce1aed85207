Partial Class trbalfrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(trbalfrm))
        Me.gpbx_Filter = New System.Windows.Forms.GroupBox()
        Me.chk_preyearbal = New System.Windows.Forms.CheckBox()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CMB_AC_GRP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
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
        Me.flxtot = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.pnl_proce = New System.Windows.Forms.Panel()
        Me.lbl_names = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.probar = New System.Windows.Forms.ProgressBar()
        Me.pnl_f_head = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.pnl_filters = New System.Windows.Forms.Panel()
        Me.SHOW_CODE = New System.Windows.Forms.CheckBox()
        Me.SHOW_PAN = New System.Windows.Forms.CheckBox()
        Me.SHOW_CITY = New System.Windows.Forms.CheckBox()
        Me.CHK_SHOW_SPERC = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rbDtails = New System.Windows.Forms.RadioButton()
        Me.rbSummary = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbActiveCo = New System.Windows.Forms.RadioButton()
        Me.rbAllCompany = New System.Windows.Forms.RadioButton()
        Me.chkSortCity = New System.Windows.Forms.CheckBox()
        Me.txt_city = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chk_mobile = New System.Windows.Forms.CheckBox()
        Me.flx_cos = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_load = New System.Windows.Forms.Button()
        Me.txt_csearch = New System.Windows.Forms.TextBox()
        Me.rb_gcontseach = New System.Windows.Forms.RadioButton()
        Me.rb_all = New System.Windows.Forms.RadioButton()
        Me.chkbx_selall = New System.Windows.Forms.CheckBox()
        Me.chkbx_setdefault = New System.Windows.Forms.CheckBox()
        Me.flx_filters = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_export = New System.Windows.Forms.Button()
        Me.lbl_message = New System.Windows.Forms.Label()
        Me.flxtrbal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_JORNL = New System.Windows.Forms.Button()
        Me.BTN_GRPCHNG = New System.Windows.Forms.Button()
        Me.LBL_SEARCH = New System.Windows.Forms.Label()
        Me.TXT_SEARCH = New System.Windows.Forms.TextBox()
        Me.LBL_SRCH_MSG = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TXT_BAL_FRM = New System.Windows.Forms.TextBox()
        Me.TXT_BAL_TO = New System.Windows.Forms.TextBox()
        Me.CHK_SEL_ALL = New System.Windows.Forms.CheckBox()
        Me.BTN_LOAD_LDGER = New System.Windows.Forms.Button()
        Me.BTN_SET_CHCKED = New System.Windows.Forms.Button()
        Me.gpbx_Filter.SuspendLayout()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_AC_GRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_proce.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_f_head.SuspendLayout()
        Me.pnl_filters.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.flx_cos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_filters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbx_Filter
        '
        Me.gpbx_Filter.Controls.Add(Me.chk_preyearbal)
        Me.gpbx_Filter.Controls.Add(Me.CMB_COMPANY)
        Me.gpbx_Filter.Controls.Add(Me.Label8)
        Me.gpbx_Filter.Controls.Add(Me.Label6)
        Me.gpbx_Filter.Controls.Add(Me.CMB_AC_GRP)
        Me.gpbx_Filter.Controls.Add(Me.ll_filters)
        Me.gpbx_Filter.Controls.Add(Me.btn_show)
        Me.gpbx_Filter.Controls.Add(Me.cmb_types)
        Me.gpbx_Filter.Controls.Add(Me.Label3)
        Me.gpbx_Filter.Controls.Add(Me.txtmak_toDate)
        Me.gpbx_Filter.Controls.Add(Me.Label2)
        Me.gpbx_Filter.Controls.Add(Me.txtmak_FromDate)
        Me.gpbx_Filter.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.gpbx_Filter, "gpbx_Filter")
        Me.gpbx_Filter.ForeColor = System.Drawing.Color.Red
        Me.gpbx_Filter.Name = "gpbx_Filter"
        Me.gpbx_Filter.TabStop = False
        '
        'chk_preyearbal
        '
        resources.ApplyResources(Me.chk_preyearbal, "chk_preyearbal")
        Me.chk_preyearbal.ForeColor = System.Drawing.Color.Black
        Me.chk_preyearbal.Name = "chk_preyearbal"
        Me.chk_preyearbal.UseVisualStyleBackColor = True
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        resources.ApplyResources(Me.CMB_COMPANY, "CMB_COMPANY")
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = CType(resources.GetObject("CMB_COMPANY.Properties.Appearance.Font"), System.Drawing.Font)
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = CType(resources.GetObject("CMB_COMPANY.Properties.AppearanceDisabled.Font"), System.Drawing.Font)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = CType(resources.GetObject("CMB_COMPANY.Properties.AppearanceDropDown.Font"), System.Drawing.Font)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = CType(resources.GetObject("CMB_COMPANY.Properties.AppearanceFocused.Font"), System.Drawing.Font)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = CType(resources.GetObject("CMB_COMPANY.Properties.AppearanceReadOnly.Font"), System.Drawing.Font)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CMB_COMPANY.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Name = "Label8"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Name = "Label6"
        '
        'CMB_AC_GRP
        '
        Me.CMB_AC_GRP.EnterMoveNextControl = True
        resources.ApplyResources(Me.CMB_AC_GRP, "CMB_AC_GRP")
        Me.CMB_AC_GRP.Name = "CMB_AC_GRP"
        Me.CMB_AC_GRP.Properties.Appearance.Font = CType(resources.GetObject("CMB_AC_GRP.Properties.Appearance.Font"), System.Drawing.Font)
        Me.CMB_AC_GRP.Properties.Appearance.Options.UseFont = True
        Me.CMB_AC_GRP.Properties.AppearanceDisabled.Font = CType(resources.GetObject("CMB_AC_GRP.Properties.AppearanceDisabled.Font"), System.Drawing.Font)
        Me.CMB_AC_GRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_AC_GRP.Properties.AppearanceDropDown.Font = CType(resources.GetObject("CMB_AC_GRP.Properties.AppearanceDropDown.Font"), System.Drawing.Font)
        Me.CMB_AC_GRP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_AC_GRP.Properties.AppearanceFocused.Font = CType(resources.GetObject("CMB_AC_GRP.Properties.AppearanceFocused.Font"), System.Drawing.Font)
        Me.CMB_AC_GRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_AC_GRP.Properties.AppearanceReadOnly.Font = CType(resources.GetObject("CMB_AC_GRP.Properties.AppearanceReadOnly.Font"), System.Drawing.Font)
        Me.CMB_AC_GRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_AC_GRP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CMB_AC_GRP.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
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
        Me.btn_show.ForeColor = System.Drawing.Color.Black
        Me.btn_show.Name = "btn_show"
        Me.btn_show.UseVisualStyleBackColor = True
        '
        'cmb_types
        '
        Me.cmb_types.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmb_types, "cmb_types")
        Me.cmb_types.FormattingEnabled = True
        Me.cmb_types.Items.AddRange(New Object() {resources.GetString("cmb_types.Items"), resources.GetString("cmb_types.Items1"), resources.GetString("cmb_types.Items2"), resources.GetString("cmb_types.Items3")})
        Me.cmb_types.Name = "cmb_types"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        '
        'txtmak_toDate
        '
        resources.ApplyResources(Me.txtmak_toDate, "txtmak_toDate")
        Me.txtmak_toDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmak_toDate.Name = "txtmak_toDate"
        Me.txtmak_toDate.ValidatingType = GetType(Date)
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'txtmak_FromDate
        '
        resources.ApplyResources(Me.txtmak_FromDate, "txtmak_FromDate")
        Me.txtmak_FromDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtmak_FromDate.Name = "txtmak_FromDate"
        Me.txtmak_FromDate.ValidatingType = GetType(Date)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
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
        Me.PictureBox1.Image = My.Resources.Resources.spinner1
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
        Me.pnl_filters.Controls.Add(Me.SHOW_CODE)
        Me.pnl_filters.Controls.Add(Me.SHOW_PAN)
        Me.pnl_filters.Controls.Add(Me.SHOW_CITY)
        Me.pnl_filters.Controls.Add(Me.CHK_SHOW_SPERC)
        Me.pnl_filters.Controls.Add(Me.Panel2)
        Me.pnl_filters.Controls.Add(Me.Panel1)
        Me.pnl_filters.Controls.Add(Me.chkSortCity)
        Me.pnl_filters.Controls.Add(Me.txt_city)
        Me.pnl_filters.Controls.Add(Me.Label5)
        Me.pnl_filters.Controls.Add(Me.chk_mobile)
        Me.pnl_filters.Controls.Add(Me.flx_cos)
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
        'SHOW_CODE
        '
        resources.ApplyResources(Me.SHOW_CODE, "SHOW_CODE")
        Me.SHOW_CODE.ForeColor = System.Drawing.Color.Red
        Me.SHOW_CODE.Name = "SHOW_CODE"
        Me.SHOW_CODE.UseVisualStyleBackColor = True
        '
        'SHOW_PAN
        '
        resources.ApplyResources(Me.SHOW_PAN, "SHOW_PAN")
        Me.SHOW_PAN.ForeColor = System.Drawing.Color.Red
        Me.SHOW_PAN.Name = "SHOW_PAN"
        Me.SHOW_PAN.UseVisualStyleBackColor = True
        '
        'SHOW_CITY
        '
        resources.ApplyResources(Me.SHOW_CITY, "SHOW_CITY")
        Me.SHOW_CITY.ForeColor = System.Drawing.Color.Red
        Me.SHOW_CITY.Name = "SHOW_CITY"
        Me.SHOW_CITY.UseVisualStyleBackColor = True
        '
        'CHK_SHOW_SPERC
        '
        resources.ApplyResources(Me.CHK_SHOW_SPERC, "CHK_SHOW_SPERC")
        Me.CHK_SHOW_SPERC.ForeColor = System.Drawing.Color.Red
        Me.CHK_SHOW_SPERC.Name = "CHK_SHOW_SPERC"
        Me.CHK_SHOW_SPERC.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbDtails)
        Me.Panel2.Controls.Add(Me.rbSummary)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'rbDtails
        '
        resources.ApplyResources(Me.rbDtails, "rbDtails")
        Me.rbDtails.Checked = True
        Me.rbDtails.Name = "rbDtails"
        Me.rbDtails.TabStop = True
        Me.rbDtails.UseVisualStyleBackColor = True
        '
        'rbSummary
        '
        resources.ApplyResources(Me.rbSummary, "rbSummary")
        Me.rbSummary.Name = "rbSummary"
        Me.rbSummary.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbActiveCo)
        Me.Panel1.Controls.Add(Me.rbAllCompany)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'rbActiveCo
        '
        resources.ApplyResources(Me.rbActiveCo, "rbActiveCo")
        Me.rbActiveCo.Checked = True
        Me.rbActiveCo.Name = "rbActiveCo"
        Me.rbActiveCo.TabStop = True
        Me.rbActiveCo.UseVisualStyleBackColor = True
        '
        'rbAllCompany
        '
        resources.ApplyResources(Me.rbAllCompany, "rbAllCompany")
        Me.rbAllCompany.Name = "rbAllCompany"
        Me.rbAllCompany.UseVisualStyleBackColor = True
        '
        'chkSortCity
        '
        resources.ApplyResources(Me.chkSortCity, "chkSortCity")
        Me.chkSortCity.ForeColor = System.Drawing.Color.Blue
        Me.chkSortCity.Name = "chkSortCity"
        Me.chkSortCity.UseVisualStyleBackColor = True
        '
        'txt_city
        '
        Me.txt_city.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.txt_city, "txt_city")
        Me.txt_city.Name = "txt_city"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Name = "Label5"
        '
        'chk_mobile
        '
        resources.ApplyResources(Me.chk_mobile, "chk_mobile")
        Me.chk_mobile.ForeColor = System.Drawing.Color.Blue
        Me.chk_mobile.Name = "chk_mobile"
        Me.chk_mobile.UseVisualStyleBackColor = True
        '
        'flx_cos
        '
        Me.flx_cos.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_cos.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_cos.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flx_cos.AutoSearchDelay = 2.0R
        Me.flx_cos.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.flx_cos, "flx_cos")
        Me.flx_cos.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_cos.Name = "flx_cos"
        Me.flx_cos.Rows.DefaultSize = 21
        Me.flx_cos.ShowCellLabels = True
        Me.flx_cos.ShowCursor = True
        Me.flx_cos.StyleInfo = resources.GetString("flx_cos.StyleInfo")
        Me.flx_cos.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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
        Me.flx_filters.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flx_filters.AutoSearchDelay = 2.0R
        Me.flx_filters.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        resources.ApplyResources(Me.flx_filters, "flx_filters")
        Me.flx_filters.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_filters.Name = "flx_filters"
        Me.flx_filters.Rows.DefaultSize = 21
        Me.flx_filters.ShowCellLabels = True
        Me.flx_filters.ShowCursor = True
        Me.flx_filters.StyleInfo = resources.GetString("flx_filters.StyleInfo")
        Me.flx_filters.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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
        Me.lbl_message.ForeColor = System.Drawing.Color.Red
        Me.lbl_message.Name = "lbl_message"
        '
        'flxtrbal
        '
        Me.flxtrbal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxtrbal.AutoSearchDelay = 2.0R
        Me.flxtrbal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        resources.ApplyResources(Me.flxtrbal, "flxtrbal")
        Me.flxtrbal.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxtrbal.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxtrbal.Name = "flxtrbal"
        Me.flxtrbal.Rows.DefaultSize = 25
        Me.flxtrbal.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxtrbal.ShowCellLabels = True
        Me.flxtrbal.ShowCursor = True
        Me.flxtrbal.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxtrbal.StyleInfo = resources.GetString("flxtrbal.StyleInfo")
        '
        'BTN_JORNL
        '
        resources.ApplyResources(Me.BTN_JORNL, "BTN_JORNL")
        Me.BTN_JORNL.Name = "BTN_JORNL"
        Me.BTN_JORNL.UseVisualStyleBackColor = True
        '
        'BTN_GRPCHNG
        '
        resources.ApplyResources(Me.BTN_GRPCHNG, "BTN_GRPCHNG")
        Me.BTN_GRPCHNG.Name = "BTN_GRPCHNG"
        Me.BTN_GRPCHNG.UseVisualStyleBackColor = True
        '
        'LBL_SEARCH
        '
        resources.ApplyResources(Me.LBL_SEARCH, "LBL_SEARCH")
        Me.LBL_SEARCH.ForeColor = System.Drawing.Color.Black
        Me.LBL_SEARCH.Name = "LBL_SEARCH"
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.TXT_SEARCH, "TXT_SEARCH")
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        '
        'LBL_SRCH_MSG
        '
        resources.ApplyResources(Me.LBL_SRCH_MSG, "LBL_SRCH_MSG")
        Me.LBL_SRCH_MSG.ForeColor = System.Drawing.Color.Red
        Me.LBL_SRCH_MSG.Name = "LBL_SRCH_MSG"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Name = "Label7"
        '
        'TXT_BAL_FRM
        '
        Me.TXT_BAL_FRM.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.TXT_BAL_FRM, "TXT_BAL_FRM")
        Me.TXT_BAL_FRM.Name = "TXT_BAL_FRM"
        '
        'TXT_BAL_TO
        '
        Me.TXT_BAL_TO.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.TXT_BAL_TO, "TXT_BAL_TO")
        Me.TXT_BAL_TO.Name = "TXT_BAL_TO"
        '
        'CHK_SEL_ALL
        '
        resources.ApplyResources(Me.CHK_SEL_ALL, "CHK_SEL_ALL")
        Me.CHK_SEL_ALL.Name = "CHK_SEL_ALL"
        Me.CHK_SEL_ALL.TabStop = False
        Me.CHK_SEL_ALL.UseVisualStyleBackColor = True
        '
        'BTN_LOAD_LDGER
        '
        resources.ApplyResources(Me.BTN_LOAD_LDGER, "BTN_LOAD_LDGER")
        Me.BTN_LOAD_LDGER.Name = "BTN_LOAD_LDGER"
        Me.BTN_LOAD_LDGER.UseVisualStyleBackColor = True
        '
        'BTN_SET_CHCKED
        '
        resources.ApplyResources(Me.BTN_SET_CHCKED, "BTN_SET_CHCKED")
        Me.BTN_SET_CHCKED.Name = "BTN_SET_CHCKED"
        Me.BTN_SET_CHCKED.UseVisualStyleBackColor = True
        '
        'trbalfrm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BTN_SET_CHCKED)
        Me.Controls.Add(Me.BTN_LOAD_LDGER)
        Me.Controls.Add(Me.CHK_SEL_ALL)
        Me.Controls.Add(Me.TXT_BAL_TO)
        Me.Controls.Add(Me.TXT_BAL_FRM)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LBL_SRCH_MSG)
        Me.Controls.Add(Me.TXT_SEARCH)
        Me.Controls.Add(Me.LBL_SEARCH)
        Me.Controls.Add(Me.BTN_GRPCHNG)
        Me.Controls.Add(Me.BTN_JORNL)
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
        Me.Name = "trbalfrm"
        Me.ShowInTaskbar = False
        Me.gpbx_Filter.ResumeLayout(False)
        Me.gpbx_Filter.PerformLayout()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AC_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxtot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_proce.ResumeLayout(False)
        Me.pnl_proce.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_f_head.ResumeLayout(False)
        Me.pnl_f_head.PerformLayout()
        Me.pnl_filters.ResumeLayout(False)
        Me.pnl_filters.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.flx_cos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_filters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxtrbal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
