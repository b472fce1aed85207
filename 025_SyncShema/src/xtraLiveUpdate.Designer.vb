<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraLiveUpdate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraLiveUpdate))
        Me.Lbl_product = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_app_version = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_db_version = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_db_new_version = New DevExpress.XtraEditors.LabelControl()
        Me.Btn_Cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.Pbar_ctrl = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LinkGARRETRA = New System.Windows.Forms.LinkLabel()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_Info = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_LstUpd = New DevExpress.XtraEditors.LabelControl()
        Me.Tmr_Blink = New System.Windows.Forms.Timer(Me.components)
        Me.Btn_Update = New DevExpress.XtraEditors.SimpleButton()
        Me.Lbl_Main_Process = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_DataService = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_DBHost = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_ProgressMsg = New DevExpress.XtraEditors.LabelControl()
        Me.LinkRNote = New System.Windows.Forms.LinkLabel()
        Me.Lbl_Down_File_Size = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_Of = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_File_Size = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_Percentge = New DevExpress.XtraEditors.LabelControl()
        Me.Lbl_Speed = New DevExpress.XtraEditors.LabelControl()
        Me.ImgCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Pic_LinkGARRETRA = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Pic_Progress = New System.Windows.Forms.PictureBox()
        Me.Pic_Info = New System.Windows.Forms.PictureBox()
        CType(Me.Pbar_ctrl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_LinkGARRETRA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Progress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lbl_product
        '
        Me.Lbl_product.Appearance.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_product.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_product.Appearance.Options.UseFont = True
        Me.Lbl_product.Appearance.Options.UseForeColor = True
        Me.Lbl_product.Appearance.Options.UseTextOptions = True
        Me.Lbl_product.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Lbl_product.Location = New System.Drawing.Point(55, 37)
        Me.Lbl_product.Name = "Lbl_product"
        Me.Lbl_product.Size = New System.Drawing.Size(171, 25)
        Me.Lbl_product.TabIndex = 0
        Me.Lbl_product.Text = "Soft Account System"
        '
        'Label1
        '
        Me.Label1.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Appearance.Options.UseForeColor = True
        Me.Label1.Location = New System.Drawing.Point(55, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Product Version"
        '
        'Lbl_app_version
        '
        Me.Lbl_app_version.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_app_version.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_app_version.Appearance.Options.UseFont = True
        Me.Lbl_app_version.Appearance.Options.UseForeColor = True
        Me.Lbl_app_version.Location = New System.Drawing.Point(160, 62)
        Me.Lbl_app_version.Name = "Lbl_app_version"
        Me.Lbl_app_version.Size = New System.Drawing.Size(33, 13)
        Me.Lbl_app_version.TabIndex = 2
        Me.Lbl_app_version.Text = "2.4.7.0"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(54, 93)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(81, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Current Version"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(151, 62)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(3, 13)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = ":"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(151, 93)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(3, 13)
        Me.LabelControl3.TabIndex = 5
        Me.LabelControl3.Text = ":"
        '
        'Lbl_db_version
        '
        Me.Lbl_db_version.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_db_version.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_db_version.Appearance.Options.UseFont = True
        Me.Lbl_db_version.Appearance.Options.UseForeColor = True
        Me.Lbl_db_version.Location = New System.Drawing.Point(160, 93)
        Me.Lbl_db_version.Name = "Lbl_db_version"
        Me.Lbl_db_version.Size = New System.Drawing.Size(64, 13)
        Me.Lbl_db_version.TabIndex = 6
        Me.Lbl_db_version.Text = "#DB Version"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseForeColor = True
        Me.LabelControl4.Location = New System.Drawing.Point(55, 112)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl4.TabIndex = 7
        Me.LabelControl4.Text = "Update Version"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Appearance.Options.UseForeColor = True
        Me.LabelControl5.Location = New System.Drawing.Point(151, 112)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(3, 13)
        Me.LabelControl5.TabIndex = 8
        Me.LabelControl5.Text = ":"
        '
        'Lbl_db_new_version
        '
        Me.Lbl_db_new_version.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_db_new_version.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_db_new_version.Appearance.Options.UseFont = True
        Me.Lbl_db_new_version.Appearance.Options.UseForeColor = True
        Me.Lbl_db_new_version.Location = New System.Drawing.Point(160, 112)
        Me.Lbl_db_new_version.Name = "Lbl_db_new_version"
        Me.Lbl_db_new_version.Size = New System.Drawing.Size(91, 13)
        Me.Lbl_db_new_version.TabIndex = 9
        Me.Lbl_db_new_version.Text = "#DB New Version"
        '
        'Btn_Cancel
        '
        Me.Btn_Cancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Cancel.Appearance.Options.UseFont = True
        Me.Btn_Cancel.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Cancel.AppearanceDisabled.Options.UseFont = True
        Me.Btn_Cancel.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Cancel.AppearanceHovered.Options.UseFont = True
        Me.Btn_Cancel.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Cancel.AppearancePressed.Options.UseFont = True
        Me.Btn_Cancel.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.Btn_Cancel.Location = New System.Drawing.Point(381, 291)
        Me.Btn_Cancel.Name = "Btn_Cancel"
        Me.Btn_Cancel.Size = New System.Drawing.Size(97, 25)
        Me.Btn_Cancel.TabIndex = 2
        Me.Btn_Cancel.Text = "&Cancel"
        '
        'Pbar_ctrl
        '
        Me.Pbar_ctrl.Location = New System.Drawing.Point(55, 236)
        Me.Pbar_ctrl.Name = "Pbar_ctrl"
        Me.Pbar_ctrl.Properties.FlowAnimationDuration = 1500
        Me.Pbar_ctrl.Properties.FlowAnimationEnabled = True
        Me.Pbar_ctrl.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.Pbar_ctrl.Properties.Step = 1
        Me.Pbar_ctrl.Size = New System.Drawing.Size(423, 9)
        Me.Pbar_ctrl.TabIndex = 13
        '
        'LinkGARRETRA
        '
        Me.LinkGARRETRA.AutoSize = True
        Me.LinkGARRETRA.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkGARRETRA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkGARRETRA.ImageIndex = 1
        Me.LinkGARRETRA.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkGARRETRA.Location = New System.Drawing.Point(379, 5)
        Me.LinkGARRETRA.Name = "LinkGARRETRA"
        Me.LinkGARRETRA.Size = New System.Drawing.Size(99, 17)
        Me.LinkGARRETRA.TabIndex = 3
        Me.LinkGARRETRA.TabStop = True
        Me.LinkGARRETRA.Text = "vendorsite.example"
        Me.LinkGARRETRA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Appearance.Options.UseForeColor = True
        Me.LabelControl9.Appearance.Options.UseTextOptions = True
        Me.LabelControl9.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl9.Location = New System.Drawing.Point(5, 5)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(115, 21)
        Me.LabelControl9.TabIndex = 15
        Me.LabelControl9.Text = "Update available"
        '
        'Lbl_Info
        '
        Me.Lbl_Info.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Info.Appearance.ForeColor = System.Drawing.Color.Red
        Me.Lbl_Info.Appearance.Options.UseFont = True
        Me.Lbl_Info.Appearance.Options.UseForeColor = True
        Me.Lbl_Info.Location = New System.Drawing.Point(48, 155)
        Me.Lbl_Info.Name = "Lbl_Info"
        Me.Lbl_Info.Size = New System.Drawing.Size(32, 17)
        Me.Lbl_Info.TabIndex = 17
        Me.Lbl_Info.Text = "#Info"
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Appearance.Options.UseForeColor = True
        Me.LabelControl10.Location = New System.Drawing.Point(55, 131)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(68, 13)
        Me.LabelControl10.TabIndex = 18
        Me.LabelControl10.Text = "Last Updated"
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Appearance.Options.UseForeColor = True
        Me.LabelControl11.Location = New System.Drawing.Point(151, 131)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(3, 13)
        Me.LabelControl11.TabIndex = 19
        Me.LabelControl11.Text = ":"
        '
        'Lbl_LstUpd
        '
        Me.Lbl_LstUpd.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_LstUpd.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_LstUpd.Appearance.Options.UseFont = True
        Me.Lbl_LstUpd.Appearance.Options.UseForeColor = True
        Me.Lbl_LstUpd.Location = New System.Drawing.Point(160, 131)
        Me.Lbl_LstUpd.Name = "Lbl_LstUpd"
        Me.Lbl_LstUpd.Size = New System.Drawing.Size(76, 13)
        Me.Lbl_LstUpd.TabIndex = 20
        Me.Lbl_LstUpd.Text = "#Last Updated"
        '
        'Tmr_Blink
        '
        Me.Tmr_Blink.Interval = 1000
        '
        'Btn_Update
        '
        Me.Btn_Update.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Update.Appearance.Options.UseFont = True
        Me.Btn_Update.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Update.AppearanceDisabled.Options.UseFont = True
        Me.Btn_Update.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Update.AppearanceHovered.Options.UseFont = True
        Me.Btn_Update.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Btn_Update.AppearancePressed.Options.UseFont = True
        Me.Btn_Update.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.Btn_Update.Location = New System.Drawing.Point(280, 291)
        Me.Btn_Update.Name = "Btn_Update"
        Me.Btn_Update.Size = New System.Drawing.Size(97, 25)
        Me.Btn_Update.TabIndex = 1
        Me.Btn_Update.Text = "&Update"
        '
        'Lbl_Main_Process
        '
        Me.Lbl_Main_Process.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Main_Process.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Main_Process.Appearance.Options.UseFont = True
        Me.Lbl_Main_Process.Appearance.Options.UseForeColor = True
        Me.Lbl_Main_Process.Location = New System.Drawing.Point(54, 217)
        Me.Lbl_Main_Process.Name = "Lbl_Main_Process"
        Me.Lbl_Main_Process.Size = New System.Drawing.Size(77, 15)
        Me.Lbl_Main_Process.TabIndex = 24
        Me.Lbl_Main_Process.Text = "#Main Process"
        '
        'Lbl_DataService
        '
        Me.Lbl_DataService.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_DataService.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_DataService.Appearance.Options.UseFont = True
        Me.Lbl_DataService.Appearance.Options.UseForeColor = True
        Me.Lbl_DataService.Location = New System.Drawing.Point(372, 93)
        Me.Lbl_DataService.Name = "Lbl_DataService"
        Me.Lbl_DataService.Size = New System.Drawing.Size(57, 13)
        Me.Lbl_DataService.TabIndex = 27
        Me.Lbl_DataService.Text = "#DB Server"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Appearance.Options.UseForeColor = True
        Me.LabelControl7.Location = New System.Drawing.Point(363, 93)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(3, 13)
        Me.LabelControl7.TabIndex = 26
        Me.LabelControl7.Text = ":"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Appearance.Options.UseForeColor = True
        Me.LabelControl8.Location = New System.Drawing.Point(280, 93)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(81, 13)
        Me.LabelControl8.TabIndex = 25
        Me.LabelControl8.Text = "MySQL™ Service"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Appearance.Options.UseForeColor = True
        Me.LabelControl6.Location = New System.Drawing.Point(280, 112)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl6.TabIndex = 28
        Me.LabelControl6.Text = "MySQL™ Host"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Appearance.Options.UseForeColor = True
        Me.LabelControl12.Location = New System.Drawing.Point(363, 112)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(3, 13)
        Me.LabelControl12.TabIndex = 29
        Me.LabelControl12.Text = ":"
        '
        'Lbl_DBHost
        '
        Me.Lbl_DBHost.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_DBHost.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_DBHost.Appearance.Options.UseFont = True
        Me.Lbl_DBHost.Appearance.Options.UseForeColor = True
        Me.Lbl_DBHost.Location = New System.Drawing.Point(372, 112)
        Me.Lbl_DBHost.Name = "Lbl_DBHost"
        Me.Lbl_DBHost.Size = New System.Drawing.Size(49, 13)
        Me.Lbl_DBHost.TabIndex = 30
        Me.Lbl_DBHost.Text = "#DB Host"
        '
        'Lbl_ProgressMsg
        '
        Me.Lbl_ProgressMsg.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ProgressMsg.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_ProgressMsg.Appearance.Options.UseFont = True
        Me.Lbl_ProgressMsg.Appearance.Options.UseForeColor = True
        Me.Lbl_ProgressMsg.Location = New System.Drawing.Point(12, 297)
        Me.Lbl_ProgressMsg.Name = "Lbl_ProgressMsg"
        Me.Lbl_ProgressMsg.Size = New System.Drawing.Size(52, 15)
        Me.Lbl_ProgressMsg.TabIndex = 31
        Me.Lbl_ProgressMsg.Text = "#Progress"
        '
        'LinkRNote
        '
        Me.LinkRNote.AutoSize = True
        Me.LinkRNote.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkRNote.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkRNote.ImageIndex = 1
        Me.LinkRNote.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkRNote.Location = New System.Drawing.Point(379, 35)
        Me.LinkRNote.Name = "LinkRNote"
        Me.LinkRNote.Size = New System.Drawing.Size(91, 17)
        Me.LinkRNote.TabIndex = 4
        Me.LinkRNote.TabStop = True
        Me.LinkRNote.Text = "Release notes"
        Me.LinkRNote.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lbl_Down_File_Size
        '
        Me.Lbl_Down_File_Size.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Down_File_Size.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Down_File_Size.Appearance.Options.UseFont = True
        Me.Lbl_Down_File_Size.Appearance.Options.UseForeColor = True
        Me.Lbl_Down_File_Size.Appearance.Options.UseTextOptions = True
        Me.Lbl_Down_File_Size.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Lbl_Down_File_Size.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Down_File_Size.AppearanceDisabled.Options.UseFont = True
        Me.Lbl_Down_File_Size.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Down_File_Size.AppearanceHovered.Options.UseFont = True
        Me.Lbl_Down_File_Size.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Down_File_Size.AppearancePressed.Options.UseFont = True
        Me.Lbl_Down_File_Size.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Lbl_Down_File_Size.Location = New System.Drawing.Point(56, 249)
        Me.Lbl_Down_File_Size.Name = "Lbl_Down_File_Size"
        Me.Lbl_Down_File_Size.Size = New System.Drawing.Size(36, 15)
        Me.Lbl_Down_File_Size.TabIndex = 34
        Me.Lbl_Down_File_Size.Text = "100 MB"
        '
        'Lbl_Of
        '
        Me.Lbl_Of.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Of.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Of.Appearance.Options.UseFont = True
        Me.Lbl_Of.Appearance.Options.UseForeColor = True
        Me.Lbl_Of.Appearance.Options.UseTextOptions = True
        Me.Lbl_Of.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Lbl_Of.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Of.AppearanceDisabled.Options.UseFont = True
        Me.Lbl_Of.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Of.AppearanceHovered.Options.UseFont = True
        Me.Lbl_Of.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Of.AppearancePressed.Options.UseFont = True
        Me.Lbl_Of.Location = New System.Drawing.Point(93, 250)
        Me.Lbl_Of.Name = "Lbl_Of"
        Me.Lbl_Of.Size = New System.Drawing.Size(5, 13)
        Me.Lbl_Of.TabIndex = 35
        Me.Lbl_Of.Text = "/"
        '
        'Lbl_File_Size
        '
        Me.Lbl_File_Size.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_File_Size.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_File_Size.Appearance.Options.UseFont = True
        Me.Lbl_File_Size.Appearance.Options.UseForeColor = True
        Me.Lbl_File_Size.Appearance.Options.UseTextOptions = True
        Me.Lbl_File_Size.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Lbl_File_Size.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_File_Size.AppearanceDisabled.Options.UseFont = True
        Me.Lbl_File_Size.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_File_Size.AppearanceHovered.Options.UseFont = True
        Me.Lbl_File_Size.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_File_Size.AppearancePressed.Options.UseFont = True
        Me.Lbl_File_Size.Location = New System.Drawing.Point(99, 250)
        Me.Lbl_File_Size.Name = "Lbl_File_Size"
        Me.Lbl_File_Size.Size = New System.Drawing.Size(51, 13)
        Me.Lbl_File_Size.TabIndex = 36
        Me.Lbl_File_Size.Text = "168.59 MB"
        '
        'Lbl_Percentge
        '
        Me.Lbl_Percentge.Appearance.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Percentge.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Percentge.Appearance.Options.UseFont = True
        Me.Lbl_Percentge.Appearance.Options.UseForeColor = True
        Me.Lbl_Percentge.Appearance.Options.UseTextOptions = True
        Me.Lbl_Percentge.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Lbl_Percentge.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Lbl_Percentge.Location = New System.Drawing.Point(19, 232)
        Me.Lbl_Percentge.Name = "Lbl_Percentge"
        Me.Lbl_Percentge.Size = New System.Drawing.Size(24, 15)
        Me.Lbl_Percentge.TabIndex = 37
        Me.Lbl_Percentge.Text = "100%"
        '
        'Lbl_Speed
        '
        Me.Lbl_Speed.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Speed.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Speed.Appearance.Options.UseFont = True
        Me.Lbl_Speed.Appearance.Options.UseForeColor = True
        Me.Lbl_Speed.Appearance.Options.UseTextOptions = True
        Me.Lbl_Speed.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Lbl_Speed.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Speed.AppearanceDisabled.Options.UseFont = True
        Me.Lbl_Speed.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Speed.AppearanceHovered.Options.UseFont = True
        Me.Lbl_Speed.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Speed.AppearancePressed.Options.UseFont = True
        Me.Lbl_Speed.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Lbl_Speed.Location = New System.Drawing.Point(382, 249)
        Me.Lbl_Speed.Name = "Lbl_Speed"
        Me.Lbl_Speed.Size = New System.Drawing.Size(96, 15)
        Me.Lbl_Speed.TabIndex = 38
        Me.Lbl_Speed.Text = "1MB"
        '
        'ImgCollection
        '
        Me.ImgCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImgCollection.ImageStream = CType(resources.GetObject("ImgCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImgCollection.Images.SetKeyName(0, "arrow_next.png")
        Me.ImgCollection.Images.SetKeyName(1, "information.png")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.note_icon
        Me.PictureBox2.Location = New System.Drawing.Point(347, 31)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(30, 26)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 32
        Me.PictureBox2.TabStop = False
        '
        'Pic_LinkGARRETRA
        '
        Me.Pic_LinkGARRETRA.Image = My.Resources.Resources.Election_Polling_Finger_icon
        Me.Pic_LinkGARRETRA.Location = New System.Drawing.Point(347, 2)
        Me.Pic_LinkGARRETRA.Name = "Pic_LinkGARRETRA"
        Me.Pic_LinkGARRETRA.Size = New System.Drawing.Size(30, 26)
        Me.Pic_LinkGARRETRA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_LinkGARRETRA.TabIndex = 21
        Me.Pic_LinkGARRETRA.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.garretra_Icons
        Me.PictureBox1.Location = New System.Drawing.Point(12, 39)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(37, 37)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'Pic_Progress
        '
        Me.Pic_Progress.Image = My.Resources.Resources.Ring_Preloader
        Me.Pic_Progress.Location = New System.Drawing.Point(-139, 163)
        Me.Pic_Progress.Name = "Pic_Progress"
        Me.Pic_Progress.Size = New System.Drawing.Size(339, 154)
        Me.Pic_Progress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Progress.TabIndex = 23
        Me.Pic_Progress.TabStop = False
        '
        'Pic_Info
        '
        Me.Pic_Info.Image = My.Resources.Resources.information
        Me.Pic_Info.Location = New System.Drawing.Point(12, 151)
        Me.Pic_Info.Name = "Pic_Info"
        Me.Pic_Info.Size = New System.Drawing.Size(32, 26)
        Me.Pic_Info.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Info.TabIndex = 16
        Me.Pic_Info.TabStop = False
        '
        'xtraLiveUpdate
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(493, 320)
        Me.Controls.Add(Me.Lbl_Speed)
        Me.Controls.Add(Me.Lbl_Percentge)
        Me.Controls.Add(Me.Lbl_File_Size)
        Me.Controls.Add(Me.Lbl_Of)
        Me.Controls.Add(Me.Lbl_Down_File_Size)
        Me.Controls.Add(Me.LinkRNote)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Lbl_ProgressMsg)
        Me.Controls.Add(Me.Lbl_DBHost)
        Me.Controls.Add(Me.LabelControl12)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.Lbl_DataService)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.Lbl_Main_Process)
        Me.Controls.Add(Me.Btn_Update)
        Me.Controls.Add(Me.Pic_LinkGARRETRA)
        Me.Controls.Add(Me.Lbl_LstUpd)
        Me.Controls.Add(Me.LabelControl11)
        Me.Controls.Add(Me.LabelControl10)
        Me.Controls.Add(Me.Lbl_Info)
        Me.Controls.Add(Me.Pic_Info)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.Pbar_ctrl)
        Me.Controls.Add(Me.LinkGARRETRA)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Btn_Cancel)
        Me.Controls.Add(Me.Lbl_db_new_version)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.Lbl_db_version)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.Lbl_app_version)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Lbl_product)
        Me.Controls.Add(Me.Pic_Progress)
        Me.Font = New System.Drawing.Font("Segoe UI Semilight", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraLiveUpdate.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "xtraLiveUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraLiveUpdate"
        CType(Me.Pbar_ctrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_LinkGARRETRA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Progress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Info, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lbl_product As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_app_version As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_db_version As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_db_new_version As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn_Cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Pbar_ctrl As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LinkGARRETRA As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_Info As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_LstUpd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Pic_LinkGARRETRA As System.Windows.Forms.PictureBox
    Friend WithEvents Tmr_Blink As System.Windows.Forms.Timer
    Friend WithEvents Btn_Update As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Lbl_Main_Process As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_DataService As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_DBHost As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_ProgressMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkRNote As System.Windows.Forms.LinkLabel
    Friend WithEvents Lbl_Down_File_Size As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_Of As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_File_Size As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_Percentge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Lbl_Speed As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Pic_Progress As System.Windows.Forms.PictureBox
    Friend WithEvents ImgCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents Pic_Info As System.Windows.Forms.PictureBox
End Class
