Partial Class fnalizefrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fnalizefrm))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tp_trading = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.flx_TRD = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tp_pl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.flx_PL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tp_bs = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.flx_BS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_to_date = New System.Windows.Forms.MaskedTextBox()
        Me.TXT_FOM_DT = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_stock = New C1.Win.C1Input.C1NumericEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TXT_NP_PERC = New System.Windows.Forms.TextBox()
        Me.TXT_GP_PERC = New System.Windows.Forms.TextBox()
        Me.btn_remove = New System.Windows.Forms.Button()
        Me.btn_load = New System.Windows.Forms.Button()
        Me.txt_ac_plac = New System.Windows.Forms.TextBox()
        Me.txt_ac_trmfg = New System.Windows.Forms.TextBox()
        Me.lbl_ac_plac = New System.Windows.Forms.Label()
        Me.lbl_ac_tmfg = New System.Windows.Forms.Label()
        Me.txt_ac_cap = New System.Windows.Forms.TextBox()
        Me.txt_ac_stk = New System.Windows.Forms.TextBox()
        Me.lbl_ac_cap = New System.Windows.Forms.Label()
        Me.lbl_ac_sa = New System.Windows.Forms.Label()
        Me.tc = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.chkcmbCompany = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.chk_bssum = New System.Windows.Forms.CheckBox()
        Me.lbl_errmsg = New System.Windows.Forms.Label()
        Me.lbl_pro_msg = New System.Windows.Forms.Label()
        Me.pbar = New System.Windows.Forms.ProgressBar()
        Me.btn_print = New System.Windows.Forms.Button()
        Me.lbl_hlp = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_final = New System.Windows.Forms.Button()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.gp_3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gp_1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gp_2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gp_4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tp_trading.SuspendLayout()
        CType(Me.flx_TRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp_pl.SuspendLayout()
        CType(Me.flx_PL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp_bs.SuspendLayout()
        CType(Me.flx_BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_stock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tc.SuspendLayout()
        CType(Me.chkcmbCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_3.SuspendLayout()
        CType(Me.gp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_1.SuspendLayout()
        CType(Me.gp_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_2.SuspendLayout()
        CType(Me.gp_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_4.SuspendLayout()
        Me.SuspendLayout()
        '
        'tp_trading
        '
        Me.tp_trading.Controls.Add(Me.flx_TRD)
        Me.tp_trading.Location = New System.Drawing.Point(1, 23)
        Me.tp_trading.Name = "tp_trading"
        Me.tp_trading.Size = New System.Drawing.Size(608, 128)
        '
        'flx_TRD
        '
        Me.flx_TRD.AllowEditing = False
        Me.flx_TRD.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_TRD.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_TRD.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.flx_TRD.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.flx_TRD.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_TRD.Location = New System.Drawing.Point(40, 0)
        Me.flx_TRD.Name = "flx_TRD"
        Me.flx_TRD.Rows.DefaultSize = 23
        Me.flx_TRD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_TRD.ShowCellLabels = True
        Me.flx_TRD.ShowCursor = True
        Me.flx_TRD.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_TRD.Size = New System.Drawing.Size(520, 208)
        Me.flx_TRD.StyleInfo = resources.GetString("flx_TRD.StyleInfo")
        Me.flx_TRD.TabIndex = 0
        '
        'tp_pl
        '
        Me.tp_pl.Controls.Add(Me.flx_PL)
        Me.tp_pl.Location = New System.Drawing.Point(-10000, -10000)
        Me.tp_pl.Name = "tp_pl"
        Me.tp_pl.Size = New System.Drawing.Size(608, 128)
        '
        'flx_PL
        '
        Me.flx_PL.AllowEditing = False
        Me.flx_PL.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_PL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_PL.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.flx_PL.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.flx_PL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_PL.Location = New System.Drawing.Point(9, -1)
        Me.flx_PL.Name = "flx_PL"
        Me.flx_PL.Rows.DefaultSize = 23
        Me.flx_PL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_PL.ShowCellLabels = True
        Me.flx_PL.ShowCursor = True
        Me.flx_PL.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_PL.Size = New System.Drawing.Size(520, 208)
        Me.flx_PL.StyleInfo = resources.GetString("flx_PL.StyleInfo")
        Me.flx_PL.TabIndex = 1
        '
        'tp_bs
        '
        Me.tp_bs.Controls.Add(Me.flx_BS)
        Me.tp_bs.Location = New System.Drawing.Point(-10000, -10000)
        Me.tp_bs.Name = "tp_bs"
        Me.tp_bs.Size = New System.Drawing.Size(608, 128)
        '
        'flx_BS
        '
        Me.flx_BS.AllowEditing = False
        Me.flx_BS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_BS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_BS.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.flx_BS.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.flx_BS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_BS.Location = New System.Drawing.Point(44, 0)
        Me.flx_BS.Name = "flx_BS"
        Me.flx_BS.Rows.DefaultSize = 23
        Me.flx_BS.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_BS.ShowCellLabels = True
        Me.flx_BS.ShowCursor = True
        Me.flx_BS.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_BS.Size = New System.Drawing.Size(547, 208)
        Me.flx_BS.StyleInfo = resources.GetString("flx_BS.StyleInfo")
        Me.flx_BS.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(168, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "to:"
        '
        'txt_to_date
        '
        Me.txt_to_date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_to_date.Location = New System.Drawing.Point(192, 58)
        Me.txt_to_date.Mask = "00/00/0000"
        Me.txt_to_date.Name = "txt_to_date"
        Me.txt_to_date.Size = New System.Drawing.Size(92, 22)
        Me.txt_to_date.TabIndex = 3
        Me.txt_to_date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_to_date.ValidatingType = GetType(Date)
        '
        'TXT_FOM_DT
        '
        Me.TXT_FOM_DT.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.TXT_FOM_DT.Location = New System.Drawing.Point(70, 58)
        Me.TXT_FOM_DT.Mask = "00/00/0000"
        Me.TXT_FOM_DT.Name = "TXT_FOM_DT"
        Me.TXT_FOM_DT.Size = New System.Drawing.Size(92, 22)
        Me.TXT_FOM_DT.TabIndex = 2
        Me.TXT_FOM_DT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TXT_FOM_DT.ValidatingType = GetType(Date)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Date from:"
        '
        'txt_stock
        '
        Me.txt_stock.DataType = GetType(Double)
        Me.txt_stock.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_stock.Location = New System.Drawing.Point(70, 33)
        Me.txt_stock.Name = "txt_stock"
        Me.txt_stock.NullText = "0"
        Me.txt_stock.Size = New System.Drawing.Size(92, 20)
        Me.txt_stock.TabIndex = 1
        Me.txt_stock.Tag = Nothing
        Me.txt_stock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_stock.Value = CType(0R, Double)
        Me.txt_stock.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Stock:"
        '
        'TXT_NP_PERC
        '
        Me.TXT_NP_PERC.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_NP_PERC.Location = New System.Drawing.Point(535, 56)
        Me.TXT_NP_PERC.Name = "TXT_NP_PERC"
        Me.TXT_NP_PERC.ReadOnly = True
        Me.TXT_NP_PERC.Size = New System.Drawing.Size(107, 27)
        Me.TXT_NP_PERC.TabIndex = 9
        Me.TXT_NP_PERC.TabStop = False
        Me.TXT_NP_PERC.Text = "NP % : 0.00"
        Me.TXT_NP_PERC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TXT_GP_PERC
        '
        Me.TXT_GP_PERC.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_GP_PERC.Location = New System.Drawing.Point(535, 26)
        Me.TXT_GP_PERC.Name = "TXT_GP_PERC"
        Me.TXT_GP_PERC.ReadOnly = True
        Me.TXT_GP_PERC.Size = New System.Drawing.Size(107, 27)
        Me.TXT_GP_PERC.TabIndex = 8
        Me.TXT_GP_PERC.TabStop = False
        Me.TXT_GP_PERC.Text = "GP % : 0.00"
        Me.TXT_GP_PERC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_remove
        '
        Me.btn_remove.Enabled = False
        Me.btn_remove.Location = New System.Drawing.Point(680, 60)
        Me.btn_remove.Name = "btn_remove"
        Me.btn_remove.Size = New System.Drawing.Size(82, 26)
        Me.btn_remove.TabIndex = 6
        Me.btn_remove.Text = "&Remove [Ctrl+R]"
        Me.btn_remove.UseVisualStyleBackColor = True
        '
        'btn_load
        '
        Me.btn_load.Location = New System.Drawing.Point(680, 28)
        Me.btn_load.Name = "btn_load"
        Me.btn_load.Size = New System.Drawing.Size(82, 26)
        Me.btn_load.TabIndex = 5
        Me.btn_load.Text = "&Load [F5]"
        Me.btn_load.UseVisualStyleBackColor = True
        '
        'txt_ac_plac
        '
        Me.txt_ac_plac.Location = New System.Drawing.Point(411, 57)
        Me.txt_ac_plac.Name = "txt_ac_plac"
        Me.txt_ac_plac.Size = New System.Drawing.Size(118, 22)
        Me.txt_ac_plac.TabIndex = 4
        '
        'txt_ac_trmfg
        '
        Me.txt_ac_trmfg.Location = New System.Drawing.Point(118, 57)
        Me.txt_ac_trmfg.Name = "txt_ac_trmfg"
        Me.txt_ac_trmfg.Size = New System.Drawing.Size(151, 22)
        Me.txt_ac_trmfg.TabIndex = 2
        '
        'lbl_ac_plac
        '
        Me.lbl_ac_plac.AutoSize = True
        Me.lbl_ac_plac.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ac_plac.Location = New System.Drawing.Point(269, 61)
        Me.lbl_ac_plac.Name = "lbl_ac_plac"
        Me.lbl_ac_plac.Size = New System.Drawing.Size(90, 14)
        Me.lbl_ac_plac.TabIndex = 6
        Me.lbl_ac_plac.Text = "P & L Account:"
        Me.lbl_ac_plac.UseMnemonic = False
        '
        'lbl_ac_tmfg
        '
        Me.lbl_ac_tmfg.AutoSize = True
        Me.lbl_ac_tmfg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ac_tmfg.Location = New System.Drawing.Point(3, 60)
        Me.lbl_ac_tmfg.Name = "lbl_ac_tmfg"
        Me.lbl_ac_tmfg.Size = New System.Drawing.Size(116, 14)
        Me.lbl_ac_tmfg.TabIndex = 5
        Me.lbl_ac_tmfg.Text = "Trading & Mfg. A/C:"
        Me.lbl_ac_tmfg.UseMnemonic = False
        '
        'txt_ac_cap
        '
        Me.txt_ac_cap.Location = New System.Drawing.Point(411, 30)
        Me.txt_ac_cap.Name = "txt_ac_cap"
        Me.txt_ac_cap.Size = New System.Drawing.Size(118, 22)
        Me.txt_ac_cap.TabIndex = 3
        '
        'txt_ac_stk
        '
        Me.txt_ac_stk.Location = New System.Drawing.Point(118, 30)
        Me.txt_ac_stk.Name = "txt_ac_stk"
        Me.txt_ac_stk.Size = New System.Drawing.Size(151, 22)
        Me.txt_ac_stk.TabIndex = 1
        '
        'lbl_ac_cap
        '
        Me.lbl_ac_cap.AutoSize = True
        Me.lbl_ac_cap.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ac_cap.Location = New System.Drawing.Point(269, 34)
        Me.lbl_ac_cap.Name = "lbl_ac_cap"
        Me.lbl_ac_cap.Size = New System.Drawing.Size(170, 14)
        Me.lbl_ac_cap.TabIndex = 2
        Me.lbl_ac_cap.Text = "P & L Adj. or Capital Account:"
        Me.lbl_ac_cap.UseMnemonic = False
        '
        'lbl_ac_sa
        '
        Me.lbl_ac_sa.AutoSize = True
        Me.lbl_ac_sa.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ac_sa.Location = New System.Drawing.Point(3, 33)
        Me.lbl_ac_sa.Name = "lbl_ac_sa"
        Me.lbl_ac_sa.Size = New System.Drawing.Size(92, 14)
        Me.lbl_ac_sa.TabIndex = 0
        Me.lbl_ac_sa.Text = "Stock Account:"
        '
        'tc
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.tc.Appearance = Appearance1
        Me.tc.CloseButtonLocation = Infragistics.Win.UltraWinTabs.TabCloseButtonLocation.None
        Me.tc.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tc.Controls.Add(Me.tp_trading)
        Me.tc.Controls.Add(Me.tp_pl)
        Me.tc.Controls.Add(Me.tp_bs)
        Me.tc.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance2.BackColor = System.Drawing.Color.DodgerBlue
        Appearance2.BackColor2 = System.Drawing.Color.White
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Me.tc.HotTrackAppearance = Appearance2
        Me.tc.Location = New System.Drawing.Point(3, 3)
        Me.tc.Name = "tc"
        Appearance3.FontData.BoldAsString = "True"
        Appearance3.ForeColor = System.Drawing.Color.Red
        Me.tc.SelectedTabAppearance = Appearance3
        Me.tc.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tc.Size = New System.Drawing.Size(612, 154)
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.BackColor2 = System.Drawing.Color.Transparent
        Me.tc.TabHeaderAreaAppearance = Appearance4
        Me.tc.TabIndex = 1
        UltraTab1.TabPage = Me.tp_trading
        UltraTab1.Text = "Trading Account [Ctrl+E to Export to XL]"
        UltraTab2.TabPage = Me.tp_pl
        UltraTab2.Text = "P & L Account [Ctrl+E to Export to XL]"
        UltraTab3.TabPage = Me.tp_bs
        UltraTab3.Text = "Balance Sheet [Ctrl+E to Export to XL]"
        Me.tc.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.tc.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.tc.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(608, 128)
        '
        'chkcmbCompany
        '
        Me.chkcmbCompany.EditValue = " "
        Me.chkcmbCompany.EnterMoveNextControl = True
        Me.chkcmbCompany.Location = New System.Drawing.Point(151, 14)
        Me.chkcmbCompany.Name = "chkcmbCompany"
        Me.chkcmbCompany.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcmbCompany.Properties.Appearance.Options.UseFont = True
        Me.chkcmbCompany.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkcmbCompany.Properties.AppearanceDropDown.Options.UseFont = True
        Me.chkcmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.chkcmbCompany.Properties.NullText = " "
        Me.chkcmbCompany.Size = New System.Drawing.Size(182, 20)
        Me.chkcmbCompany.TabIndex = 17
        '
        'chk_bssum
        '
        Me.chk_bssum.AutoSize = True
        Me.chk_bssum.BackColor = System.Drawing.Color.Transparent
        Me.chk_bssum.Location = New System.Drawing.Point(117, 5)
        Me.chk_bssum.Name = "chk_bssum"
        Me.chk_bssum.Size = New System.Drawing.Size(162, 18)
        Me.chk_bssum.TabIndex = 4
        Me.chk_bssum.Text = "Balance Sheet S&ummary "
        Me.chk_bssum.UseVisualStyleBackColor = False
        '
        'lbl_errmsg
        '
        Me.lbl_errmsg.AutoSize = True
        Me.lbl_errmsg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_errmsg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_errmsg.ForeColor = System.Drawing.Color.Blue
        Me.lbl_errmsg.Location = New System.Drawing.Point(6, 20)
        Me.lbl_errmsg.Name = "lbl_errmsg"
        Me.lbl_errmsg.Size = New System.Drawing.Size(32, 14)
        Me.lbl_errmsg.TabIndex = 16
        Me.lbl_errmsg.Text = "Msg"
        Me.lbl_errmsg.Visible = False
        '
        'lbl_pro_msg
        '
        Me.lbl_pro_msg.AutoSize = True
        Me.lbl_pro_msg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_pro_msg.ForeColor = System.Drawing.Color.Red
        Me.lbl_pro_msg.Location = New System.Drawing.Point(6, 6)
        Me.lbl_pro_msg.Name = "lbl_pro_msg"
        Me.lbl_pro_msg.Size = New System.Drawing.Size(48, 14)
        Me.lbl_pro_msg.TabIndex = 15
        Me.lbl_pro_msg.Text = "Process"
        '
        'pbar
        '
        Me.pbar.Location = New System.Drawing.Point(29, 23)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(261, 23)
        Me.pbar.TabIndex = 14
        '
        'btn_print
        '
        Me.btn_print.Location = New System.Drawing.Point(326, 11)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.Size = New System.Drawing.Size(228, 32)
        Me.btn_print.TabIndex = 2
        Me.btn_print.Text = "&Print [Ctrl+P]"
        Me.btn_print.UseVisualStyleBackColor = True
        Me.btn_print.Visible = False
        '
        'lbl_hlp
        '
        Me.lbl_hlp.AutoSize = True
        Me.lbl_hlp.BackColor = System.Drawing.Color.Transparent
        Me.lbl_hlp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_hlp.ForeColor = System.Drawing.Color.Red
        Me.lbl_hlp.Location = New System.Drawing.Point(6, 19)
        Me.lbl_hlp.Name = "lbl_hlp"
        Me.lbl_hlp.Size = New System.Drawing.Size(17, 16)
        Me.lbl_hlp.TabIndex = 12
        Me.lbl_hlp.Text = "#"
        Me.lbl_hlp.UseMnemonic = False
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(663, 11)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(98, 32)
        Me.btn_cancel.TabIndex = 3
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_final
        '
        Me.btn_final.Location = New System.Drawing.Point(559, 11)
        Me.btn_final.Name = "btn_final"
        Me.btn_final.Size = New System.Drawing.Size(98, 32)
        Me.btn_final.TabIndex = 1
        Me.btn_final.Text = "&Finalize [F6]"
        Me.btn_final.UseVisualStyleBackColor = True
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "80px-Indian_Rupee_symbol_svg.png")
        '
        'gp_3
        '
        Me.gp_3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_3.Controls.Add(Me.tc)
        Me.gp_3.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.gp_3.Location = New System.Drawing.Point(10, 112)
        Me.gp_3.Name = "gp_3"
        Me.gp_3.Size = New System.Drawing.Size(618, 160)
        Me.gp_3.TabIndex = 2
        Me.gp_3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'gp_1
        '
        Me.gp_1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_1.Controls.Add(Me.Label3)
        Me.gp_1.Controls.Add(Me.txt_to_date)
        Me.gp_1.Controls.Add(Me.TXT_FOM_DT)
        Me.gp_1.Controls.Add(Me.Label2)
        Me.gp_1.Controls.Add(Me.txt_stock)
        Me.gp_1.Controls.Add(Me.Label1)
        Me.gp_1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.gp_1.Location = New System.Drawing.Point(15, 4)
        Me.gp_1.Name = "gp_1"
        Me.gp_1.Size = New System.Drawing.Size(290, 89)
        Me.gp_1.TabIndex = 0
        Me.gp_1.Text = "Closing"
        Me.gp_1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'gp_2
        '
        Me.gp_2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_2.Controls.Add(Me.TXT_NP_PERC)
        Me.gp_2.Controls.Add(Me.TXT_GP_PERC)
        Me.gp_2.Controls.Add(Me.btn_remove)
        Me.gp_2.Controls.Add(Me.btn_load)
        Me.gp_2.Controls.Add(Me.txt_ac_plac)
        Me.gp_2.Controls.Add(Me.txt_ac_trmfg)
        Me.gp_2.Controls.Add(Me.lbl_ac_plac)
        Me.gp_2.Controls.Add(Me.lbl_ac_tmfg)
        Me.gp_2.Controls.Add(Me.txt_ac_cap)
        Me.gp_2.Controls.Add(Me.txt_ac_stk)
        Me.gp_2.Controls.Add(Me.lbl_ac_cap)
        Me.gp_2.Controls.Add(Me.lbl_ac_sa)
        Me.gp_2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.gp_2.Location = New System.Drawing.Point(318, 3)
        Me.gp_2.Name = "gp_2"
        Me.gp_2.Size = New System.Drawing.Size(768, 89)
        Me.gp_2.TabIndex = 1
        Me.gp_2.Text = "Accounts"
        Me.gp_2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'gp_4
        '
        Me.gp_4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Me.gp_4.Controls.Add(Me.chkcmbCompany)
        Me.gp_4.Controls.Add(Me.chk_bssum)
        Me.gp_4.Controls.Add(Me.lbl_errmsg)
        Me.gp_4.Controls.Add(Me.lbl_pro_msg)
        Me.gp_4.Controls.Add(Me.pbar)
        Me.gp_4.Controls.Add(Me.btn_print)
        Me.gp_4.Controls.Add(Me.lbl_hlp)
        Me.gp_4.Controls.Add(Me.btn_cancel)
        Me.gp_4.Controls.Add(Me.btn_final)
        Me.gp_4.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder
        Me.gp_4.Location = New System.Drawing.Point(15, 472)
        Me.gp_4.Name = "gp_4"
        Me.gp_4.Size = New System.Drawing.Size(771, 52)
        Me.gp_4.TabIndex = 3
        Me.gp_4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'fnalizefrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1098, 536)
        Me.Controls.Add(Me.gp_4)
        Me.Controls.Add(Me.gp_3)
        Me.Controls.Add(Me.gp_2)
        Me.Controls.Add(Me.gp_1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fnalizefrm"
        Me.ShowInTaskbar = False
        Me.Text = "fnalizefrm"
        Me.tp_trading.ResumeLayout(False)
        CType(Me.flx_TRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp_pl.ResumeLayout(False)
        CType(Me.flx_PL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp_bs.ResumeLayout(False)
        CType(Me.flx_BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_stock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tc.ResumeLayout(False)
        CType(Me.chkcmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_3.ResumeLayout(False)
        CType(Me.gp_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_1.ResumeLayout(False)
        Me.gp_1.PerformLayout()
        CType(Me.gp_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_2.ResumeLayout(False)
        Me.gp_2.PerformLayout()
        CType(Me.gp_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_4.ResumeLayout(False)
        Me.gp_4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
