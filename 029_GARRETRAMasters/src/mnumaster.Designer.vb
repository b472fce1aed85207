<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mnumaster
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mnumaster))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.chkbx_drOutPurh = New System.Windows.Forms.CheckBox()
        Me.chkbx_design = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_TranType = New System.Windows.Forms.ComboBox()
        Me.txt_tooltip = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_ref_ac = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkbx_takawise = New System.Windows.Forms.CheckBox()
        Me.cmb_ETemplate = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_ConnAcount = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.hlpProvdr = New System.Windows.Forms.HelpProvider()
        Me.flx_ept_pre = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmb_entry_typs = New System.Windows.Forms.ComboBox()
        Me.cmbStkType = New System.Windows.Forms.ComboBox()
        Me.CMB_PARANT_MNU = New System.Windows.Forms.ComboBox()
        Me.CHK_SHW_GSTR1 = New System.Windows.Forms.CheckBox()
        Me.CHK_CTLOG = New System.Windows.Forms.CheckBox()
        Me.chkAcPeriod = New System.Windows.Forms.CheckBox()
        Me.btn_refresh = New System.Windows.Forms.Button()
        Me.trview = New System.Windows.Forms.TreeView()
        Me.lbl_ac_grp_type = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_group = New System.Windows.Forms.Label()
        Me.lbl_ac_code = New System.Windows.Forms.Label()
        Me.lbl_acName = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblu_ac_details = New Infragistics.Win.Misc.UltraLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_property = New System.Windows.Forms.Button()
        Me.btn_delete = New System.Windows.Forms.Button()
        Me.pnl_ept_prev = New Infragistics.Win.Misc.UltraGroupBox()
        Me.pnl_pmnu_list = New Infragistics.Win.Misc.UltraGroupBox()
        Me.pnl_tv_refresh = New System.Windows.Forms.Panel()
        Me.pic_spinner = New System.Windows.Forms.PictureBox()
        Me.pnl_menupdata = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.RB_EWAY_ALL = New System.Windows.Forms.RadioButton()
        Me.RB_EWAY_DISBLE = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnStkEdit = New System.Windows.Forms.Button()
        Me.btnStkAdd = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_menuname = New System.Windows.Forms.TextBox()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flx_ept_pre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl_ept_prev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_ept_prev.SuspendLayout()
        CType(Me.pnl_pmnu_list, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_pmnu_list.SuspendLayout()
        Me.pnl_tv_refresh.SuspendLayout()
        CType(Me.pic_spinner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl_menupdata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_menupdata.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(635, 450)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(121, 30)
        Me.btn_Save.TabIndex = 2
        Me.btn_Save.Text = "&Save [Ctrl+S]"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.Location = New System.Drawing.Point(828, 450)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(121, 30)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "&Close [F9]"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'chkbx_drOutPurh
        '
        Me.chkbx_drOutPurh.AutoSize = True
        Me.chkbx_drOutPurh.BackColor = System.Drawing.Color.Transparent
        Me.hlpProvdr.SetHelpNavigator(Me.chkbx_drOutPurh, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.chkbx_drOutPurh, "")
        Me.chkbx_drOutPurh.Location = New System.Drawing.Point(230, 227)
        Me.chkbx_drOutPurh.Name = "chkbx_drOutPurh"
        Me.hlpProvdr.SetShowHelp(Me.chkbx_drOutPurh, True)
        Me.chkbx_drOutPurh.Size = New System.Drawing.Size(195, 18)
        Me.chkbx_drOutPurh.TabIndex = 10
        Me.chkbx_drOutPurh.Text = "Direct &Outward while Purchase"
        Me.chkbx_drOutPurh.UseVisualStyleBackColor = False
        '
        'chkbx_design
        '
        Me.chkbx_design.AutoSize = True
        Me.chkbx_design.BackColor = System.Drawing.Color.Transparent
        Me.hlpProvdr.SetHelpNavigator(Me.chkbx_design, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.chkbx_design, "")
        Me.chkbx_design.Location = New System.Drawing.Point(9, 227)
        Me.chkbx_design.Name = "chkbx_design"
        Me.hlpProvdr.SetShowHelp(Me.chkbx_design, True)
        Me.chkbx_design.Size = New System.Drawing.Size(123, 18)
        Me.chkbx_design.TabIndex = 8
        Me.chkbx_design.Text = "&Design-wise Entry"
        Me.chkbx_design.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(386, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 14)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Type:"
        '
        'cmb_TranType
        '
        Me.cmb_TranType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TranType.FormattingEnabled = True
        Me.hlpProvdr.SetHelpNavigator(Me.cmb_TranType, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.cmb_TranType, "Data binding account reference")
        Me.cmb_TranType.Items.AddRange(New Object() {"Inward", "Outward"})
        Me.cmb_TranType.Location = New System.Drawing.Point(436, 150)
        Me.cmb_TranType.Name = "cmb_TranType"
        Me.hlpProvdr.SetShowHelp(Me.cmb_TranType, True)
        Me.cmb_TranType.Size = New System.Drawing.Size(197, 22)
        Me.cmb_TranType.TabIndex = 6
        '
        'txt_tooltip
        '
        Me.txt_tooltip.Location = New System.Drawing.Point(134, 49)
        Me.txt_tooltip.MaxLength = 100
        Me.txt_tooltip.Name = "txt_tooltip"
        Me.txt_tooltip.Size = New System.Drawing.Size(499, 22)
        Me.txt_tooltip.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(6, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 14)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Tooltip:"
        '
        'cmb_ref_ac
        '
        Me.cmb_ref_ac.FormattingEnabled = True
        Me.hlpProvdr.SetHelpNavigator(Me.cmb_ref_ac, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.cmb_ref_ac, "Data binding account reference")
        Me.cmb_ref_ac.Location = New System.Drawing.Point(134, 124)
        Me.cmb_ref_ac.Name = "cmb_ref_ac"
        Me.hlpProvdr.SetShowHelp(Me.cmb_ref_ac, True)
        Me.cmb_ref_ac.Size = New System.Drawing.Size(499, 22)
        Me.cmb_ref_ac.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(6, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 14)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Reference Account:"
        '
        'chkbx_takawise
        '
        Me.chkbx_takawise.AutoSize = True
        Me.chkbx_takawise.BackColor = System.Drawing.Color.Transparent
        Me.hlpProvdr.SetHelpNavigator(Me.chkbx_takawise, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.chkbx_takawise, "")
        Me.chkbx_takawise.Location = New System.Drawing.Point(138, 227)
        Me.chkbx_takawise.Name = "chkbx_takawise"
        Me.hlpProvdr.SetShowHelp(Me.chkbx_takawise, True)
        Me.chkbx_takawise.Size = New System.Drawing.Size(80, 18)
        Me.chkbx_takawise.TabIndex = 9
        Me.chkbx_takawise.Text = "Taka-&wise"
        Me.chkbx_takawise.UseVisualStyleBackColor = False
        '
        'cmb_ETemplate
        '
        Me.cmb_ETemplate.FormattingEnabled = True
        Me.hlpProvdr.SetHelpNavigator(Me.cmb_ETemplate, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.cmb_ETemplate, "Entry Pad of this Menu Point")
        Me.cmb_ETemplate.Location = New System.Drawing.Point(134, 99)
        Me.cmb_ETemplate.Name = "cmb_ETemplate"
        Me.hlpProvdr.SetShowHelp(Me.cmb_ETemplate, True)
        Me.cmb_ETemplate.Size = New System.Drawing.Size(499, 22)
        Me.cmb_ETemplate.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 14)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Entry Pad Template:"
        '
        'cmb_ConnAcount
        '
        Me.cmb_ConnAcount.FormattingEnabled = True
        Me.hlpProvdr.SetHelpNavigator(Me.cmb_ConnAcount, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.cmb_ConnAcount, "Which account you want to connect with this Menu Point")
        Me.cmb_ConnAcount.Location = New System.Drawing.Point(134, 74)
        Me.cmb_ConnAcount.Name = "cmb_ConnAcount"
        Me.hlpProvdr.SetShowHelp(Me.cmb_ConnAcount, True)
        Me.cmb_ConnAcount.Size = New System.Drawing.Size(499, 22)
        Me.cmb_ConnAcount.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Account:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Menu Point Name:"
        '
        'flx_ept_pre
        '
        Me.flx_ept_pre.AllowEditing = False
        Me.flx_ept_pre.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_ept_pre.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flx_ept_pre.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_ept_pre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_ept_pre.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.hlpProvdr.SetHelpNavigator(Me.flx_ept_pre, System.Windows.Forms.HelpNavigator.Topic)
        Me.flx_ept_pre.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_ept_pre.Location = New System.Drawing.Point(3, 18)
        Me.flx_ept_pre.Name = "flx_ept_pre"
        Me.flx_ept_pre.Rows.DefaultSize = 21
        Me.flx_ept_pre.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.hlpProvdr.SetShowHelp(Me.flx_ept_pre, False)
        Me.flx_ept_pre.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_ept_pre.Size = New System.Drawing.Size(194, 89)
        Me.flx_ept_pre.StyleInfo = resources.GetString("flx_ept_pre.StyleInfo")
        Me.flx_ept_pre.TabIndex = 16
        Me.flx_ept_pre.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'cmb_entry_typs
        '
        Me.cmb_entry_typs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_entry_typs.FormattingEnabled = True
        Me.hlpProvdr.SetHelpString(Me.cmb_entry_typs, "")
        Me.cmb_entry_typs.Items.AddRange(New Object() {"Default", "Short without Items ", "Accounts Only", "Retail", "Garments", "School", "Corporate", "Mill", "PP Fabrics"})
        Me.cmb_entry_typs.Location = New System.Drawing.Point(134, 150)
        Me.cmb_entry_typs.Name = "cmb_entry_typs"
        Me.hlpProvdr.SetShowHelp(Me.cmb_entry_typs, True)
        Me.cmb_entry_typs.Size = New System.Drawing.Size(206, 22)
        Me.cmb_entry_typs.TabIndex = 5
        '
        'cmbStkType
        '
        Me.cmbStkType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStkType.FormattingEnabled = True
        Me.hlpProvdr.SetHelpString(Me.cmbStkType, "")
        Me.cmbStkType.Location = New System.Drawing.Point(134, 175)
        Me.cmbStkType.Name = "cmbStkType"
        Me.hlpProvdr.SetShowHelp(Me.cmbStkType, True)
        Me.cmbStkType.Size = New System.Drawing.Size(206, 22)
        Me.cmbStkType.TabIndex = 7
        '
        'CMB_PARANT_MNU
        '
        Me.CMB_PARANT_MNU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_PARANT_MNU.FormattingEnabled = True
        Me.hlpProvdr.SetHelpString(Me.CMB_PARANT_MNU, "")
        Me.CMB_PARANT_MNU.Location = New System.Drawing.Point(134, 200)
        Me.CMB_PARANT_MNU.Name = "CMB_PARANT_MNU"
        Me.hlpProvdr.SetShowHelp(Me.CMB_PARANT_MNU, True)
        Me.CMB_PARANT_MNU.Size = New System.Drawing.Size(206, 22)
        Me.CMB_PARANT_MNU.TabIndex = 30
        '
        'CHK_SHW_GSTR1
        '
        Me.CHK_SHW_GSTR1.AutoSize = True
        Me.CHK_SHW_GSTR1.BackColor = System.Drawing.Color.Transparent
        Me.hlpProvdr.SetHelpNavigator(Me.CHK_SHW_GSTR1, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.CHK_SHW_GSTR1, "Enables or disables Direct Outward entry while Purchase entry")
        Me.CHK_SHW_GSTR1.Location = New System.Drawing.Point(399, 250)
        Me.CHK_SHW_GSTR1.Name = "CHK_SHW_GSTR1"
        Me.hlpProvdr.SetShowHelp(Me.CHK_SHW_GSTR1, True)
        Me.CHK_SHW_GSTR1.Size = New System.Drawing.Size(104, 18)
        Me.CHK_SHW_GSTR1.TabIndex = 14
        Me.CHK_SHW_GSTR1.Text = "Show in GSTR"
        Me.CHK_SHW_GSTR1.UseVisualStyleBackColor = False
        '
        'CHK_CTLOG
        '
        Me.CHK_CTLOG.AutoSize = True
        Me.CHK_CTLOG.BackColor = System.Drawing.Color.Transparent
        Me.hlpProvdr.SetHelpNavigator(Me.CHK_CTLOG, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.CHK_CTLOG, "Enables or disables Direct Outward entry while Purchase entry")
        Me.CHK_CTLOG.Location = New System.Drawing.Point(518, 251)
        Me.CHK_CTLOG.Name = "CHK_CTLOG"
        Me.hlpProvdr.SetShowHelp(Me.CHK_CTLOG, True)
        Me.CHK_CTLOG.Size = New System.Drawing.Size(115, 18)
        Me.CHK_CTLOG.TabIndex = 15
        Me.CHK_CTLOG.Text = "Catalogue Order"
        Me.CHK_CTLOG.UseVisualStyleBackColor = False
        '
        'chkAcPeriod
        '
        Me.chkAcPeriod.AutoSize = True
        Me.chkAcPeriod.BackColor = System.Drawing.Color.Transparent
        Me.hlpProvdr.SetHelpNavigator(Me.chkAcPeriod, System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.chkAcPeriod, "")
        Me.chkAcPeriod.Location = New System.Drawing.Point(436, 227)
        Me.chkAcPeriod.Name = "chkAcPeriod"
        Me.hlpProvdr.SetShowHelp(Me.chkAcPeriod, True)
        Me.chkAcPeriod.Size = New System.Drawing.Size(163, 18)
        Me.chkAcPeriod.TabIndex = 11
        Me.chkAcPeriod.Text = "Check Accounting Period"
        Me.chkAcPeriod.UseVisualStyleBackColor = False
        '
        'btn_refresh
        '
        Me.btn_refresh.Location = New System.Drawing.Point(505, 450)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(121, 30)
        Me.btn_refresh.TabIndex = 4
        Me.btn_refresh.Text = "&Refresh [F5]"
        Me.btn_refresh.UseVisualStyleBackColor = True
        '
        'trview
        '
        Me.trview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trview.Location = New System.Drawing.Point(3, 18)
        Me.trview.Name = "trview"
        Me.trview.Size = New System.Drawing.Size(194, 254)
        Me.trview.TabIndex = 0
        '
        'lbl_ac_grp_type
        '
        Me.lbl_ac_grp_type.AutoSize = True
        Me.lbl_ac_grp_type.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ac_grp_type.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ac_grp_type.Location = New System.Drawing.Point(106, 374)
        Me.lbl_ac_grp_type.Name = "lbl_ac_grp_type"
        Me.lbl_ac_grp_type.Size = New System.Drawing.Size(77, 14)
        Me.lbl_ac_grp_type.TabIndex = 25
        Me.lbl_ac_grp_type.Text = "Group Type"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(8, 374)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 14)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Group Type:"
        '
        'lbl_group
        '
        Me.lbl_group.AutoSize = True
        Me.lbl_group.BackColor = System.Drawing.Color.Transparent
        Me.lbl_group.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_group.Location = New System.Drawing.Point(106, 350)
        Me.lbl_group.Name = "lbl_group"
        Me.lbl_group.Size = New System.Drawing.Size(44, 14)
        Me.lbl_group.TabIndex = 23
        Me.lbl_group.Text = "Group"
        '
        'lbl_ac_code
        '
        Me.lbl_ac_code.AutoSize = True
        Me.lbl_ac_code.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ac_code.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ac_code.Location = New System.Drawing.Point(106, 327)
        Me.lbl_ac_code.Name = "lbl_ac_code"
        Me.lbl_ac_code.Size = New System.Drawing.Size(38, 14)
        Me.lbl_ac_code.TabIndex = 22
        Me.lbl_ac_code.Text = "Code"
        '
        'lbl_acName
        '
        Me.lbl_acName.AutoSize = True
        Me.lbl_acName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_acName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_acName.Location = New System.Drawing.Point(106, 303)
        Me.lbl_acName.Name = "lbl_acName"
        Me.lbl_acName.Size = New System.Drawing.Size(40, 14)
        Me.lbl_acName.TabIndex = 21
        Me.lbl_acName.Text = "Name"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(8, 350)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 14)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Account Group:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(8, 327)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 14)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Code:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 303)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 14)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Name:"
        '
        'lblu_ac_details
        '
        Appearance1.BackColor = System.Drawing.Color.DarkOrange
        Appearance1.BackColor2 = System.Drawing.Color.Firebrick
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Appearance1.ForeColor = System.Drawing.Color.White
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblu_ac_details.Appearance = Appearance1
        Me.lblu_ac_details.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Rounded4Thick
        Me.lblu_ac_details.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblu_ac_details.Location = New System.Drawing.Point(9, 271)
        Me.lblu_ac_details.Name = "lblu_ac_details"
        Me.lblu_ac_details.Size = New System.Drawing.Size(624, 23)
        Me.lblu_ac_details.TabIndex = 17
        Me.lblu_ac_details.Text = "Account Info"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 153)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 14)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Entry Types:"
        '
        'btn_property
        '
        Me.btn_property.Location = New System.Drawing.Point(378, 451)
        Me.btn_property.Name = "btn_property"
        Me.btn_property.Size = New System.Drawing.Size(121, 30)
        Me.btn_property.TabIndex = 5
        Me.btn_property.Text = "Proper&ties [Ctrl+T]"
        Me.btn_property.UseVisualStyleBackColor = True
        '
        'btn_delete
        '
        Me.btn_delete.Location = New System.Drawing.Point(251, 450)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(121, 30)
        Me.btn_delete.TabIndex = 19
        Me.btn_delete.Text = "&Delete [Ctrl+Del]"
        Me.btn_delete.UseVisualStyleBackColor = True
        '
        'pnl_ept_prev
        '
        Me.pnl_ept_prev.Controls.Add(Me.flx_ept_pre)
        Me.pnl_ept_prev.Location = New System.Drawing.Point(14, 353)
        Me.pnl_ept_prev.Name = "pnl_ept_prev"
        Me.pnl_ept_prev.Size = New System.Drawing.Size(200, 110)
        Me.pnl_ept_prev.TabIndex = 20
        Me.pnl_ept_prev.Text = "EPT Preview"
        Me.pnl_ept_prev.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'pnl_pmnu_list
        '
        Me.pnl_pmnu_list.Controls.Add(Me.pnl_tv_refresh)
        Me.pnl_pmnu_list.Controls.Add(Me.trview)
        Me.pnl_pmnu_list.Location = New System.Drawing.Point(11, 12)
        Me.pnl_pmnu_list.Name = "pnl_pmnu_list"
        Me.pnl_pmnu_list.Size = New System.Drawing.Size(200, 275)
        Me.pnl_pmnu_list.TabIndex = 0
        Me.pnl_pmnu_list.Text = "Parent Menus"
        Me.pnl_pmnu_list.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'pnl_tv_refresh
        '
        Me.pnl_tv_refresh.BackColor = System.Drawing.Color.White
        Me.pnl_tv_refresh.Controls.Add(Me.pic_spinner)
        Me.pnl_tv_refresh.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_tv_refresh.Location = New System.Drawing.Point(3, 18)
        Me.pnl_tv_refresh.Name = "pnl_tv_refresh"
        Me.pnl_tv_refresh.Size = New System.Drawing.Size(194, 254)
        Me.pnl_tv_refresh.TabIndex = 1
        '
        'pic_spinner
        '
        Me.pic_spinner.Image = My.Resources.Resources.spinner1
        Me.pic_spinner.Location = New System.Drawing.Point(67, 98)
        Me.pic_spinner.Name = "pic_spinner"
        Me.pic_spinner.Size = New System.Drawing.Size(48, 48)
        Me.pic_spinner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_spinner.TabIndex = 0
        Me.pic_spinner.TabStop = False
        '
        'pnl_menupdata
        '
        Me.pnl_menupdata.Controls.Add(Me.chkAcPeriod)
        Me.pnl_menupdata.Controls.Add(Me.CHK_CTLOG)
        Me.pnl_menupdata.Controls.Add(Me.CHK_SHW_GSTR1)
        Me.pnl_menupdata.Controls.Add(Me.Label15)
        Me.pnl_menupdata.Controls.Add(Me.RB_EWAY_ALL)
        Me.pnl_menupdata.Controls.Add(Me.RB_EWAY_DISBLE)
        Me.pnl_menupdata.Controls.Add(Me.Label14)
        Me.pnl_menupdata.Controls.Add(Me.CMB_PARANT_MNU)
        Me.pnl_menupdata.Controls.Add(Me.Label13)
        Me.pnl_menupdata.Controls.Add(Me.btnStkEdit)
        Me.pnl_menupdata.Controls.Add(Me.btnStkAdd)
        Me.pnl_menupdata.Controls.Add(Me.cmbStkType)
        Me.pnl_menupdata.Controls.Add(Me.Label11)
        Me.pnl_menupdata.Controls.Add(Me.txt_menuname)
        Me.pnl_menupdata.Controls.Add(Me.Label2)
        Me.pnl_menupdata.Controls.Add(Me.lbl_ac_grp_type)
        Me.pnl_menupdata.Controls.Add(Me.cmb_TranType)
        Me.pnl_menupdata.Controls.Add(Me.cmb_ConnAcount)
        Me.pnl_menupdata.Controls.Add(Me.Label12)
        Me.pnl_menupdata.Controls.Add(Me.Label4)
        Me.pnl_menupdata.Controls.Add(Me.Label7)
        Me.pnl_menupdata.Controls.Add(Me.lbl_group)
        Me.pnl_menupdata.Controls.Add(Me.txt_tooltip)
        Me.pnl_menupdata.Controls.Add(Me.Label1)
        Me.pnl_menupdata.Controls.Add(Me.lbl_ac_code)
        Me.pnl_menupdata.Controls.Add(Me.cmb_ETemplate)
        Me.pnl_menupdata.Controls.Add(Me.chkbx_design)
        Me.pnl_menupdata.Controls.Add(Me.lbl_acName)
        Me.pnl_menupdata.Controls.Add(Me.Label5)
        Me.pnl_menupdata.Controls.Add(Me.Label10)
        Me.pnl_menupdata.Controls.Add(Me.chkbx_takawise)
        Me.pnl_menupdata.Controls.Add(Me.Label9)
        Me.pnl_menupdata.Controls.Add(Me.chkbx_drOutPurh)
        Me.pnl_menupdata.Controls.Add(Me.Label6)
        Me.pnl_menupdata.Controls.Add(Me.Label8)
        Me.pnl_menupdata.Controls.Add(Me.cmb_ref_ac)
        Me.pnl_menupdata.Controls.Add(Me.cmb_entry_typs)
        Me.pnl_menupdata.Controls.Add(Me.lblu_ac_details)
        Me.pnl_menupdata.Controls.Add(Me.Label3)
        Me.pnl_menupdata.Location = New System.Drawing.Point(225, 9)
        Me.pnl_menupdata.Name = "pnl_menupdata"
        Me.pnl_menupdata.Size = New System.Drawing.Size(639, 422)
        Me.pnl_menupdata.TabIndex = 1
        Me.pnl_menupdata.Text = "Menu Point Data"
        Me.pnl_menupdata.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(8, 252)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 14)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "e-Way Billing:"
        '
        'RB_EWAY_ALL
        '
        Me.RB_EWAY_ALL.AutoSize = True
        Me.RB_EWAY_ALL.BackColor = System.Drawing.Color.Transparent
        Me.RB_EWAY_ALL.Location = New System.Drawing.Point(266, 250)
        Me.RB_EWAY_ALL.Name = "RB_EWAY_ALL"
        Me.RB_EWAY_ALL.Size = New System.Drawing.Size(102, 18)
        Me.RB_EWAY_ALL.TabIndex = 13
        Me.RB_EWAY_ALL.Text = "To all Invoices"
        Me.RB_EWAY_ALL.UseVisualStyleBackColor = False
        '
        'RB_EWAY_DISBLE
        '
        Me.RB_EWAY_DISBLE.AutoSize = True
        Me.RB_EWAY_DISBLE.BackColor = System.Drawing.Color.Transparent
        Me.RB_EWAY_DISBLE.Checked = True
        Me.RB_EWAY_DISBLE.Location = New System.Drawing.Point(134, 250)
        Me.RB_EWAY_DISBLE.Name = "RB_EWAY_DISBLE"
        Me.RB_EWAY_DISBLE.Size = New System.Drawing.Size(62, 18)
        Me.RB_EWAY_DISBLE.TabIndex = 12
        Me.RB_EWAY_DISBLE.TabStop = True
        Me.RB_EWAY_DISBLE.Text = "Disable"
        Me.RB_EWAY_DISBLE.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(345, 203)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(219, 14)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "[for voucher and bill continuation]"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(6, 203)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 14)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Parant Menu:"
        '
        'btnStkEdit
        '
        Me.btnStkEdit.Location = New System.Drawing.Point(436, 175)
        Me.btnStkEdit.Name = "btnStkEdit"
        Me.btnStkEdit.Size = New System.Drawing.Size(101, 23)
        Me.btnStkEdit.TabIndex = 29
        Me.btnStkEdit.Text = "Chan&ge"
        Me.btnStkEdit.UseVisualStyleBackColor = True
        '
        'btnStkAdd
        '
        Me.btnStkAdd.Location = New System.Drawing.Point(346, 175)
        Me.btnStkAdd.Name = "btnStkAdd"
        Me.btnStkAdd.Size = New System.Drawing.Size(90, 23)
        Me.btnStkAdd.TabIndex = 28
        Me.btnStkAdd.Text = "&Add New"
        Me.btnStkAdd.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(6, 178)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 14)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Stock Type:"
        '
        'txt_menuname
        '
        Me.txt_menuname.Location = New System.Drawing.Point(134, 25)
        Me.txt_menuname.Name = "txt_menuname"
        Me.txt_menuname.Size = New System.Drawing.Size(499, 22)
        Me.txt_menuname.TabIndex = 0
        '
        'mnumaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 493)
        Me.Controls.Add(Me.pnl_menupdata)
        Me.Controls.Add(Me.pnl_pmnu_list)
        Me.Controls.Add(Me.pnl_ept_prev)
        Me.Controls.Add(Me.btn_delete)
        Me.Controls.Add(Me.btn_property)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mnumaster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "MenuPoint"
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flx_ept_pre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl_ept_prev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ept_prev.ResumeLayout(False)
        CType(Me.pnl_pmnu_list, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_pmnu_list.ResumeLayout(False)
        Me.pnl_tv_refresh.ResumeLayout(False)
        Me.pnl_tv_refresh.PerformLayout()
        CType(Me.pic_spinner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl_menupdata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_menupdata.ResumeLayout(False)
        Me.pnl_menupdata.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Save As Button
    Friend WithEvents btn_Close As Button
    Friend WithEvents ErrProvdr As ErrorProvider
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmb_ConnAcount As ComboBox
    Friend WithEvents cmb_ETemplate As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkbx_takawise As CheckBox
    Friend WithEvents cmb_ref_ac As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents hlpProvdr As HelpProvider
    Friend WithEvents txt_tooltip As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cmb_TranType As ComboBox
    Friend WithEvents chkbx_drOutPurh As CheckBox
    Friend WithEvents btn_refresh As Button
    Friend WithEvents chkbx_design As CheckBox
    Friend WithEvents trview As TreeView
    Friend WithEvents flx_ept_pre As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmb_entry_typs As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lblu_ac_details As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lbl_group As Label
    Friend WithEvents lbl_ac_code As Label
    Friend WithEvents lbl_acName As Label
    Friend WithEvents lbl_ac_grp_type As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents btn_property As Button
    Friend WithEvents btn_delete As Button
    Friend WithEvents pnl_ept_prev As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pnl_pmnu_list As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pnl_menupdata As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pnl_tv_refresh As Panel
    Friend WithEvents pic_spinner As PictureBox
    Friend WithEvents txt_menuname As TextBox
    Friend WithEvents cmbStkType As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents btnStkAdd As Button
    Friend WithEvents btnStkEdit As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents CMB_PARANT_MNU As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents RB_EWAY_ALL As RadioButton
    Friend WithEvents RB_EWAY_DISBLE As RadioButton
    Friend WithEvents Label15 As Label
    Friend WithEvents CHK_SHW_GSTR1 As CheckBox
    Friend WithEvents CHK_CTLOG As CheckBox
    Friend WithEvents chkAcPeriod As CheckBox
End Class
