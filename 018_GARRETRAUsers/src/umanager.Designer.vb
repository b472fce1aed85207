<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class umanager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(umanager))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tc_sticmnus = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CHK_RATECHAGE = New System.Windows.Forms.CheckBox()
        Me.chk_trialbal = New System.Windows.Forms.CheckBox()
        Me.chk_ledger = New System.Windows.Forms.CheckBox()
        Me.chk_repots = New System.Windows.Forms.CheckBox()
        Me.chk_ledgrtick = New System.Windows.Forms.CheckBox()
        Me.chk_optns = New System.Windows.Forms.CheckBox()
        Me.chk_repdesg = New System.Windows.Forms.CheckBox()
        Me.chk_billdsg = New System.Windows.Forms.CheckBox()
        Me.chk_ept = New System.Windows.Forms.CheckBox()
        Me.chk_mergeac = New System.Windows.Forms.CheckBox()
        Me.chkbx_cngbill = New System.Windows.Forms.CheckBox()
        Me.chk_menupnt = New System.Windows.Forms.CheckBox()
        Me.gp_sm_com = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_sm_com = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tc_ctzmenus = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gp_cms = New Infragistics.Win.Misc.UltraGroupBox()
        Me.flx_menus = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lstView = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_msg = New System.Windows.Forms.Label()
        Me.lbl_app = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btn_add = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.gp_user = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rb_limitaccess = New System.Windows.Forms.RadioButton()
        Me.rb_admaccnt = New System.Windows.Forms.RadioButton()
        Me.rb_garretra = New System.Windows.Forms.RadioButton()
        Me.lnk_browse = New System.Windows.Forms.LinkLabel()
        Me.rb_opetr = New System.Windows.Forms.RadioButton()
        Me.rb_super = New System.Windows.Forms.RadioButton()
        Me.rb_admin = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_re_pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_pass = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_uname = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_name = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pic_user = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.gp_info = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_user_stats = New System.Windows.Forms.Label()
        Me.lbl_usertype = New System.Windows.Forms.Label()
        Me.lbl_user = New System.Windows.Forms.Label()
        Me.gp_permissn = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tc = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tc_sticmnus.SuspendLayout()
        CType(Me.gp_sm_com, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_sm_com.SuspendLayout()
        CType(Me.flx_sm_com, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tc_ctzmenus.SuspendLayout()
        CType(Me.gp_cms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_cms.SuspendLayout()
        CType(Me.flx_menus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_user, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_user.SuspendLayout()
        CType(Me.gp_info, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_info.SuspendLayout()
        CType(Me.gp_permissn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_permissn.SuspendLayout()
        CType(Me.tc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tc.SuspendLayout()
        Me.SuspendLayout()
        '
        'tc_sticmnus
        '
        Me.tc_sticmnus.Controls.Add(Me.CHK_RATECHAGE)
        Me.tc_sticmnus.Controls.Add(Me.chk_trialbal)
        Me.tc_sticmnus.Controls.Add(Me.chk_ledger)
        Me.tc_sticmnus.Controls.Add(Me.chk_repots)
        Me.tc_sticmnus.Controls.Add(Me.chk_ledgrtick)
        Me.tc_sticmnus.Controls.Add(Me.chk_optns)
        Me.tc_sticmnus.Controls.Add(Me.chk_repdesg)
        Me.tc_sticmnus.Controls.Add(Me.chk_billdsg)
        Me.tc_sticmnus.Controls.Add(Me.chk_ept)
        Me.tc_sticmnus.Controls.Add(Me.chk_mergeac)
        Me.tc_sticmnus.Controls.Add(Me.chkbx_cngbill)
        Me.tc_sticmnus.Controls.Add(Me.chk_menupnt)
        Me.tc_sticmnus.Controls.Add(Me.gp_sm_com)
        Me.tc_sticmnus.Location = New System.Drawing.Point(2, 21)
        Me.tc_sticmnus.Name = "tc_sticmnus"
        Me.tc_sticmnus.Size = New System.Drawing.Size(474, 301)
        '
        'CHK_RATECHAGE
        '
        Me.CHK_RATECHAGE.AutoSize = True
        Me.CHK_RATECHAGE.Location = New System.Drawing.Point(308, 234)
        Me.CHK_RATECHAGE.Name = "CHK_RATECHAGE"
        Me.CHK_RATECHAGE.Size = New System.Drawing.Size(152, 18)
        Me.CHK_RATECHAGE.TabIndex = 12
        Me.CHK_RATECHAGE.Text = "Rate Change in Sale Bill"
        Me.CHK_RATECHAGE.UseVisualStyleBackColor = True
        '
        'chk_trialbal
        '
        Me.chk_trialbal.AutoSize = True
        Me.chk_trialbal.Location = New System.Drawing.Point(141, 234)
        Me.chk_trialbal.Name = "chk_trialbal"
        Me.chk_trialbal.Size = New System.Drawing.Size(136, 18)
        Me.chk_trialbal.TabIndex = 11
        Me.chk_trialbal.Text = "Default Trial Balance"
        Me.chk_trialbal.UseVisualStyleBackColor = True
        '
        'chk_ledger
        '
        Me.chk_ledger.AutoSize = True
        Me.chk_ledger.Location = New System.Drawing.Point(3, 234)
        Me.chk_ledger.Name = "chk_ledger"
        Me.chk_ledger.Size = New System.Drawing.Size(107, 18)
        Me.chk_ledger.TabIndex = 10
        Me.chk_ledger.Text = "Default Ledger"
        Me.chk_ledger.UseVisualStyleBackColor = True
        '
        'chk_repots
        '
        Me.chk_repots.AutoSize = True
        Me.chk_repots.Location = New System.Drawing.Point(308, 210)
        Me.chk_repots.Name = "chk_repots"
        Me.chk_repots.Size = New System.Drawing.Size(94, 18)
        Me.chk_repots.TabIndex = 9
        Me.chk_repots.Text = "Reports [All]"
        Me.chk_repots.UseVisualStyleBackColor = True
        '
        'chk_ledgrtick
        '
        Me.chk_ledgrtick.AutoSize = True
        Me.chk_ledgrtick.Location = New System.Drawing.Point(141, 210)
        Me.chk_ledgrtick.Name = "chk_ledgrtick"
        Me.chk_ledgrtick.Size = New System.Drawing.Size(165, 18)
        Me.chk_ledgrtick.TabIndex = 8
        Me.chk_ledgrtick.Text = "Ledger Tallying Processes"
        Me.chk_ledgrtick.UseVisualStyleBackColor = True
        '
        'chk_optns
        '
        Me.chk_optns.AutoSize = True
        Me.chk_optns.Location = New System.Drawing.Point(3, 210)
        Me.chk_optns.Name = "chk_optns"
        Me.chk_optns.Size = New System.Drawing.Size(131, 18)
        Me.chk_optns.TabIndex = 7
        Me.chk_optns.Text = "Application Options"
        Me.chk_optns.UseVisualStyleBackColor = True
        '
        'chk_repdesg
        '
        Me.chk_repdesg.AutoSize = True
        Me.chk_repdesg.Location = New System.Drawing.Point(308, 186)
        Me.chk_repdesg.Name = "chk_repdesg"
        Me.chk_repdesg.Size = New System.Drawing.Size(114, 18)
        Me.chk_repdesg.TabIndex = 6
        Me.chk_repdesg.Text = "Report Designer"
        Me.chk_repdesg.UseVisualStyleBackColor = True
        '
        'chk_billdsg
        '
        Me.chk_billdsg.AutoSize = True
        Me.chk_billdsg.Location = New System.Drawing.Point(141, 186)
        Me.chk_billdsg.Name = "chk_billdsg"
        Me.chk_billdsg.Size = New System.Drawing.Size(90, 18)
        Me.chk_billdsg.TabIndex = 5
        Me.chk_billdsg.Text = "Bill Designer"
        Me.chk_billdsg.UseVisualStyleBackColor = True
        '
        'chk_ept
        '
        Me.chk_ept.AutoSize = True
        Me.chk_ept.Location = New System.Drawing.Point(3, 186)
        Me.chk_ept.Name = "chk_ept"
        Me.chk_ept.Size = New System.Drawing.Size(130, 18)
        Me.chk_ept.TabIndex = 4
        Me.chk_ept.Text = "Entry Pad Designer"
        Me.chk_ept.UseVisualStyleBackColor = True
        '
        'chk_mergeac
        '
        Me.chk_mergeac.AutoSize = True
        Me.chk_mergeac.Location = New System.Drawing.Point(308, 162)
        Me.chk_mergeac.Name = "chk_mergeac"
        Me.chk_mergeac.Size = New System.Drawing.Size(110, 18)
        Me.chk_mergeac.TabIndex = 3
        Me.chk_mergeac.Text = "Merge Account"
        Me.chk_mergeac.UseVisualStyleBackColor = True
        '
        'chkbx_cngbill
        '
        Me.chkbx_cngbill.AutoSize = True
        Me.chkbx_cngbill.Location = New System.Drawing.Point(141, 162)
        Me.chkbx_cngbill.Name = "chkbx_cngbill"
        Me.chkbx_cngbill.Size = New System.Drawing.Size(123, 18)
        Me.chkbx_cngbill.TabIndex = 2
        Me.chkbx_cngbill.Text = "Change Bill Status"
        Me.chkbx_cngbill.UseVisualStyleBackColor = True
        '
        'chk_menupnt
        '
        Me.chk_menupnt.AutoSize = True
        Me.chk_menupnt.Location = New System.Drawing.Point(3, 162)
        Me.chk_menupnt.Name = "chk_menupnt"
        Me.chk_menupnt.Size = New System.Drawing.Size(88, 18)
        Me.chk_menupnt.TabIndex = 1
        Me.chk_menupnt.Text = "Menu Point"
        Me.chk_menupnt.UseVisualStyleBackColor = True
        '
        'gp_sm_com
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.BackColor2 = System.Drawing.Color.Transparent
        Me.gp_sm_com.Appearance = Appearance1
        Me.gp_sm_com.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftBorders
        Me.gp_sm_com.Controls.Add(Me.flx_sm_com)
        Me.gp_sm_com.Location = New System.Drawing.Point(3, 12)
        Me.gp_sm_com.Name = "gp_sm_com"
        Me.gp_sm_com.Size = New System.Drawing.Size(468, 143)
        Me.gp_sm_com.TabIndex = 0
        Me.gp_sm_com.Text = "Companies"
        '
        'flx_sm_com
        '
        Me.flx_sm_com.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_sm_com.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_sm_com.AutoGenerateColumns = False
        Me.flx_sm_com.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flx_sm_com.AutoSearchDelay = 2.0R
        Me.flx_sm_com.BackColor = System.Drawing.Color.White
        Me.flx_sm_com.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.flx_sm_com.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_sm_com.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_sm_com.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_sm_com.Location = New System.Drawing.Point(3, 18)
        Me.flx_sm_com.Name = "flx_sm_com"
        Me.flx_sm_com.Rows.DefaultSize = 21
        Me.flx_sm_com.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_sm_com.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_sm_com.Size = New System.Drawing.Size(462, 122)
        Me.flx_sm_com.StyleInfo = resources.GetString("flx_sm_com.StyleInfo")
        Me.flx_sm_com.TabIndex = 0
        Me.flx_sm_com.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'tc_ctzmenus
        '
        Me.tc_ctzmenus.Controls.Add(Me.gp_cms)
        Me.tc_ctzmenus.Location = New System.Drawing.Point(-10000, -10000)
        Me.tc_ctzmenus.Name = "tc_ctzmenus"
        Me.tc_ctzmenus.Size = New System.Drawing.Size(474, 301)
        '
        'gp_cms
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.BackColor2 = System.Drawing.Color.Transparent
        Me.gp_cms.Appearance = Appearance2
        Me.gp_cms.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftBorders
        Me.gp_cms.Controls.Add(Me.flx_menus)
        Me.gp_cms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gp_cms.Location = New System.Drawing.Point(0, 0)
        Me.gp_cms.Name = "gp_cms"
        Me.gp_cms.Size = New System.Drawing.Size(474, 301)
        Me.gp_cms.TabIndex = 1
        Me.gp_cms.Text = "Customized Menus"
        '
        'flx_menus
        '
        Me.flx_menus.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_menus.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_menus.AutoGenerateColumns = False
        Me.flx_menus.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flx_menus.AutoSearchDelay = 2.0R
        Me.flx_menus.BackColor = System.Drawing.Color.White
        Me.flx_menus.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.flx_menus.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flx_menus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_menus.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_menus.Location = New System.Drawing.Point(3, 18)
        Me.flx_menus.Name = "flx_menus"
        Me.flx_menus.Rows.DefaultSize = 21
        Me.flx_menus.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_menus.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flx_menus.Size = New System.Drawing.Size(468, 280)
        Me.flx_menus.StyleInfo = resources.GetString("flx_menus.StyleInfo")
        Me.flx_menus.TabIndex = 0
        Me.flx_menus.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'lstView
        '
        Appearance3.BackColor = System.Drawing.Color.DeepSkyBlue
        Appearance3.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Container
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.FontData.BoldAsString = "False"
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Appearance3.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.lstView.Appearance = Appearance3
        Me.lstView.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lstView.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.lstView.Location = New System.Drawing.Point(3, 87)
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(209, 493)
        Me.lstView.TabIndex = 0
        Me.lstView.Text = "UltraListView1"
        Me.lstView.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Thumbnails
        Me.lstView.ViewSettingsList.ImageSize = New System.Drawing.Size(32, 32)
        Me.lstView.ViewSettingsThumbnails.Alignment = Infragistics.Win.UltraWinListView.ItemAlignment.TopToBottom
        Me.lstView.ViewSettingsThumbnails.ImageSize = New System.Drawing.Size(48, 48)
        Me.lstView.ViewSettingsTiles.ImageSize = New System.Drawing.Size(32, 32)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lbl_msg)
        Me.Panel1.Controls.Add(Me.lbl_app)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(924, 81)
        Me.Panel1.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(71, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Security Hub"
        '
        'lbl_msg
        '
        Me.lbl_msg.AutoSize = True
        Me.lbl_msg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_msg.ForeColor = System.Drawing.Color.GhostWhite
        Me.lbl_msg.Location = New System.Drawing.Point(3, 62)
        Me.lbl_msg.Name = "lbl_msg"
        Me.lbl_msg.Size = New System.Drawing.Size(90, 14)
        Me.lbl_msg.TabIndex = 2
        Me.lbl_msg.Text = "User Manager"
        '
        'lbl_app
        '
        Me.lbl_app.AutoSize = True
        Me.lbl_app.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_app.ForeColor = System.Drawing.Color.White
        Me.lbl_app.Location = New System.Drawing.Point(70, 8)
        Me.lbl_app.Name = "lbl_app"
        Me.lbl_app.Size = New System.Drawing.Size(58, 21)
        Me.lbl_app.TabIndex = 1
        Me.lbl_app.Text = "Label4"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.garretra
        Me.PictureBox1.Location = New System.Drawing.Point(3, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(65, 58)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btn_add
        '
        Me.btn_add.Location = New System.Drawing.Point(139, 459)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(113, 28)
        Me.btn_add.TabIndex = 5
        Me.btn_add.Text = "&New [Ctrl+N]"
        Me.btn_add.UseVisualStyleBackColor = True
        Me.btn_add.Visible = False
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(377, 459)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(113, 28)
        Me.btn_cancel.TabIndex = 5
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Location = New System.Drawing.Point(258, 459)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(113, 28)
        Me.btn_save.TabIndex = 4
        Me.btn_save.Text = "&Save [Ctrl+S]"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'gp_user
        '
        Me.gp_user.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftBorders
        Appearance4.BackColor = System.Drawing.Color.DeepSkyBlue
        Appearance4.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.gp_user.ContentAreaAppearance = Appearance4
        Me.gp_user.Controls.Add(Me.rb_limitaccess)
        Me.gp_user.Controls.Add(Me.rb_admaccnt)
        Me.gp_user.Controls.Add(Me.rb_garretra)
        Me.gp_user.Controls.Add(Me.lnk_browse)
        Me.gp_user.Controls.Add(Me.rb_opetr)
        Me.gp_user.Controls.Add(Me.rb_super)
        Me.gp_user.Controls.Add(Me.rb_admin)
        Me.gp_user.Controls.Add(Me.Label6)
        Me.gp_user.Controls.Add(Me.txt_re_pass)
        Me.gp_user.Controls.Add(Me.Label5)
        Me.gp_user.Controls.Add(Me.txt_pass)
        Me.gp_user.Controls.Add(Me.Label3)
        Me.gp_user.Controls.Add(Me.txt_uname)
        Me.gp_user.Controls.Add(Me.Label2)
        Me.gp_user.Controls.Add(Me.txt_name)
        Me.gp_user.Controls.Add(Me.Label1)
        Me.gp_user.Controls.Add(Me.pic_user)
        Me.gp_user.Location = New System.Drawing.Point(218, 87)
        Me.gp_user.Name = "gp_user"
        Me.gp_user.Size = New System.Drawing.Size(192, 493)
        Me.gp_user.TabIndex = 2
        Me.gp_user.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2010
        '
        'rb_limitaccess
        '
        Me.rb_limitaccess.AutoSize = True
        Me.rb_limitaccess.BackColor = System.Drawing.Color.Transparent
        Me.rb_limitaccess.Location = New System.Drawing.Point(9, 419)
        Me.rb_limitaccess.Name = "rb_limitaccess"
        Me.rb_limitaccess.Size = New System.Drawing.Size(105, 18)
        Me.rb_limitaccess.TabIndex = 9
        Me.rb_limitaccess.Text = "&Limited Access"
        Me.rb_limitaccess.UseVisualStyleBackColor = False
        '
        'rb_admaccnt
        '
        Me.rb_admaccnt.AutoSize = True
        Me.rb_admaccnt.BackColor = System.Drawing.Color.Transparent
        Me.rb_admaccnt.Location = New System.Drawing.Point(9, 400)
        Me.rb_admaccnt.Name = "rb_admaccnt"
        Me.rb_admaccnt.Size = New System.Drawing.Size(89, 18)
        Me.rb_admaccnt.TabIndex = 8
        Me.rb_admaccnt.Text = "Acco&untant"
        Me.rb_admaccnt.UseVisualStyleBackColor = False
        '
        'rb_garretra
        '
        Me.rb_garretra.AutoSize = True
        Me.rb_garretra.BackColor = System.Drawing.Color.Transparent
        Me.rb_garretra.Location = New System.Drawing.Point(9, 324)
        Me.rb_garretra.Name = "rb_garretra"
        Me.rb_garretra.Size = New System.Drawing.Size(47, 18)
        Me.rb_garretra.TabIndex = 4
        Me.rb_garretra.Text = "GARRETRA"
        Me.rb_garretra.UseVisualStyleBackColor = False
        '
        'lnk_browse
        '
        Me.lnk_browse.AutoSize = True
        Me.lnk_browse.BackColor = System.Drawing.Color.Transparent
        Me.lnk_browse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnk_browse.LinkColor = System.Drawing.Color.White
        Me.lnk_browse.Location = New System.Drawing.Point(6, 445)
        Me.lnk_browse.Name = "lnk_browse"
        Me.lnk_browse.Size = New System.Drawing.Size(145, 14)
        Me.lnk_browse.TabIndex = 10
        Me.lnk_browse.Text = "Browse &Image [Ctrl+I]"
        '
        'rb_opetr
        '
        Me.rb_opetr.AutoSize = True
        Me.rb_opetr.BackColor = System.Drawing.Color.Transparent
        Me.rb_opetr.Location = New System.Drawing.Point(9, 380)
        Me.rb_opetr.Name = "rb_opetr"
        Me.rb_opetr.Size = New System.Drawing.Size(74, 18)
        Me.rb_opetr.TabIndex = 7
        Me.rb_opetr.Text = "&Operator"
        Me.rb_opetr.UseVisualStyleBackColor = False
        '
        'rb_super
        '
        Me.rb_super.AutoSize = True
        Me.rb_super.BackColor = System.Drawing.Color.Transparent
        Me.rb_super.Location = New System.Drawing.Point(9, 361)
        Me.rb_super.Name = "rb_super"
        Me.rb_super.Size = New System.Drawing.Size(81, 18)
        Me.rb_super.TabIndex = 6
        Me.rb_super.Text = "S&upervisor"
        Me.rb_super.UseVisualStyleBackColor = False
        '
        'rb_admin
        '
        Me.rb_admin.AutoSize = True
        Me.rb_admin.BackColor = System.Drawing.Color.Transparent
        Me.rb_admin.Checked = True
        Me.rb_admin.Location = New System.Drawing.Point(9, 342)
        Me.rb_admin.Name = "rb_admin"
        Me.rb_admin.Size = New System.Drawing.Size(97, 18)
        Me.rb_admin.TabIndex = 5
        Me.rb_admin.TabStop = True
        Me.rb_admin.Text = "&Administrator"
        Me.rb_admin.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(6, 307)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 14)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "User Role:"
        '
        'txt_re_pass
        '
        Me.txt_re_pass.Location = New System.Drawing.Point(9, 282)
        Me.txt_re_pass.MaxLength = 8
        Me.txt_re_pass.Name = "txt_re_pass"
        Me.txt_re_pass.Size = New System.Drawing.Size(174, 22)
        Me.txt_re_pass.TabIndex = 3
        Me.txt_re_pass.UseSystemPasswordChar = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(6, 265)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 14)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Re-enter Password:"
        '
        'txt_pass
        '
        Me.txt_pass.Location = New System.Drawing.Point(9, 238)
        Me.txt_pass.MaxLength = 8
        Me.txt_pass.Name = "txt_pass"
        Me.txt_pass.Size = New System.Drawing.Size(174, 22)
        Me.txt_pass.TabIndex = 2
        Me.txt_pass.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 221)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Password [Max. 8 Chars]:"
        '
        'txt_uname
        '
        Me.txt_uname.Location = New System.Drawing.Point(9, 196)
        Me.txt_uname.MaxLength = 6
        Me.txt_uname.Name = "txt_uname"
        Me.txt_uname.Size = New System.Drawing.Size(174, 22)
        Me.txt_uname.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "User Login:"
        '
        'txt_name
        '
        Me.txt_name.Location = New System.Drawing.Point(9, 154)
        Me.txt_name.MaxLength = 15
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(174, 22)
        Me.txt_name.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 137)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name:"
        '
        'pic_user
        '
        Me.pic_user.BackColor = System.Drawing.Color.Transparent
        Me.pic_user.BorderShadowColor = System.Drawing.Color.Empty
        Me.pic_user.Image = CType(resources.GetObject("pic_user.Image"), Object)
        Me.pic_user.Location = New System.Drawing.Point(13, 7)
        Me.pic_user.Name = "pic_user"
        Me.pic_user.Size = New System.Drawing.Size(166, 125)
        Me.pic_user.TabIndex = 0
        '
        'gp_info
        '
        Me.gp_info.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftBorders
        Appearance5.BackColor = System.Drawing.Color.DeepSkyBlue
        Appearance5.BackColor2 = System.Drawing.Color.DodgerBlue
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.gp_info.ContentAreaAppearance = Appearance5
        Me.gp_info.Controls.Add(Me.btn_add)
        Me.gp_info.Controls.Add(Me.lbl_user_stats)
        Me.gp_info.Controls.Add(Me.lbl_usertype)
        Me.gp_info.Controls.Add(Me.lbl_user)
        Me.gp_info.Controls.Add(Me.gp_permissn)
        Me.gp_info.Controls.Add(Me.btn_save)
        Me.gp_info.Controls.Add(Me.btn_cancel)
        Me.gp_info.Location = New System.Drawing.Point(416, 86)
        Me.gp_info.Name = "gp_info"
        Me.gp_info.Size = New System.Drawing.Size(496, 493)
        Me.gp_info.TabIndex = 3
        Me.gp_info.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2010
        '
        'lbl_user_stats
        '
        Me.lbl_user_stats.AutoSize = True
        Me.lbl_user_stats.BackColor = System.Drawing.Color.Transparent
        Me.lbl_user_stats.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_user_stats.ForeColor = System.Drawing.Color.Maroon
        Me.lbl_user_stats.Location = New System.Drawing.Point(7, 47)
        Me.lbl_user_stats.Name = "lbl_user_stats"
        Me.lbl_user_stats.Size = New System.Drawing.Size(42, 14)
        Me.lbl_user_stats.TabIndex = 9
        Me.lbl_user_stats.Text = "Label4"
        '
        'lbl_usertype
        '
        Me.lbl_usertype.AutoSize = True
        Me.lbl_usertype.BackColor = System.Drawing.Color.Transparent
        Me.lbl_usertype.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_usertype.ForeColor = System.Drawing.Color.Black
        Me.lbl_usertype.Location = New System.Drawing.Point(7, 30)
        Me.lbl_usertype.Name = "lbl_usertype"
        Me.lbl_usertype.Size = New System.Drawing.Size(47, 14)
        Me.lbl_usertype.TabIndex = 8
        Me.lbl_usertype.Text = "Label4"
        '
        'lbl_user
        '
        Me.lbl_user.AutoSize = True
        Me.lbl_user.BackColor = System.Drawing.Color.Transparent
        Me.lbl_user.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_user.ForeColor = System.Drawing.Color.Black
        Me.lbl_user.Location = New System.Drawing.Point(6, 5)
        Me.lbl_user.Name = "lbl_user"
        Me.lbl_user.Size = New System.Drawing.Size(64, 23)
        Me.lbl_user.TabIndex = 7
        Me.lbl_user.Text = "Label4"
        '
        'gp_permissn
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.BackColor2 = System.Drawing.Color.Transparent
        Me.gp_permissn.Appearance = Appearance6
        Me.gp_permissn.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftBorders
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.BackColor2 = System.Drawing.Color.Transparent
        Me.gp_permissn.ContentAreaAppearance = Appearance7
        Me.gp_permissn.Controls.Add(Me.tc)
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.BackColor2 = System.Drawing.Color.Transparent
        Appearance8.FontData.BoldAsString = "False"
        Appearance8.FontData.SizeInPoints = 13.0!
        Me.gp_permissn.HeaderAppearance = Appearance8
        Me.gp_permissn.Location = New System.Drawing.Point(6, 78)
        Me.gp_permissn.Name = "gp_permissn"
        Me.gp_permissn.Size = New System.Drawing.Size(484, 353)
        Me.gp_permissn.TabIndex = 6
        Me.gp_permissn.Text = "This user can access:"
        Me.gp_permissn.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2010
        '
        'tc
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Appearance9.BackColor2 = System.Drawing.Color.Transparent
        Me.tc.Appearance = Appearance9
        Me.tc.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tc.Controls.Add(Me.tc_sticmnus)
        Me.tc.Controls.Add(Me.tc_ctzmenus)
        Me.tc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tc.Location = New System.Drawing.Point(3, 26)
        Me.tc.Name = "tc"
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.BackColor2 = System.Drawing.Color.Transparent
        Me.tc.SelectedTabAppearance = Appearance10
        Me.tc.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tc.Size = New System.Drawing.Size(478, 324)
        Me.tc.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2010Backstage
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.tc.TabHeaderAreaAppearance = Appearance11
        Me.tc.TabIndex = 0
        UltraTab4.TabPage = Me.tc_sticmnus
        UltraTab4.Text = "Static Menus"
        UltraTab5.TabPage = Me.tc_ctzmenus
        UltraTab5.Text = "Customized Menus"
        Me.tc.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5})
        Me.tc.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2010
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(474, 301)
        '
        'umanager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(924, 625)
        Me.Controls.Add(Me.gp_info)
        Me.Controls.Add(Me.gp_user)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstView)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "umanager"
        Me.ShowInTaskbar = False
        Me.Text = "umanager"
        Me.tc_sticmnus.ResumeLayout(False)
        Me.tc_sticmnus.PerformLayout()
        CType(Me.gp_sm_com, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_sm_com.ResumeLayout(False)
        CType(Me.flx_sm_com, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tc_ctzmenus.ResumeLayout(False)
        CType(Me.gp_cms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_cms.ResumeLayout(False)
        CType(Me.flx_menus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_user, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_user.ResumeLayout(False)
        Me.gp_user.PerformLayout()
        CType(Me.gp_info, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_info.ResumeLayout(False)
        Me.gp_info.PerformLayout()
        CType(Me.gp_permissn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_permissn.ResumeLayout(False)
        CType(Me.tc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstView As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_msg As System.Windows.Forms.Label
    Friend WithEvents lbl_app As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents gp_user As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pic_user As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txt_name As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_uname As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_pass As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_re_pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rb_admin As System.Windows.Forms.RadioButton
    Friend WithEvents rb_super As System.Windows.Forms.RadioButton
    Friend WithEvents rb_opetr As System.Windows.Forms.RadioButton
    Friend WithEvents gp_info As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_permissn As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbl_user As System.Windows.Forms.Label
    Friend WithEvents lbl_usertype As System.Windows.Forms.Label
    Friend WithEvents lbl_user_stats As System.Windows.Forms.Label
    Friend WithEvents lnk_browse As System.Windows.Forms.LinkLabel
    Friend WithEvents tc As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tc_sticmnus As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tc_ctzmenus As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gp_sm_com As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_sm_com As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chkbx_cngbill As System.Windows.Forms.CheckBox
    Friend WithEvents chk_menupnt As System.Windows.Forms.CheckBox
    Friend WithEvents chk_mergeac As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ept As System.Windows.Forms.CheckBox
    Friend WithEvents chk_repdesg As System.Windows.Forms.CheckBox
    Friend WithEvents chk_billdsg As System.Windows.Forms.CheckBox
    Friend WithEvents chk_optns As System.Windows.Forms.CheckBox
    Friend WithEvents gp_cms As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents flx_menus As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents chk_ledgrtick As System.Windows.Forms.CheckBox
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents chk_repots As System.Windows.Forms.CheckBox
    Friend WithEvents chk_trialbal As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ledger As System.Windows.Forms.CheckBox
    Friend WithEvents rb_garretra As System.Windows.Forms.RadioButton
    Friend WithEvents CHK_RATECHAGE As System.Windows.Forms.CheckBox
    Friend WithEvents rb_admaccnt As System.Windows.Forms.RadioButton
    Friend WithEvents rb_limitaccess As System.Windows.Forms.RadioButton

End Class
