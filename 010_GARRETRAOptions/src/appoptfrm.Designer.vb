<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class appoptfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(appoptfrm))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txt_em_ph = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_em_co = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_em_email = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_em_name = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txt_em_pass_re = New System.Windows.Forms.TextBox()
        Me.btn_em_test = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_em_oms = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chk_em_dcredtls = New System.Windows.Forms.CheckBox()
        Me.chk_em_ssl = New System.Windows.Forms.CheckBox()
        Me.txt_em_imp = New C1.Win.C1Input.C1NumericEdit()
        Me.txt_em_uname = New System.Windows.Forms.TextBox()
        Me.txt_em_pass = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_em_omp = New C1.Win.C1Input.C1NumericEdit()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_em_ims = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_em_oms = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chk_em_smpt_repo = New System.Windows.Forms.CheckBox()
        Me.tr_view = New System.Windows.Forms.TreeView()
        Me.tc = New System.Windows.Forms.TabControl()
        Me.tp_trans = New System.Windows.Forms.TabPage()
        Me.flx_trns = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.tp_msg = New System.Windows.Forms.TabPage()
        Me.chk_emailbill = New System.Windows.Forms.CheckBox()
        Me.chk_enbl_sms = New System.Windows.Forms.CheckBox()
        Me.tc_email = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.chk_enbl_email = New System.Windows.Forms.CheckBox()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_ok = New System.Windows.Forms.Button()
        Me.chkbx_app_all_cos = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.txt_em_imp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_em_omp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tc.SuspendLayout()
        Me.tp_trans.SuspendLayout()
        CType(Me.flx_trns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp_msg.SuspendLayout()
        CType(Me.tc_email, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tc_email.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.txt_em_ph)
        Me.UltraTabPageControl1.Controls.Add(Me.Label11)
        Me.UltraTabPageControl1.Controls.Add(Me.txt_em_co)
        Me.UltraTabPageControl1.Controls.Add(Me.Label10)
        Me.UltraTabPageControl1.Controls.Add(Me.txt_em_email)
        Me.UltraTabPageControl1.Controls.Add(Me.Label7)
        Me.UltraTabPageControl1.Controls.Add(Me.txt_em_name)
        Me.UltraTabPageControl1.Controls.Add(Me.Label6)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(646, 199)
        '
        'txt_em_ph
        '
        Me.txt_em_ph.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_em_ph.Location = New System.Drawing.Point(77, 87)
        Me.txt_em_ph.MaxLength = 60
        Me.txt_em_ph.Name = "txt_em_ph"
        Me.txt_em_ph.Size = New System.Drawing.Size(295, 22)
        Me.txt_em_ph.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(4, 90)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 14)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Phone:"
        '
        'txt_em_co
        '
        Me.txt_em_co.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_em_co.Location = New System.Drawing.Point(77, 61)
        Me.txt_em_co.MaxLength = 50
        Me.txt_em_co.Name = "txt_em_co"
        Me.txt_em_co.Size = New System.Drawing.Size(295, 22)
        Me.txt_em_co.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(4, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 14)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Company:"
        '
        'txt_em_email
        '
        Me.txt_em_email.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txt_em_email.Location = New System.Drawing.Point(77, 34)
        Me.txt_em_email.MaxLength = 75
        Me.txt_em_email.Name = "txt_em_email"
        Me.txt_em_email.Size = New System.Drawing.Size(295, 22)
        Me.txt_em_email.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(4, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 14)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "E-Mail:"
        '
        'txt_em_name
        '
        Me.txt_em_name.Location = New System.Drawing.Point(77, 8)
        Me.txt_em_name.MaxLength = 35
        Me.txt_em_name.Name = "txt_em_name"
        Me.txt_em_name.Size = New System.Drawing.Size(295, 22)
        Me.txt_em_name.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 14)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Name:"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.txt_em_pass_re)
        Me.UltraTabPageControl2.Controls.Add(Me.btn_em_test)
        Me.UltraTabPageControl2.Controls.Add(Me.Label12)
        Me.UltraTabPageControl2.Controls.Add(Me.cmb_em_oms)
        Me.UltraTabPageControl2.Controls.Add(Me.Label5)
        Me.UltraTabPageControl2.Controls.Add(Me.chk_em_dcredtls)
        Me.UltraTabPageControl2.Controls.Add(Me.chk_em_ssl)
        Me.UltraTabPageControl2.Controls.Add(Me.txt_em_imp)
        Me.UltraTabPageControl2.Controls.Add(Me.txt_em_uname)
        Me.UltraTabPageControl2.Controls.Add(Me.txt_em_pass)
        Me.UltraTabPageControl2.Controls.Add(Me.Label9)
        Me.UltraTabPageControl2.Controls.Add(Me.Label4)
        Me.UltraTabPageControl2.Controls.Add(Me.txt_em_omp)
        Me.UltraTabPageControl2.Controls.Add(Me.Label8)
        Me.UltraTabPageControl2.Controls.Add(Me.Label3)
        Me.UltraTabPageControl2.Controls.Add(Me.txt_em_ims)
        Me.UltraTabPageControl2.Controls.Add(Me.Label2)
        Me.UltraTabPageControl2.Controls.Add(Me.txt_em_oms)
        Me.UltraTabPageControl2.Controls.Add(Me.Label1)
        Me.UltraTabPageControl2.Controls.Add(Me.chk_em_smpt_repo)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(646, 199)
        '
        'txt_em_pass_re
        '
        Me.txt_em_pass_re.Location = New System.Drawing.Point(368, 110)
        Me.txt_em_pass_re.MaxLength = 15
        Me.txt_em_pass_re.Name = "txt_em_pass_re"
        Me.txt_em_pass_re.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_em_pass_re.Size = New System.Drawing.Size(122, 22)
        Me.txt_em_pass_re.TabIndex = 8
        Me.txt_em_pass_re.UseSystemPasswordChar = True
        '
        'btn_em_test
        '
        Me.btn_em_test.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_em_test.Location = New System.Drawing.Point(511, 167)
        Me.btn_em_test.Name = "btn_em_test"
        Me.btn_em_test.Size = New System.Drawing.Size(127, 28)
        Me.btn_em_test.TabIndex = 12
        Me.btn_em_test.Text = "Test Account T&ype"
        Me.btn_em_test.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(307, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 14)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Re-enter:"
        '
        'cmb_em_oms
        '
        Me.cmb_em_oms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_em_oms.FormattingEnabled = True
        Me.cmb_em_oms.Items.AddRange(New Object() {"POP3", "IMAP"})
        Me.cmb_em_oms.Location = New System.Drawing.Point(177, 8)
        Me.cmb_em_oms.Name = "cmb_em_oms"
        Me.cmb_em_oms.Size = New System.Drawing.Size(160, 22)
        Me.cmb_em_oms.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 14)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Account Type:"
        '
        'chk_em_dcredtls
        '
        Me.chk_em_dcredtls.AutoSize = True
        Me.chk_em_dcredtls.BackColor = System.Drawing.Color.Transparent
        Me.chk_em_dcredtls.Location = New System.Drawing.Point(6, 167)
        Me.chk_em_dcredtls.Name = "chk_em_dcredtls"
        Me.chk_em_dcredtls.Size = New System.Drawing.Size(152, 18)
        Me.chk_em_dcredtls.TabIndex = 11
        Me.chk_em_dcredtls.Text = "&Use Default Credentials"
        Me.chk_em_dcredtls.UseVisualStyleBackColor = False
        '
        'chk_em_ssl
        '
        Me.chk_em_ssl.AutoSize = True
        Me.chk_em_ssl.BackColor = System.Drawing.Color.Transparent
        Me.chk_em_ssl.Location = New System.Drawing.Point(368, 142)
        Me.chk_em_ssl.Name = "chk_em_ssl"
        Me.chk_em_ssl.Size = New System.Drawing.Size(86, 18)
        Me.chk_em_ssl.TabIndex = 10
        Me.chk_em_ssl.Text = "Enable SS&L"
        Me.chk_em_ssl.UseVisualStyleBackColor = False
        '
        'txt_em_imp
        '
        Me.txt_em_imp.DataType = GetType(Short)
        Me.txt_em_imp.DisplayFormat.CustomFormat = "######0"
        Me.txt_em_imp.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.txt_em_imp.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txt_em_imp.DisplayFormat.NullText = "0"
        Me.txt_em_imp.EditFormat.CustomFormat = "######0"
        Me.txt_em_imp.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.txt_em_imp.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txt_em_imp.EditFormat.NullText = "0"
        Me.txt_em_imp.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_em_imp.Location = New System.Drawing.Point(548, 59)
        Me.txt_em_imp.Name = "txt_em_imp"
        Me.txt_em_imp.NullText = "1"
        Me.txt_em_imp.Size = New System.Drawing.Size(90, 20)
        Me.txt_em_imp.TabIndex = 5
        Me.txt_em_imp.Tag = Nothing
        Me.txt_em_imp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_em_imp.Value = CType(0, Short)
        Me.txt_em_imp.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.txt_em_imp.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'txt_em_uname
        '
        Me.txt_em_uname.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txt_em_uname.Location = New System.Drawing.Point(177, 84)
        Me.txt_em_uname.MaxLength = 35
        Me.txt_em_uname.Name = "txt_em_uname"
        Me.txt_em_uname.Size = New System.Drawing.Size(313, 22)
        Me.txt_em_uname.TabIndex = 6
        '
        'txt_em_pass
        '
        Me.txt_em_pass.Location = New System.Drawing.Point(177, 110)
        Me.txt_em_pass.MaxLength = 15
        Me.txt_em_pass.Name = "txt_em_pass"
        Me.txt_em_pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_em_pass.Size = New System.Drawing.Size(124, 22)
        Me.txt_em_pass.TabIndex = 7
        Me.txt_em_pass.UseSystemPasswordChar = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(4, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 14)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Password:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(508, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 14)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Port:"
        '
        'txt_em_omp
        '
        Me.txt_em_omp.DataType = GetType(Short)
        Me.txt_em_omp.DisplayFormat.CustomFormat = "######0"
        Me.txt_em_omp.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.txt_em_omp.DisplayFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txt_em_omp.DisplayFormat.NullText = "0"
        Me.txt_em_omp.EditFormat.CustomFormat = "######0"
        Me.txt_em_omp.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.txt_em_omp.EditFormat.Inherit = CType(208, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.txt_em_omp.EditFormat.NullText = "0"
        Me.txt_em_omp.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.txt_em_omp.Location = New System.Drawing.Point(548, 34)
        Me.txt_em_omp.Name = "txt_em_omp"
        Me.txt_em_omp.NullText = "1"
        Me.txt_em_omp.Size = New System.Drawing.Size(90, 20)
        Me.txt_em_omp.TabIndex = 3
        Me.txt_em_omp.Tag = Nothing
        Me.txt_em_omp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_em_omp.Value = CType(25, Short)
        Me.txt_em_omp.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.None
        Me.txt_em_omp.VisualStyle = C1.Win.C1Input.VisualStyle.System
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(3, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 14)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "User Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(508, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 14)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Port:"
        '
        'txt_em_ims
        '
        Me.txt_em_ims.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txt_em_ims.Location = New System.Drawing.Point(177, 59)
        Me.txt_em_ims.MaxLength = 50
        Me.txt_em_ims.Name = "txt_em_ims"
        Me.txt_em_ims.Size = New System.Drawing.Size(313, 22)
        Me.txt_em_ims.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 14)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Incoming Mail Server:"
        '
        'txt_em_oms
        '
        Me.txt_em_oms.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txt_em_oms.Location = New System.Drawing.Point(177, 34)
        Me.txt_em_oms.MaxLength = 50
        Me.txt_em_oms.Name = "txt_em_oms"
        Me.txt_em_oms.Size = New System.Drawing.Size(313, 22)
        Me.txt_em_oms.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Outgoing Mail Server (SMTP):"
        '
        'chk_em_smpt_repo
        '
        Me.chk_em_smpt_repo.AutoSize = True
        Me.chk_em_smpt_repo.BackColor = System.Drawing.Color.Transparent
        Me.chk_em_smpt_repo.Location = New System.Drawing.Point(6, 142)
        Me.chk_em_smpt_repo.Name = "chk_em_smpt_repo"
        Me.chk_em_smpt_repo.Size = New System.Drawing.Size(331, 18)
        Me.chk_em_smpt_repo.TabIndex = 9
        Me.chk_em_smpt_repo.Text = "Enable SMTP Server &response check on E-Mail validation"
        Me.chk_em_smpt_repo.UseVisualStyleBackColor = False
        '
        'tr_view
        '
        Me.tr_view.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tr_view.HotTracking = True
        Me.tr_view.Location = New System.Drawing.Point(3, 3)
        Me.tr_view.Name = "tr_view"
        Me.tr_view.ShowNodeToolTips = True
        Me.tr_view.Size = New System.Drawing.Size(160, 401)
        Me.tr_view.TabIndex = 0
        '
        'tc
        '
        Me.tc.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tc.Controls.Add(Me.tp_trans)
        Me.tc.Controls.Add(Me.tp_msg)
        Me.tc.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tc.Location = New System.Drawing.Point(169, 4)
        Me.tc.Name = "tc"
        Me.tc.SelectedIndex = 0
        Me.tc.Size = New System.Drawing.Size(670, 404)
        Me.tc.TabIndex = 1
        '
        'tp_trans
        '
        Me.tp_trans.Controls.Add(Me.flx_trns)
        Me.tp_trans.Controls.Add(Me.lbl_1)
        Me.tp_trans.Location = New System.Drawing.Point(4, 26)
        Me.tp_trans.Name = "tp_trans"
        Me.tp_trans.Size = New System.Drawing.Size(662, 374)
        Me.tp_trans.TabIndex = 1
        Me.tp_trans.Text = "Transactions"
        Me.tp_trans.UseVisualStyleBackColor = True
        '
        'flx_trns
        '
        Me.flx_trns.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.flx_trns.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_trns.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flx_trns.Location = New System.Drawing.Point(6, 20)
        Me.flx_trns.Name = "flx_trns"
        Me.flx_trns.Rows.DefaultSize = 19
        Me.flx_trns.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_trns.ShowCellLabels = True
        Me.flx_trns.ShowCursor = True
        Me.flx_trns.Size = New System.Drawing.Size(649, 332)
        Me.flx_trns.StyleInfo = resources.GetString("flx_trns.StyleInfo")
        Me.flx_trns.TabIndex = 0
        '
        'lbl_1
        '
        Me.lbl_1.AutoSize = True
        Me.lbl_1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_1.Location = New System.Drawing.Point(3, 3)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(49, 14)
        Me.lbl_1.TabIndex = 1
        Me.lbl_1.Text = "Entries"
        '
        'tp_msg
        '
        Me.tp_msg.Controls.Add(Me.chk_emailbill)
        Me.tp_msg.Controls.Add(Me.chk_enbl_sms)
        Me.tp_msg.Controls.Add(Me.tc_email)
        Me.tp_msg.Controls.Add(Me.chk_enbl_email)
        Me.tp_msg.Controls.Add(Me.lbl_2)
        Me.tp_msg.Location = New System.Drawing.Point(4, 26)
        Me.tp_msg.Name = "tp_msg"
        Me.tp_msg.Padding = New System.Windows.Forms.Padding(3)
        Me.tp_msg.Size = New System.Drawing.Size(662, 374)
        Me.tp_msg.TabIndex = 2
        Me.tp_msg.Text = "Messaging"
        Me.tp_msg.UseVisualStyleBackColor = True
        '
        'chk_emailbill
        '
        Me.chk_emailbill.AutoSize = True
        Me.chk_emailbill.Location = New System.Drawing.Point(6, 278)
        Me.chk_emailbill.Name = "chk_emailbill"
        Me.chk_emailbill.Size = New System.Drawing.Size(203, 18)
        Me.chk_emailbill.TabIndex = 3
        Me.chk_emailbill.Text = "Enable Sale &Bill E-Mailing Services"
        Me.chk_emailbill.UseVisualStyleBackColor = True
        '
        'chk_enbl_sms
        '
        Me.chk_enbl_sms.AutoSize = True
        Me.chk_enbl_sms.Location = New System.Drawing.Point(6, 302)
        Me.chk_enbl_sms.Name = "chk_enbl_sms"
        Me.chk_enbl_sms.Size = New System.Drawing.Size(148, 18)
        Me.chk_enbl_sms.TabIndex = 4
        Me.chk_enbl_sms.Text = "Enable SMS Messaging"
        Me.chk_enbl_sms.UseVisualStyleBackColor = True
        '
        'tc_email
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Appearance1.BackColor2 = System.Drawing.Color.White
        Me.tc_email.ClientAreaAppearance = Appearance1
        Me.tc_email.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tc_email.Controls.Add(Me.UltraTabPageControl1)
        Me.tc_email.Controls.Add(Me.UltraTabPageControl2)
        Me.tc_email.Location = New System.Drawing.Point(6, 52)
        Me.tc_email.Name = "tc_email"
        Me.tc_email.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tc_email.Size = New System.Drawing.Size(650, 222)
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Me.tc_email.TabHeaderAreaAppearance = Appearance2
        Me.tc_email.TabIndex = 2
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "General"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Advanced"
        Me.tc_email.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tc_email.ViewStyle = CType(2, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(646, 199)
        '
        'chk_enbl_email
        '
        Me.chk_enbl_email.AutoSize = True
        Me.chk_enbl_email.Location = New System.Drawing.Point(6, 28)
        Me.chk_enbl_email.Name = "chk_enbl_email"
        Me.chk_enbl_email.Size = New System.Drawing.Size(155, 18)
        Me.chk_enbl_email.TabIndex = 1
        Me.chk_enbl_email.Text = "Enable &E-Mail Messaging"
        Me.chk_enbl_email.UseVisualStyleBackColor = True
        '
        'lbl_2
        '
        Me.lbl_2.AutoSize = True
        Me.lbl_2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_2.Location = New System.Drawing.Point(3, 3)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(71, 14)
        Me.lbl_2.TabIndex = 2
        Me.lbl_2.Text = "Messaging"
        '
        'btn_cancel
        '
        Me.btn_cancel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_cancel.Location = New System.Drawing.Point(731, 415)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(104, 28)
        Me.btn_cancel.TabIndex = 3
        Me.btn_cancel.Text = "&Cancel [F9]"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ok.Location = New System.Drawing.Point(621, 415)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(104, 28)
        Me.btn_ok.TabIndex = 2
        Me.btn_ok.Text = "&OK [F8]"
        Me.btn_ok.UseVisualStyleBackColor = True
        '
        'chkbx_app_all_cos
        '
        Me.chkbx_app_all_cos.AutoSize = True
        Me.chkbx_app_all_cos.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbx_app_all_cos.Location = New System.Drawing.Point(467, 421)
        Me.chkbx_app_all_cos.Name = "chkbx_app_all_cos"
        Me.chkbx_app_all_cos.Size = New System.Drawing.Size(148, 18)
        Me.chkbx_app_all_cos.TabIndex = 4
        Me.chkbx_app_all_cos.Text = "&Apply to all Companies"
        Me.chkbx_app_all_cos.UseVisualStyleBackColor = True
        '
        'appoptfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(840, 449)
        Me.Controls.Add(Me.chkbx_app_all_cos)
        Me.Controls.Add(Me.btn_ok)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.tc)
        Me.Controls.Add(Me.tr_view)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "appoptfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "appoptfrm"
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.txt_em_imp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_em_omp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tc.ResumeLayout(False)
        Me.tp_trans.ResumeLayout(False)
        Me.tp_trans.PerformLayout()
        CType(Me.flx_trns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp_msg.ResumeLayout(False)
        Me.tp_msg.PerformLayout()
        CType(Me.tc_email, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tc_email.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tr_view As System.Windows.Forms.TreeView
    Friend WithEvents tc As System.Windows.Forms.TabControl
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents tp_trans As System.Windows.Forms.TabPage
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents flx_trns As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tp_msg As System.Windows.Forms.TabPage
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents chk_enbl_email As System.Windows.Forms.CheckBox
    Friend WithEvents tc_email As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chk_em_smpt_repo As System.Windows.Forms.CheckBox
    Friend WithEvents txt_em_ims As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_em_oms As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_em_imp As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_em_omp As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents chk_em_ssl As System.Windows.Forms.CheckBox
    Friend WithEvents chk_em_dcredtls As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_em_oms As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_em_name As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_em_email As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_em_uname As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_em_pass As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_em_co As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_em_ph As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btn_em_test As System.Windows.Forms.Button
    Friend WithEvents chk_enbl_sms As System.Windows.Forms.CheckBox
    Friend WithEvents txt_em_pass_re As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkbx_app_all_cos As CheckBox
    Friend WithEvents chk_emailbill As CheckBox
End Class
