<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraSplash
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
        Me.components = New System.ComponentModel.Container()
        Dim PushTransition1 As DevExpress.Utils.Animation.PushTransition = New DevExpress.Utils.Animation.PushTransition()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraSplash))
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_SPLASH = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LBL_LICX = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_PROCESS = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LBL_VERSION = New DevExpress.XtraEditors.LabelControl()
        Me.TP_SERVER_CONFIG = New DevExpress.XtraTab.XtraTabPage()
        Me.HLnkCloseConnect = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.ImgCollection = New DevExpress.Utils.DPIAwareImageCollection(Me.components)
        Me.HlnkConnectDb = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LblSeverConnectMsg = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SERVER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_USER = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DBKEY = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PREFIX = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PORT = New DevExpress.XtraEditors.SpinEdit()
        Me.TP_LOGIN = New DevExpress.XtraTab.XtraTabPage()
        Me.HlnkSignIn = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.HlnkCancel = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_USER_PASS = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.PICEDIT_USER = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_USERS = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_SPLASH.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_SERVER_CONFIG.SuspendLayout()
        CType(Me.ImgCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SERVER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_USER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DBKEY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PREFIX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PORT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_LOGIN.SuspendLayout()
        CType(Me.TXT_USER_PASS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PICEDIT_USER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_USERS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_SPLASH
        Me.TAB_CTRL.Size = New System.Drawing.Size(351, 429)
        Me.TAB_CTRL.TabIndex = 0
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_SPLASH, Me.TP_SERVER_CONFIG, Me.TP_LOGIN})
        Me.TAB_CTRL.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_CTRL.Transition.TransitionType = PushTransition1
        '
        'TP_SPLASH
        '
        Me.TP_SPLASH.Controls.Add(Me.PanelControl1)
        Me.TP_SPLASH.Name = "TP_SPLASH"
        Me.TP_SPLASH.Size = New System.Drawing.Size(349, 404)
        Me.TP_SPLASH.Text = "XtraTabPage1"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.LBL_LICX)
        Me.PanelControl1.Controls.Add(Me.LBL_PROCESS)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.PictureBox1)
        Me.PanelControl1.Controls.Add(Me.LBL_VERSION)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(349, 404)
        Me.PanelControl1.TabIndex = 0
        '
        'LBL_LICX
        '
        Me.LBL_LICX.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_LICX.Appearance.ForeColor = System.Drawing.Color.White
        Me.LBL_LICX.Appearance.Options.UseFont = True
        Me.LBL_LICX.Appearance.Options.UseForeColor = True
        Me.LBL_LICX.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_LICX.Location = New System.Drawing.Point(11, 391)
        Me.LBL_LICX.Name = "LBL_LICX"
        Me.LBL_LICX.Size = New System.Drawing.Size(324, 21)
        Me.LBL_LICX.TabIndex = 5
        Me.LBL_LICX.Text = "#License"
        '
        'LBL_PROCESS
        '
        Me.LBL_PROCESS.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PROCESS.Appearance.ForeColor = System.Drawing.Color.White
        Me.LBL_PROCESS.Appearance.Options.UseFont = True
        Me.LBL_PROCESS.Appearance.Options.UseForeColor = True
        Me.LBL_PROCESS.Appearance.Options.UseTextOptions = True
        Me.LBL_PROCESS.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBL_PROCESS.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_PROCESS.Location = New System.Drawing.Point(11, 235)
        Me.LBL_PROCESS.Name = "LBL_PROCESS"
        Me.LBL_PROCESS.Size = New System.Drawing.Size(324, 21)
        Me.LBL_PROCESS.TabIndex = 4
        Me.LBL_PROCESS.Text = "#Process"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Yellow
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.Location = New System.Drawing.Point(11, 156)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(324, 33)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Soft Accounting System"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.White
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(76, 38)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(139, 20)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Soft Account System"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.Icons
        Me.PictureBox1.Location = New System.Drawing.Point(11, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(63, 55)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'LBL_VERSION
        '
        Me.LBL_VERSION.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_VERSION.Appearance.ForeColor = System.Drawing.Color.White
        Me.LBL_VERSION.Appearance.Options.UseFont = True
        Me.LBL_VERSION.Appearance.Options.UseForeColor = True
        Me.LBL_VERSION.Appearance.Options.UseTextOptions = True
        Me.LBL_VERSION.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBL_VERSION.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_VERSION.Location = New System.Drawing.Point(11, 188)
        Me.LBL_VERSION.Name = "LBL_VERSION"
        Me.LBL_VERSION.Size = New System.Drawing.Size(324, 21)
        Me.LBL_VERSION.TabIndex = 3
        Me.LBL_VERSION.Text = "#Version"
        '
        'TP_SERVER_CONFIG
        '
        Me.TP_SERVER_CONFIG.Controls.Add(Me.HLnkCloseConnect)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.HlnkConnectDb)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.LabelControl4)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.LabelControl3)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.LblSeverConnectMsg)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.TXT_SERVER)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.TXT_USER)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.TXT_DBKEY)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.LabelControl7)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.LabelControl6)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.LabelControl8)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.TXT_PREFIX)
        Me.TP_SERVER_CONFIG.Controls.Add(Me.TXT_PORT)
        Me.TP_SERVER_CONFIG.Name = "TP_SERVER_CONFIG"
        Me.TP_SERVER_CONFIG.Size = New System.Drawing.Size(349, 404)
        Me.TP_SERVER_CONFIG.Text = "XtraTabPage2"
        '
        'HLnkCloseConnect
        '
        Me.HLnkCloseConnect.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HLnkCloseConnect.Appearance.LinkColor = System.Drawing.Color.Black
        Me.HLnkCloseConnect.Appearance.Options.UseFont = True
        Me.HLnkCloseConnect.Appearance.Options.UseLinkColor = True
        Me.HLnkCloseConnect.Appearance.Options.UsePressedColor = True
        Me.HLnkCloseConnect.Appearance.PressedColor = System.Drawing.Color.DodgerBlue
        Me.HLnkCloseConnect.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HLnkCloseConnect.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.HLnkCloseConnect.ImageOptions.ImageIndex = 3
        Me.HLnkCloseConnect.ImageOptions.Images = Me.ImgCollection
        Me.HLnkCloseConnect.Location = New System.Drawing.Point(242, 275)
        Me.HLnkCloseConnect.Name = "HLnkCloseConnect"
        Me.HLnkCloseConnect.Size = New System.Drawing.Size(94, 28)
        Me.HLnkCloseConnect.TabIndex = 6
        Me.HLnkCloseConnect.Text = "Cancel [F9]"
        '
        'ImgCollection
        '
        Me.ImgCollection.Images.AddRange(New DevExpress.Utils.DefaultImage() {New DevExpress.Utils.DefaultImage(New DevExpress.Utils.LocalImageLocator("connect_db.png")), New DevExpress.Utils.DefaultImage(New DevExpress.Utils.LocalImageLocator("close_app.png")), New DevExpress.Utils.DefaultImage(New DevExpress.Utils.LocalImageLocator("sign-check-icon.png")), New DevExpress.Utils.DefaultImage(New DevExpress.Utils.LocalImageLocator("sign-error-icon.png"))})
        Me.ImgCollection.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImgCollection.Stream = CType(resources.GetObject("ImgCollection.Stream"), DevExpress.Utils.DPIAwareImageCollectionStreamer)
        '
        'HlnkConnectDb
        '
        Me.HlnkConnectDb.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HlnkConnectDb.Appearance.LinkColor = System.Drawing.Color.Black
        Me.HlnkConnectDb.Appearance.Options.UseFont = True
        Me.HlnkConnectDb.Appearance.Options.UseLinkColor = True
        Me.HlnkConnectDb.Appearance.Options.UsePressedColor = True
        Me.HlnkConnectDb.Appearance.PressedColor = System.Drawing.Color.DodgerBlue
        Me.HlnkConnectDb.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HlnkConnectDb.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.HlnkConnectDb.ImageOptions.ImageIndex = 0
        Me.HlnkConnectDb.ImageOptions.Images = Me.ImgCollection
        Me.HlnkConnectDb.Location = New System.Drawing.Point(115, 275)
        Me.HlnkConnectDb.Name = "HlnkConnectDb"
        Me.HlnkConnectDb.Size = New System.Drawing.Size(105, 28)
        Me.HlnkConnectDb.TabIndex = 5
        Me.HlnkConnectDb.Text = "Connect [F8]"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(12, 149)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(29, 17)
        Me.LabelControl4.TabIndex = 2
        Me.LabelControl4.Text = "Port:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 119)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(75, 17)
        Me.LabelControl3.TabIndex = 0
        Me.LabelControl3.Text = "Server/Host:"
        '
        'LblSeverConnectMsg
        '
        Me.LblSeverConnectMsg.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.LblSeverConnectMsg.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSeverConnectMsg.Appearance.ForeColor = System.Drawing.Color.White
        Me.LblSeverConnectMsg.Appearance.Options.UseBackColor = True
        Me.LblSeverConnectMsg.Appearance.Options.UseFont = True
        Me.LblSeverConnectMsg.Appearance.Options.UseForeColor = True
        Me.LblSeverConnectMsg.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblSeverConnectMsg.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblSeverConnectMsg.Location = New System.Drawing.Point(0, 0)
        Me.LblSeverConnectMsg.Name = "LblSeverConnectMsg"
        Me.LblSeverConnectMsg.Padding = New System.Windows.Forms.Padding(5)
        Me.LblSeverConnectMsg.Size = New System.Drawing.Size(349, 30)
        Me.LblSeverConnectMsg.TabIndex = 4
        Me.LblSeverConnectMsg.Text = "Couldn't connect to the database server"
        '
        'TXT_SERVER
        '
        Me.TXT_SERVER.EnterMoveNextControl = True
        Me.TXT_SERVER.Location = New System.Drawing.Point(115, 116)
        Me.TXT_SERVER.Name = "TXT_SERVER"
        Me.TXT_SERVER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SERVER.Properties.Appearance.Options.UseFont = True
        Me.TXT_SERVER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXT_SERVER.Size = New System.Drawing.Size(221, 24)
        Me.TXT_SERVER.TabIndex = 0
        '
        'TXT_USER
        '
        Me.TXT_USER.EditValue = "root"
        Me.TXT_USER.EnterMoveNextControl = True
        Me.TXT_USER.Location = New System.Drawing.Point(115, 176)
        Me.TXT_USER.Name = "TXT_USER"
        Me.TXT_USER.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_USER.Properties.Appearance.Options.UseFont = True
        Me.TXT_USER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXT_USER.Properties.ReadOnly = True
        Me.TXT_USER.Size = New System.Drawing.Size(100, 24)
        Me.TXT_USER.TabIndex = 2
        Me.TXT_USER.TabStop = False
        '
        'TXT_DBKEY
        '
        Me.TXT_DBKEY.EditValue = ""
        Me.TXT_DBKEY.EnterMoveNextControl = True
        Me.TXT_DBKEY.Location = New System.Drawing.Point(115, 236)
        Me.TXT_DBKEY.Name = "TXT_DBKEY"
        Me.TXT_DBKEY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DBKEY.Properties.Appearance.Options.UseFont = True
        Me.TXT_DBKEY.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Silver
        Me.TXT_DBKEY.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TXT_DBKEY.Properties.ReadOnly = True
        Me.TXT_DBKEY.Size = New System.Drawing.Size(221, 24)
        Me.TXT_DBKEY.TabIndex = 4
        Me.TXT_DBKEY.TabStop = False
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(12, 209)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(97, 17)
        Me.LabelControl7.TabIndex = 7
        Me.LabelControl7.Text = "Database prefix:"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(12, 179)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(89, 17)
        Me.LabelControl6.TabIndex = 5
        Me.LabelControl6.Text = "Database user:"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(12, 239)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(84, 17)
        Me.LabelControl8.TabIndex = 8
        Me.LabelControl8.Text = "Database key:"
        '
        'TXT_PREFIX
        '
        Me.TXT_PREFIX.EnterMoveNextControl = True
        Me.TXT_PREFIX.Location = New System.Drawing.Point(115, 206)
        Me.TXT_PREFIX.Name = "TXT_PREFIX"
        Me.TXT_PREFIX.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PREFIX.Properties.Appearance.Options.UseFont = True
        Me.TXT_PREFIX.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXT_PREFIX.Size = New System.Drawing.Size(100, 24)
        Me.TXT_PREFIX.TabIndex = 3
        '
        'TXT_PORT
        '
        Me.TXT_PORT.EditValue = New Decimal(New Integer() {3310, 0, 0, 0})
        Me.TXT_PORT.EnterMoveNextControl = True
        Me.TXT_PORT.Location = New System.Drawing.Point(115, 146)
        Me.TXT_PORT.Name = "TXT_PORT"
        Me.TXT_PORT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PORT.Properties.Appearance.Options.UseFont = True
        Me.TXT_PORT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.TXT_PORT.Properties.DisplayFormat.FormatString = "f0"
        Me.TXT_PORT.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PORT.Properties.EditFormat.FormatString = "f0"
        Me.TXT_PORT.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.TXT_PORT.Properties.Mask.EditMask = "f0"
        Me.TXT_PORT.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PORT.Properties.MaxValue = New Decimal(New Integer() {4000, 0, 0, 0})
        Me.TXT_PORT.Properties.MinValue = New Decimal(New Integer() {3306, 0, 0, 0})
        Me.TXT_PORT.Size = New System.Drawing.Size(100, 24)
        Me.TXT_PORT.TabIndex = 1
        '
        'TP_LOGIN
        '
        Me.TP_LOGIN.Controls.Add(Me.HlnkSignIn)
        Me.TP_LOGIN.Controls.Add(Me.HlnkCancel)
        Me.TP_LOGIN.Controls.Add(Me.LabelControl12)
        Me.TP_LOGIN.Controls.Add(Me.TXT_USER_PASS)
        Me.TP_LOGIN.Controls.Add(Me.LabelControl11)
        Me.TP_LOGIN.Controls.Add(Me.PICEDIT_USER)
        Me.TP_LOGIN.Controls.Add(Me.LabelControl10)
        Me.TP_LOGIN.Controls.Add(Me.CMB_USERS)
        Me.TP_LOGIN.Controls.Add(Me.LabelControl9)
        Me.TP_LOGIN.Name = "TP_LOGIN"
        Me.TP_LOGIN.Size = New System.Drawing.Size(349, 404)
        Me.TP_LOGIN.Text = "XtraTabPage3"
        '
        'HlnkSignIn
        '
        Me.HlnkSignIn.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HlnkSignIn.Appearance.LinkColor = System.Drawing.Color.Black
        Me.HlnkSignIn.Appearance.Options.UseFont = True
        Me.HlnkSignIn.Appearance.Options.UseLinkColor = True
        Me.HlnkSignIn.Appearance.Options.UsePressedColor = True
        Me.HlnkSignIn.Appearance.PressedColor = System.Drawing.Color.DodgerBlue
        Me.HlnkSignIn.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HlnkSignIn.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.HlnkSignIn.ImageOptions.ImageIndex = 2
        Me.HlnkSignIn.ImageOptions.Images = Me.ImgCollection
        Me.HlnkSignIn.Location = New System.Drawing.Point(262, 287)
        Me.HlnkSignIn.Name = "HlnkSignIn"
        Me.HlnkSignIn.Size = New System.Drawing.Size(71, 28)
        Me.HlnkSignIn.TabIndex = 2
        Me.HlnkSignIn.Text = "Sign In"
        '
        'HlnkCancel
        '
        Me.HlnkCancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.HlnkCancel.Appearance.LinkColor = System.Drawing.Color.Black
        Me.HlnkCancel.Appearance.Options.UseFont = True
        Me.HlnkCancel.Appearance.Options.UseLinkColor = True
        Me.HlnkCancel.Appearance.Options.UsePressedColor = True
        Me.HlnkCancel.Appearance.PressedColor = System.Drawing.Color.DodgerBlue
        Me.HlnkCancel.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.HlnkCancel.ImageOptions.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.HlnkCancel.ImageOptions.ImageIndex = 3
        Me.HlnkCancel.ImageOptions.Images = Me.ImgCollection
        Me.HlnkCancel.Location = New System.Drawing.Point(98, 287)
        Me.HlnkCancel.Name = "HlnkCancel"
        Me.HlnkCancel.Size = New System.Drawing.Size(94, 28)
        Me.HlnkCancel.TabIndex = 3
        Me.HlnkCancel.Text = "Cancel [F9]"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(16, 295)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(76, 17)
        Me.LabelControl12.TabIndex = 11
        Me.LabelControl12.Text = "No account?"
        '
        'TXT_USER_PASS
        '
        Me.TXT_USER_PASS.EnterMoveNextControl = True
        Me.TXT_USER_PASS.Location = New System.Drawing.Point(90, 244)
        Me.TXT_USER_PASS.Name = "TXT_USER_PASS"
        Me.TXT_USER_PASS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_USER_PASS.Properties.Appearance.Options.UseFont = True
        Me.TXT_USER_PASS.Properties.UseSystemPasswordChar = True
        Me.TXT_USER_PASS.Size = New System.Drawing.Size(117, 24)
        Me.TXT_USER_PASS.TabIndex = 1
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(16, 247)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl11.TabIndex = 9
        Me.LabelControl11.Text = "Password:"
        '
        'PICEDIT_USER
        '
        Me.PICEDIT_USER.EditValue = My.Resources.Resources.person_icon
        Me.PICEDIT_USER.Location = New System.Drawing.Point(108, 60)
        Me.PICEDIT_USER.Name = "PICEDIT_USER"
        Me.PICEDIT_USER.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PICEDIT_USER.Properties.Appearance.Options.UseBackColor = True
        Me.PICEDIT_USER.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PICEDIT_USER.Properties.NullText = " "
        Me.PICEDIT_USER.Properties.OptionsMask.MaskType = DevExpress.XtraEditors.Controls.PictureEditMaskType.None
        Me.PICEDIT_USER.Properties.ShowEditMenuItem = DevExpress.Utils.DefaultBoolean.[False]
        Me.PICEDIT_USER.Properties.ShowMenu = False
        Me.PICEDIT_USER.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.[False]
        Me.PICEDIT_USER.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PICEDIT_USER.Size = New System.Drawing.Size(137, 124)
        Me.PICEDIT_USER.TabIndex = 8
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(16, 217)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(68, 17)
        Me.LabelControl10.TabIndex = 7
        Me.LabelControl10.Text = "User name:"
        '
        'CMB_USERS
        '
        Me.CMB_USERS.EnterMoveNextControl = True
        Me.CMB_USERS.Location = New System.Drawing.Point(90, 214)
        Me.CMB_USERS.Name = "CMB_USERS"
        Me.CMB_USERS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_USERS.Properties.Appearance.Options.UseFont = True
        Me.CMB_USERS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_USERS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_USERS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_USERS.Properties.ImmediatePopup = True
        Me.CMB_USERS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_USERS.Size = New System.Drawing.Size(243, 24)
        Me.CMB_USERS.TabIndex = 0
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Appearance.ForeColor = System.Drawing.Color.White
        Me.LabelControl9.Appearance.Options.UseBackColor = True
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Appearance.Options.UseForeColor = True
        Me.LabelControl9.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelControl9.Location = New System.Drawing.Point(0, 0)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Padding = New System.Windows.Forms.Padding(5)
        Me.LabelControl9.Size = New System.Drawing.Size(349, 30)
        Me.LabelControl9.TabIndex = 5
        Me.LabelControl9.Text = "Sing in"
        '
        'XtraSplash
        '
        Me.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(351, 429)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraSplash"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_SPLASH.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_SERVER_CONFIG.ResumeLayout(False)
        Me.TP_SERVER_CONFIG.PerformLayout()
        CType(Me.ImgCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SERVER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_USER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DBKEY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PREFIX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PORT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_LOGIN.ResumeLayout(False)
        Me.TP_LOGIN.PerformLayout()
        CType(Me.TXT_USER_PASS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PICEDIT_USER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_USERS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TP_SPLASH As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TP_SERVER_CONFIG As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TP_LOGIN As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_VERSION As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_PROCESS As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_LICX As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PORT As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SERVER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblSeverConnectMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_USER As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PREFIX As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DBKEY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_USERS As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_USER_PASS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PICEDIT_USER As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents HlnkConnectDb As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents ImgCollection As DevExpress.Utils.DPIAwareImageCollection
    Friend WithEvents HLnkCloseConnect As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents HlnkCancel As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents HlnkSignIn As DevExpress.XtraEditors.HyperlinkLabelControl
End Class
