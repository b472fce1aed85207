Partial Class xtraStudent
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraStudent))
        Me.LST_STUDENTS = New DevExpress.XtraEditors.ListBoxControl()
        Me.STYL_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.TXT_DATE_O_BRT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_ST_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_GR_NO = New DevExpress.XtraEditors.TextEdit()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_MASTER = New DevExpress.XtraTab.XtraTabPage()
        Me.TXT_TUI_FEE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl40 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_UCODE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl39 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_FEE_DT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl38 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_VEH_DT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl37 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_COM_DT = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl36 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_LAYOUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl35 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_IMG_REM = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl34 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_EMAIL = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl33 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_ACTYPEGRPID = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl32 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl31 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DIVISION = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl30 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ROLL_NO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DATE_O_ADM = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ADMN_STRD = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_LST_SCHL = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_SUB_CAST = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_CASTE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_RELIGION = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_MOB = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PHONE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_CITY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ADD2 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_ADD1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_RELATION = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_GURDN_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_BIMG = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MTR_OCCUPTN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MTR_QUALFC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MOTHR_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_FR_OCCUPTN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_FR_QUALFCN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_FATHR_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_SERCH = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_PLACE_BRTH = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_MOTHR_TNG = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_AGE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_GENDER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_CODE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SURNAME = New DevExpress.XtraEditors.TextEdit()
        Me.PIC_IMG = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_VH_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_PR_STD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TP_PRINT = New DevExpress.XtraTab.XtraTabPage()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_PREVIEW = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.LST_STUDENTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STYL_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE_O_BRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ST_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GR_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_MASTER.SuspendLayout()
        CType(Me.TXT_TUI_FEE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_UCODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FEE_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VEH_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COM_DT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ACTYPEGRPID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DIVISION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ROLL_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DATE_O_ADM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADMN_STRD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_LST_SCHL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUB_CAST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CASTE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_RELIGION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MOB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PHONE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADD2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADD1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_RELATION.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_GURDN_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MTR_OCCUPTN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MTR_QUALFC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MOTHR_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FR_OCCUPTN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FR_QUALFCN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FATHR_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.TXT_SERCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PLACE_BRTH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MOTHR_TNG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AGE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GENDER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SURNAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_IMG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_VH_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_PR_STD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_PRINT.SuspendLayout()
        Me.SuspendLayout()
        '
        'LST_STUDENTS
        '
        Me.LST_STUDENTS.Location = New System.Drawing.Point(3, 47)
        Me.LST_STUDENTS.Name = "LST_STUDENTS"
        Me.LST_STUDENTS.Size = New System.Drawing.Size(257, 433)
        Me.LST_STUDENTS.StyleController = Me.STYL_CTRL
        Me.LST_STUDENTS.TabIndex = 28
        Me.LST_STUDENTS.TabStop = False
        '
        'STYL_CTRL
        '
        Me.STYL_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYL_CTRL.Appearance.Options.UseFont = True
        Me.STYL_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.STYL_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.STYL_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.STYL_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.STYL_CTRL.AppearanceFocused.Options.UseFont = True
        Me.STYL_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STYL_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'TXT_DATE_O_BRT
        '
        Me.TXT_DATE_O_BRT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DATE_O_BRT.Calendar.DayNameLength = 1
        Me.TXT_DATE_O_BRT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_O_BRT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DATE_O_BRT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_O_BRT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_O_BRT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_O_BRT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_O_BRT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_O_BRT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_O_BRT.Location = New System.Drawing.Point(281, 85)
        Me.TXT_DATE_O_BRT.Name = "TXT_DATE_O_BRT"
        Me.TXT_DATE_O_BRT.Size = New System.Drawing.Size(105, 21)
        Me.TXT_DATE_O_BRT.TabIndex = 6
        Me.TXT_DATE_O_BRT.Tag = Nothing
        Me.TXT_DATE_O_BRT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DATE_O_BRT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_ST_NAME
        '
        Me.TXT_ST_NAME.EnterMoveNextControl = True
        Me.TXT_ST_NAME.Location = New System.Drawing.Point(105, 32)
        Me.TXT_ST_NAME.Name = "TXT_ST_NAME"
        Me.TXT_ST_NAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ST_NAME.Size = New System.Drawing.Size(385, 22)
        Me.TXT_ST_NAME.StyleController = Me.STYL_CTRL
        Me.TXT_ST_NAME.TabIndex = 3
        '
        'TXT_GR_NO
        '
        Me.TXT_GR_NO.EditValue = "0"
        Me.TXT_GR_NO.EnterMoveNextControl = True
        Me.TXT_GR_NO.Location = New System.Drawing.Point(105, 6)
        Me.TXT_GR_NO.Name = "TXT_GR_NO"
        Me.TXT_GR_NO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_GR_NO.Properties.Appearance.Options.UseFont = True
        Me.TXT_GR_NO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_GR_NO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GR_NO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_GR_NO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GR_NO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_GR_NO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GR_NO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_GR_NO.Properties.Mask.EditMask = "f0"
        Me.TXT_GR_NO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_GR_NO.Size = New System.Drawing.Size(138, 22)
        Me.TXT_GR_NO.StyleController = Me.STYL_CTRL
        Me.TXT_GR_NO.TabIndex = 0
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.Appearance.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TAB_CTRL.AppearancePage.Header.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.PageClient.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.PageClient.Options.UseFont = True
        Me.TAB_CTRL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.Location = New System.Drawing.Point(4, 3)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_MASTER
        Me.TAB_CTRL.Size = New System.Drawing.Size(949, 558)
        Me.TAB_CTRL.TabIndex = 1
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_MASTER, Me.TP_PRINT})
        '
        'TP_MASTER
        '
        Me.TP_MASTER.Controls.Add(Me.TXT_TUI_FEE)
        Me.TP_MASTER.Controls.Add(Me.LabelControl40)
        Me.TP_MASTER.Controls.Add(Me.TXT_UCODE)
        Me.TP_MASTER.Controls.Add(Me.LabelControl39)
        Me.TP_MASTER.Controls.Add(Me.TXT_FEE_DT)
        Me.TP_MASTER.Controls.Add(Me.LabelControl38)
        Me.TP_MASTER.Controls.Add(Me.TXT_VEH_DT)
        Me.TP_MASTER.Controls.Add(Me.LabelControl37)
        Me.TP_MASTER.Controls.Add(Me.TXT_COM_DT)
        Me.TP_MASTER.Controls.Add(Me.LabelControl36)
        Me.TP_MASTER.Controls.Add(Me.CMB_LAYOUT)
        Me.TP_MASTER.Controls.Add(Me.LabelControl35)
        Me.TP_MASTER.Controls.Add(Me.BTN_IMG_REM)
        Me.TP_MASTER.Controls.Add(Me.LabelControl34)
        Me.TP_MASTER.Controls.Add(Me.TXT_EMAIL)
        Me.TP_MASTER.Controls.Add(Me.LabelControl33)
        Me.TP_MASTER.Controls.Add(Me.CMB_ACTYPEGRPID)
        Me.TP_MASTER.Controls.Add(Me.LabelControl32)
        Me.TP_MASTER.Controls.Add(Me.LabelControl31)
        Me.TP_MASTER.Controls.Add(Me.TXT_DIVISION)
        Me.TP_MASTER.Controls.Add(Me.LabelControl30)
        Me.TP_MASTER.Controls.Add(Me.LabelControl29)
        Me.TP_MASTER.Controls.Add(Me.TXT_ROLL_NO)
        Me.TP_MASTER.Controls.Add(Me.LabelControl28)
        Me.TP_MASTER.Controls.Add(Me.TXT_DATE_O_ADM)
        Me.TP_MASTER.Controls.Add(Me.LabelControl27)
        Me.TP_MASTER.Controls.Add(Me.TXT_ADMN_STRD)
        Me.TP_MASTER.Controls.Add(Me.LabelControl26)
        Me.TP_MASTER.Controls.Add(Me.TXT_LST_SCHL)
        Me.TP_MASTER.Controls.Add(Me.LabelControl25)
        Me.TP_MASTER.Controls.Add(Me.CMB_SUB_CAST)
        Me.TP_MASTER.Controls.Add(Me.LabelControl24)
        Me.TP_MASTER.Controls.Add(Me.CMB_CASTE)
        Me.TP_MASTER.Controls.Add(Me.LabelControl23)
        Me.TP_MASTER.Controls.Add(Me.CMB_RELIGION)
        Me.TP_MASTER.Controls.Add(Me.TXT_MOB)
        Me.TP_MASTER.Controls.Add(Me.LabelControl22)
        Me.TP_MASTER.Controls.Add(Me.TXT_PHONE)
        Me.TP_MASTER.Controls.Add(Me.LabelControl21)
        Me.TP_MASTER.Controls.Add(Me.LabelControl20)
        Me.TP_MASTER.Controls.Add(Me.CMB_CITY)
        Me.TP_MASTER.Controls.Add(Me.LabelControl19)
        Me.TP_MASTER.Controls.Add(Me.TXT_ADD2)
        Me.TP_MASTER.Controls.Add(Me.LabelControl18)
        Me.TP_MASTER.Controls.Add(Me.TXT_ADD1)
        Me.TP_MASTER.Controls.Add(Me.CMB_RELATION)
        Me.TP_MASTER.Controls.Add(Me.LabelControl17)
        Me.TP_MASTER.Controls.Add(Me.LabelControl16)
        Me.TP_MASTER.Controls.Add(Me.TXT_GURDN_NAME)
        Me.TP_MASTER.Controls.Add(Me.BTN_BIMG)
        Me.TP_MASTER.Controls.Add(Me.LabelControl15)
        Me.TP_MASTER.Controls.Add(Me.TXT_MTR_OCCUPTN)
        Me.TP_MASTER.Controls.Add(Me.LabelControl14)
        Me.TP_MASTER.Controls.Add(Me.TXT_MTR_QUALFC)
        Me.TP_MASTER.Controls.Add(Me.LabelControl13)
        Me.TP_MASTER.Controls.Add(Me.TXT_MOTHR_NAME)
        Me.TP_MASTER.Controls.Add(Me.LabelControl12)
        Me.TP_MASTER.Controls.Add(Me.TXT_FR_OCCUPTN)
        Me.TP_MASTER.Controls.Add(Me.LabelControl11)
        Me.TP_MASTER.Controls.Add(Me.TXT_FR_QUALFCN)
        Me.TP_MASTER.Controls.Add(Me.LabelControl4)
        Me.TP_MASTER.Controls.Add(Me.TXT_FATHR_NAME)
        Me.TP_MASTER.Controls.Add(Me.GroupControl1)
        Me.TP_MASTER.Controls.Add(Me.CMB_PLACE_BRTH)
        Me.TP_MASTER.Controls.Add(Me.CMB_MOTHR_TNG)
        Me.TP_MASTER.Controls.Add(Me.LabelControl10)
        Me.TP_MASTER.Controls.Add(Me.LabelControl9)
        Me.TP_MASTER.Controls.Add(Me.TXT_AGE)
        Me.TP_MASTER.Controls.Add(Me.LabelControl8)
        Me.TP_MASTER.Controls.Add(Me.LabelControl7)
        Me.TP_MASTER.Controls.Add(Me.CMB_GENDER)
        Me.TP_MASTER.Controls.Add(Me.LabelControl6)
        Me.TP_MASTER.Controls.Add(Me.TXT_CODE)
        Me.TP_MASTER.Controls.Add(Me.LabelControl5)
        Me.TP_MASTER.Controls.Add(Me.TXT_SURNAME)
        Me.TP_MASTER.Controls.Add(Me.PIC_IMG)
        Me.TP_MASTER.Controls.Add(Me.LabelControl3)
        Me.TP_MASTER.Controls.Add(Me.TXT_ST_NAME)
        Me.TP_MASTER.Controls.Add(Me.LabelControl2)
        Me.TP_MASTER.Controls.Add(Me.LabelControl1)
        Me.TP_MASTER.Controls.Add(Me.TXT_GR_NO)
        Me.TP_MASTER.Controls.Add(Me.TXT_DATE_O_BRT)
        Me.TP_MASTER.Controls.Add(Me.CMB_VH_TYPE)
        Me.TP_MASTER.Controls.Add(Me.CMB_PR_STD)
        Me.TP_MASTER.Name = "TP_MASTER"
        Me.TP_MASTER.Size = New System.Drawing.Size(943, 527)
        Me.TP_MASTER.Text = "Master Details"
        '
        'TXT_TUI_FEE
        '
        Me.TXT_TUI_FEE.EnterMoveNextControl = True
        Me.TXT_TUI_FEE.Location = New System.Drawing.Point(126, 524)
        Me.TXT_TUI_FEE.Name = "TXT_TUI_FEE"
        Me.TXT_TUI_FEE.Properties.ReadOnly = True
        Me.TXT_TUI_FEE.Size = New System.Drawing.Size(105, 20)
        Me.TXT_TUI_FEE.StyleController = Me.STYL_CTRL
        Me.TXT_TUI_FEE.TabIndex = 40
        Me.TXT_TUI_FEE.TabStop = False
        '
        'LabelControl40
        '
        Me.LabelControl40.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl40.Location = New System.Drawing.Point(7, 526)
        Me.LabelControl40.Name = "LabelControl40"
        Me.LabelControl40.Size = New System.Drawing.Size(96, 16)
        Me.LabelControl40.StyleController = Me.STYL_CTRL
        Me.LabelControl40.TabIndex = 109
        Me.LabelControl40.Text = "Last Tuition Fee:"
        '
        'TXT_UCODE
        '
        Me.TXT_UCODE.EnterMoveNextControl = True
        Me.TXT_UCODE.Location = New System.Drawing.Point(477, 6)
        Me.TXT_UCODE.Name = "TXT_UCODE"
        Me.TXT_UCODE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_UCODE.Properties.ReadOnly = True
        Me.TXT_UCODE.Size = New System.Drawing.Size(193, 20)
        Me.TXT_UCODE.StyleController = Me.STYL_CTRL
        Me.TXT_UCODE.TabIndex = 2
        Me.TXT_UCODE.TabStop = False
        Me.TXT_UCODE.Visible = False
        '
        'LabelControl39
        '
        Me.LabelControl39.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl39.Location = New System.Drawing.Point(402, 9)
        Me.LabelControl39.Name = "LabelControl39"
        Me.LabelControl39.Size = New System.Drawing.Size(70, 16)
        Me.LabelControl39.TabIndex = 107
        Me.LabelControl39.Text = "Uniqe Code:"
        Me.LabelControl39.Visible = False
        '
        'TXT_FEE_DT
        '
        Me.TXT_FEE_DT.EnterMoveNextControl = True
        Me.TXT_FEE_DT.Location = New System.Drawing.Point(524, 500)
        Me.TXT_FEE_DT.Name = "TXT_FEE_DT"
        Me.TXT_FEE_DT.Properties.ReadOnly = True
        Me.TXT_FEE_DT.Size = New System.Drawing.Size(148, 20)
        Me.TXT_FEE_DT.StyleController = Me.STYL_CTRL
        Me.TXT_FEE_DT.TabIndex = 37
        Me.TXT_FEE_DT.TabStop = False
        '
        'LabelControl38
        '
        Me.LabelControl38.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl38.Location = New System.Drawing.Point(456, 502)
        Me.LabelControl38.Name = "LabelControl38"
        Me.LabelControl38.Size = New System.Drawing.Size(53, 16)
        Me.LabelControl38.StyleController = Me.STYL_CTRL
        Me.LabelControl38.TabIndex = 105
        Me.LabelControl38.Text = "Last Fee:"
        '
        'TXT_VEH_DT
        '
        Me.TXT_VEH_DT.EnterMoveNextControl = True
        Me.TXT_VEH_DT.Location = New System.Drawing.Point(338, 500)
        Me.TXT_VEH_DT.Name = "TXT_VEH_DT"
        Me.TXT_VEH_DT.Properties.ReadOnly = True
        Me.TXT_VEH_DT.Size = New System.Drawing.Size(112, 20)
        Me.TXT_VEH_DT.StyleController = Me.STYL_CTRL
        Me.TXT_VEH_DT.TabIndex = 36
        Me.TXT_VEH_DT.TabStop = False
        '
        'LabelControl37
        '
        Me.LabelControl37.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl37.Location = New System.Drawing.Point(237, 502)
        Me.LabelControl37.Name = "LabelControl37"
        Me.LabelControl37.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl37.StyleController = Me.STYL_CTRL
        Me.LabelControl37.TabIndex = 104
        Me.LabelControl37.Text = "Last Vehicle Fee:"
        '
        'TXT_COM_DT
        '
        Me.TXT_COM_DT.EnterMoveNextControl = True
        Me.TXT_COM_DT.Location = New System.Drawing.Point(126, 500)
        Me.TXT_COM_DT.Name = "TXT_COM_DT"
        Me.TXT_COM_DT.Properties.ReadOnly = True
        Me.TXT_COM_DT.Size = New System.Drawing.Size(105, 20)
        Me.TXT_COM_DT.StyleController = Me.STYL_CTRL
        Me.TXT_COM_DT.TabIndex = 35
        Me.TXT_COM_DT.TabStop = False
        '
        'LabelControl36
        '
        Me.LabelControl36.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl36.Location = New System.Drawing.Point(7, 502)
        Me.LabelControl36.Name = "LabelControl36"
        Me.LabelControl36.Size = New System.Drawing.Size(113, 16)
        Me.LabelControl36.StyleController = Me.STYL_CTRL
        Me.LabelControl36.TabIndex = 102
        Me.LabelControl36.Text = "Last Computer Fee:"
        '
        'CMB_LAYOUT
        '
        Me.CMB_LAYOUT.EnterMoveNextControl = True
        Me.CMB_LAYOUT.Location = New System.Drawing.Point(754, 6)
        Me.CMB_LAYOUT.Name = "CMB_LAYOUT"
        Me.CMB_LAYOUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAYOUT.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_LAYOUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAYOUT.Size = New System.Drawing.Size(186, 22)
        Me.CMB_LAYOUT.StyleController = Me.STYL_CTRL
        Me.CMB_LAYOUT.TabIndex = 100
        Me.CMB_LAYOUT.TabStop = False
        '
        'LabelControl35
        '
        Me.LabelControl35.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl35.Location = New System.Drawing.Point(676, 9)
        Me.LabelControl35.Name = "LabelControl35"
        Me.LabelControl35.Size = New System.Drawing.Size(72, 16)
        Me.LabelControl35.TabIndex = 99
        Me.LabelControl35.Text = "Print Layout:"
        '
        'BTN_IMG_REM
        '
        Me.BTN_IMG_REM.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_IMG_REM.Appearance.Options.UseFont = True
        Me.BTN_IMG_REM.Location = New System.Drawing.Point(498, 211)
        Me.BTN_IMG_REM.Name = "BTN_IMG_REM"
        Me.BTN_IMG_REM.Size = New System.Drawing.Size(172, 23)
        Me.BTN_IMG_REM.TabIndex = 43
        Me.BTN_IMG_REM.TabStop = False
        Me.BTN_IMG_REM.Text = "Remo&ve Image [Alt+V]"
        '
        'LabelControl34
        '
        Me.LabelControl34.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl34.Location = New System.Drawing.Point(365, 322)
        Me.LabelControl34.Name = "LabelControl34"
        Me.LabelControl34.Size = New System.Drawing.Size(40, 16)
        Me.LabelControl34.TabIndex = 97
        Me.LabelControl34.Text = "e-Mail:"
        '
        'TXT_EMAIL
        '
        Me.TXT_EMAIL.EnterMoveNextControl = True
        Me.TXT_EMAIL.Location = New System.Drawing.Point(413, 319)
        Me.TXT_EMAIL.Name = "TXT_EMAIL"
        Me.TXT_EMAIL.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TXT_EMAIL.Size = New System.Drawing.Size(259, 22)
        Me.TXT_EMAIL.StyleController = Me.STYL_CTRL
        Me.TXT_EMAIL.TabIndex = 21
        '
        'LabelControl33
        '
        Me.LabelControl33.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl33.Location = New System.Drawing.Point(237, 477)
        Me.LabelControl33.Name = "LabelControl33"
        Me.LabelControl33.Size = New System.Drawing.Size(68, 16)
        Me.LabelControl33.TabIndex = 95
        Me.LabelControl33.Text = "A/C. Group:"
        '
        'CMB_ACTYPEGRPID
        '
        Me.CMB_ACTYPEGRPID.EnterMoveNextControl = True
        Me.CMB_ACTYPEGRPID.Location = New System.Drawing.Point(338, 474)
        Me.CMB_ACTYPEGRPID.Name = "CMB_ACTYPEGRPID"
        Me.CMB_ACTYPEGRPID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ACTYPEGRPID.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_ACTYPEGRPID.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_ACTYPEGRPID.Size = New System.Drawing.Size(334, 22)
        Me.CMB_ACTYPEGRPID.StyleController = Me.STYL_CTRL
        Me.CMB_ACTYPEGRPID.TabIndex = 34
        '
        'LabelControl32
        '
        Me.LabelControl32.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl32.Location = New System.Drawing.Point(7, 477)
        Me.LabelControl32.Name = "LabelControl32"
        Me.LabelControl32.Size = New System.Drawing.Size(78, 16)
        Me.LabelControl32.TabIndex = 93
        Me.LabelControl32.Text = "Vehicle Type:"
        '
        'LabelControl31
        '
        Me.LabelControl31.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl31.Location = New System.Drawing.Point(7, 451)
        Me.LabelControl31.Name = "LabelControl31"
        Me.LabelControl31.Size = New System.Drawing.Size(76, 16)
        Me.LabelControl31.TabIndex = 91
        Me.LabelControl31.Text = "Current STD:"
        '
        'TXT_DIVISION
        '
        Me.TXT_DIVISION.EnterMoveNextControl = True
        Me.TXT_DIVISION.Location = New System.Drawing.Point(338, 448)
        Me.TXT_DIVISION.Name = "TXT_DIVISION"
        Me.TXT_DIVISION.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DIVISION.Size = New System.Drawing.Size(112, 22)
        Me.TXT_DIVISION.StyleController = Me.STYL_CTRL
        Me.TXT_DIVISION.TabIndex = 31
        '
        'LabelControl30
        '
        Me.LabelControl30.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl30.Location = New System.Drawing.Point(237, 451)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(95, 16)
        Me.LabelControl30.TabIndex = 88
        Me.LabelControl30.Text = "Current Division:"
        '
        'LabelControl29
        '
        Me.LabelControl29.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl29.Location = New System.Drawing.Point(456, 451)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(49, 16)
        Me.LabelControl29.TabIndex = 87
        Me.LabelControl29.Text = "Roll No.:"
        '
        'TXT_ROLL_NO
        '
        Me.TXT_ROLL_NO.EnterMoveNextControl = True
        Me.TXT_ROLL_NO.Location = New System.Drawing.Point(524, 448)
        Me.TXT_ROLL_NO.Name = "TXT_ROLL_NO"
        Me.TXT_ROLL_NO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ROLL_NO.Size = New System.Drawing.Size(148, 22)
        Me.TXT_ROLL_NO.StyleController = Me.STYL_CTRL
        Me.TXT_ROLL_NO.TabIndex = 32
        '
        'LabelControl28
        '
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl28.Location = New System.Drawing.Point(7, 425)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(86, 16)
        Me.LabelControl28.TabIndex = 85
        Me.LabelControl28.Text = "Admitted Date:"
        '
        'TXT_DATE_O_ADM
        '
        Me.TXT_DATE_O_ADM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DATE_O_ADM.Calendar.DayNameLength = 1
        Me.TXT_DATE_O_ADM.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_O_ADM.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DATE_O_ADM.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_O_ADM.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_O_ADM.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_O_ADM.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE_O_ADM.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE_O_ADM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE_O_ADM.Location = New System.Drawing.Point(105, 423)
        Me.TXT_DATE_O_ADM.Name = "TXT_DATE_O_ADM"
        Me.TXT_DATE_O_ADM.Size = New System.Drawing.Size(126, 21)
        Me.TXT_DATE_O_ADM.TabIndex = 28
        Me.TXT_DATE_O_ADM.Tag = Nothing
        Me.TXT_DATE_O_ADM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DATE_O_ADM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LabelControl27
        '
        Me.LabelControl27.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl27.Location = New System.Drawing.Point(237, 426)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(84, 16)
        Me.LabelControl27.TabIndex = 83
        Me.LabelControl27.Text = "Admitted STD:"
        '
        'TXT_ADMN_STRD
        '
        Me.TXT_ADMN_STRD.EnterMoveNextControl = True
        Me.TXT_ADMN_STRD.Location = New System.Drawing.Point(338, 423)
        Me.TXT_ADMN_STRD.Name = "TXT_ADMN_STRD"
        Me.TXT_ADMN_STRD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ADMN_STRD.Size = New System.Drawing.Size(112, 22)
        Me.TXT_ADMN_STRD.StyleController = Me.STYL_CTRL
        Me.TXT_ADMN_STRD.TabIndex = 29
        '
        'LabelControl26
        '
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl26.Location = New System.Drawing.Point(7, 400)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(70, 16)
        Me.LabelControl26.TabIndex = 81
        Me.LabelControl26.Text = "Last School:"
        '
        'TXT_LST_SCHL
        '
        Me.TXT_LST_SCHL.EnterMoveNextControl = True
        Me.TXT_LST_SCHL.Location = New System.Drawing.Point(105, 397)
        Me.TXT_LST_SCHL.Name = "TXT_LST_SCHL"
        Me.TXT_LST_SCHL.Size = New System.Drawing.Size(345, 22)
        Me.TXT_LST_SCHL.StyleController = Me.STYL_CTRL
        Me.TXT_LST_SCHL.TabIndex = 27
        '
        'LabelControl25
        '
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl25.Location = New System.Drawing.Point(456, 374)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(64, 16)
        Me.LabelControl25.TabIndex = 79
        Me.LabelControl25.Text = "Sub-Caste:"
        '
        'CMB_SUB_CAST
        '
        Me.CMB_SUB_CAST.EnterMoveNextControl = True
        Me.CMB_SUB_CAST.Location = New System.Drawing.Point(524, 371)
        Me.CMB_SUB_CAST.Name = "CMB_SUB_CAST"
        Me.CMB_SUB_CAST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUB_CAST.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_SUB_CAST.Size = New System.Drawing.Size(148, 22)
        Me.CMB_SUB_CAST.StyleController = Me.STYL_CTRL
        Me.CMB_SUB_CAST.TabIndex = 26
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl24.Location = New System.Drawing.Point(259, 374)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(37, 16)
        Me.LabelControl24.TabIndex = 77
        Me.LabelControl24.Text = "Caste:"
        '
        'CMB_CASTE
        '
        Me.CMB_CASTE.EnterMoveNextControl = True
        Me.CMB_CASTE.Location = New System.Drawing.Point(302, 371)
        Me.CMB_CASTE.Name = "CMB_CASTE"
        Me.CMB_CASTE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CASTE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_CASTE.Size = New System.Drawing.Size(148, 22)
        Me.CMB_CASTE.StyleController = Me.STYL_CTRL
        Me.CMB_CASTE.TabIndex = 25
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl23.Location = New System.Drawing.Point(7, 374)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(50, 16)
        Me.LabelControl23.TabIndex = 75
        Me.LabelControl23.Text = "Religion:"
        '
        'CMB_RELIGION
        '
        Me.CMB_RELIGION.EnterMoveNextControl = True
        Me.CMB_RELIGION.Location = New System.Drawing.Point(105, 371)
        Me.CMB_RELIGION.Name = "CMB_RELIGION"
        Me.CMB_RELIGION.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_RELIGION.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_RELIGION.Size = New System.Drawing.Size(148, 22)
        Me.CMB_RELIGION.StyleController = Me.STYL_CTRL
        Me.CMB_RELIGION.TabIndex = 24
        '
        'TXT_MOB
        '
        Me.TXT_MOB.EnterMoveNextControl = True
        Me.TXT_MOB.Location = New System.Drawing.Point(413, 345)
        Me.TXT_MOB.Name = "TXT_MOB"
        Me.TXT_MOB.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MOB.Size = New System.Drawing.Size(259, 22)
        Me.TXT_MOB.StyleController = Me.STYL_CTRL
        Me.TXT_MOB.TabIndex = 23
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl22.Location = New System.Drawing.Point(365, 348)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(42, 16)
        Me.LabelControl22.TabIndex = 72
        Me.LabelControl22.Text = "Mobile:"
        '
        'TXT_PHONE
        '
        Me.TXT_PHONE.EnterMoveNextControl = True
        Me.TXT_PHONE.Location = New System.Drawing.Point(105, 345)
        Me.TXT_PHONE.Name = "TXT_PHONE"
        Me.TXT_PHONE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_PHONE.Size = New System.Drawing.Size(254, 22)
        Me.TXT_PHONE.StyleController = Me.STYL_CTRL
        Me.TXT_PHONE.TabIndex = 22
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl21.Location = New System.Drawing.Point(7, 348)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(40, 16)
        Me.LabelControl21.TabIndex = 70
        Me.LabelControl21.Text = "Phone:"
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl20.Location = New System.Drawing.Point(7, 322)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(26, 16)
        Me.LabelControl20.TabIndex = 69
        Me.LabelControl20.Text = "City:"
        '
        'CMB_CITY
        '
        Me.CMB_CITY.EnterMoveNextControl = True
        Me.CMB_CITY.Location = New System.Drawing.Point(105, 319)
        Me.CMB_CITY.Name = "CMB_CITY"
        Me.CMB_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CITY.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_CITY.Size = New System.Drawing.Size(254, 22)
        Me.CMB_CITY.StyleController = Me.STYL_CTRL
        Me.CMB_CITY.TabIndex = 20
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl19.Location = New System.Drawing.Point(7, 296)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(69, 16)
        Me.LabelControl19.TabIndex = 67
        Me.LabelControl19.Text = "Address 02:"
        '
        'TXT_ADD2
        '
        Me.TXT_ADD2.EnterMoveNextControl = True
        Me.TXT_ADD2.Location = New System.Drawing.Point(105, 293)
        Me.TXT_ADD2.Name = "TXT_ADD2"
        Me.TXT_ADD2.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ADD2.Size = New System.Drawing.Size(567, 22)
        Me.TXT_ADD2.StyleController = Me.STYL_CTRL
        Me.TXT_ADD2.TabIndex = 19
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl18.Location = New System.Drawing.Point(7, 270)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(69, 16)
        Me.LabelControl18.TabIndex = 65
        Me.LabelControl18.Text = "Address 01:"
        '
        'TXT_ADD1
        '
        Me.TXT_ADD1.EnterMoveNextControl = True
        Me.TXT_ADD1.Location = New System.Drawing.Point(105, 267)
        Me.TXT_ADD1.Name = "TXT_ADD1"
        Me.TXT_ADD1.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_ADD1.Size = New System.Drawing.Size(567, 22)
        Me.TXT_ADD1.StyleController = Me.STYL_CTRL
        Me.TXT_ADD1.TabIndex = 18
        '
        'CMB_RELATION
        '
        Me.CMB_RELATION.EnterMoveNextControl = True
        Me.CMB_RELATION.Location = New System.Drawing.Point(530, 240)
        Me.CMB_RELATION.Name = "CMB_RELATION"
        Me.CMB_RELATION.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_RELATION.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_RELATION.Size = New System.Drawing.Size(142, 22)
        Me.CMB_RELATION.StyleController = Me.STYL_CTRL
        Me.CMB_RELATION.TabIndex = 17
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl17.Location = New System.Drawing.Point(473, 243)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(51, 16)
        Me.LabelControl17.TabIndex = 62
        Me.LabelControl17.Text = "Relation:"
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl16.Location = New System.Drawing.Point(7, 244)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(56, 16)
        Me.LabelControl16.TabIndex = 60
        Me.LabelControl16.Text = "Guardian:"
        '
        'TXT_GURDN_NAME
        '
        Me.TXT_GURDN_NAME.EnterMoveNextControl = True
        Me.TXT_GURDN_NAME.Location = New System.Drawing.Point(105, 241)
        Me.TXT_GURDN_NAME.Name = "TXT_GURDN_NAME"
        Me.TXT_GURDN_NAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_GURDN_NAME.Size = New System.Drawing.Size(362, 22)
        Me.TXT_GURDN_NAME.StyleController = Me.STYL_CTRL
        Me.TXT_GURDN_NAME.TabIndex = 16
        '
        'BTN_BIMG
        '
        Me.BTN_BIMG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BIMG.Appearance.Options.UseFont = True
        Me.BTN_BIMG.Location = New System.Drawing.Point(498, 183)
        Me.BTN_BIMG.Name = "BTN_BIMG"
        Me.BTN_BIMG.Size = New System.Drawing.Size(172, 23)
        Me.BTN_BIMG.TabIndex = 42
        Me.BTN_BIMG.TabStop = False
        Me.BTN_BIMG.Text = "Browse Image [Alt+M]"
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl15.Location = New System.Drawing.Point(246, 217)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(68, 16)
        Me.LabelControl15.TabIndex = 57
        Me.LabelControl15.Text = "Occupation:"
        '
        'TXT_MTR_OCCUPTN
        '
        Me.TXT_MTR_OCCUPTN.EnterMoveNextControl = True
        Me.TXT_MTR_OCCUPTN.Location = New System.Drawing.Point(320, 214)
        Me.TXT_MTR_OCCUPTN.Name = "TXT_MTR_OCCUPTN"
        Me.TXT_MTR_OCCUPTN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MTR_OCCUPTN.Size = New System.Drawing.Size(170, 22)
        Me.TXT_MTR_OCCUPTN.StyleController = Me.STYL_CTRL
        Me.TXT_MTR_OCCUPTN.TabIndex = 15
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl14.Location = New System.Drawing.Point(7, 217)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(75, 16)
        Me.LabelControl14.TabIndex = 55
        Me.LabelControl14.Text = "Qualification:"
        '
        'TXT_MTR_QUALFC
        '
        Me.TXT_MTR_QUALFC.EnterMoveNextControl = True
        Me.TXT_MTR_QUALFC.Location = New System.Drawing.Point(105, 214)
        Me.TXT_MTR_QUALFC.Name = "TXT_MTR_QUALFC"
        Me.TXT_MTR_QUALFC.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MTR_QUALFC.Size = New System.Drawing.Size(138, 22)
        Me.TXT_MTR_QUALFC.StyleController = Me.STYL_CTRL
        Me.TXT_MTR_QUALFC.TabIndex = 14
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl13.Location = New System.Drawing.Point(7, 191)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(45, 16)
        Me.LabelControl13.TabIndex = 53
        Me.LabelControl13.Text = "Mother:"
        '
        'TXT_MOTHR_NAME
        '
        Me.TXT_MOTHR_NAME.EnterMoveNextControl = True
        Me.TXT_MOTHR_NAME.Location = New System.Drawing.Point(105, 188)
        Me.TXT_MOTHR_NAME.Name = "TXT_MOTHR_NAME"
        Me.TXT_MOTHR_NAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_MOTHR_NAME.Size = New System.Drawing.Size(385, 22)
        Me.TXT_MOTHR_NAME.StyleController = Me.STYL_CTRL
        Me.TXT_MOTHR_NAME.TabIndex = 13
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Location = New System.Drawing.Point(246, 165)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(68, 16)
        Me.LabelControl12.TabIndex = 51
        Me.LabelControl12.Text = "Occupation:"
        '
        'TXT_FR_OCCUPTN
        '
        Me.TXT_FR_OCCUPTN.EnterMoveNextControl = True
        Me.TXT_FR_OCCUPTN.Location = New System.Drawing.Point(320, 162)
        Me.TXT_FR_OCCUPTN.Name = "TXT_FR_OCCUPTN"
        Me.TXT_FR_OCCUPTN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_FR_OCCUPTN.Size = New System.Drawing.Size(170, 22)
        Me.TXT_FR_OCCUPTN.StyleController = Me.STYL_CTRL
        Me.TXT_FR_OCCUPTN.TabIndex = 12
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Location = New System.Drawing.Point(7, 165)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(75, 16)
        Me.LabelControl11.TabIndex = 49
        Me.LabelControl11.Text = "Qualification:"
        '
        'TXT_FR_QUALFCN
        '
        Me.TXT_FR_QUALFCN.EnterMoveNextControl = True
        Me.TXT_FR_QUALFCN.Location = New System.Drawing.Point(105, 162)
        Me.TXT_FR_QUALFCN.Name = "TXT_FR_QUALFCN"
        Me.TXT_FR_QUALFCN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_FR_QUALFCN.Size = New System.Drawing.Size(138, 22)
        Me.TXT_FR_QUALFCN.StyleController = Me.STYL_CTRL
        Me.TXT_FR_QUALFCN.TabIndex = 11
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(7, 139)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(42, 16)
        Me.LabelControl4.TabIndex = 47
        Me.LabelControl4.Text = "Father:"
        '
        'TXT_FATHR_NAME
        '
        Me.TXT_FATHR_NAME.EnterMoveNextControl = True
        Me.TXT_FATHR_NAME.Location = New System.Drawing.Point(105, 136)
        Me.TXT_FATHR_NAME.Name = "TXT_FATHR_NAME"
        Me.TXT_FATHR_NAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_FATHR_NAME.Size = New System.Drawing.Size(385, 22)
        Me.TXT_FATHR_NAME.StyleController = Me.STYL_CTRL
        Me.TXT_FATHR_NAME.TabIndex = 10
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.Appearance.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.TXT_SERCH)
        Me.GroupControl1.Controls.Add(Me.LST_STUDENTS)
        Me.GroupControl1.Location = New System.Drawing.Point(676, 35)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(263, 485)
        Me.GroupControl1.TabIndex = 45
        Me.GroupControl1.Text = "Search for Edit [Ctrl+F3]"
        '
        'TXT_SERCH
        '
        Me.TXT_SERCH.Location = New System.Drawing.Point(3, 24)
        Me.TXT_SERCH.Name = "TXT_SERCH"
        Me.TXT_SERCH.Size = New System.Drawing.Size(257, 22)
        Me.TXT_SERCH.StyleController = Me.STYL_CTRL
        Me.TXT_SERCH.TabIndex = 29
        Me.TXT_SERCH.TabStop = False
        '
        'CMB_PLACE_BRTH
        '
        Me.CMB_PLACE_BRTH.EnterMoveNextControl = True
        Me.CMB_PLACE_BRTH.Location = New System.Drawing.Point(281, 110)
        Me.CMB_PLACE_BRTH.Name = "CMB_PLACE_BRTH"
        Me.CMB_PLACE_BRTH.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PLACE_BRTH.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_PLACE_BRTH.Size = New System.Drawing.Size(209, 22)
        Me.CMB_PLACE_BRTH.StyleController = Me.STYL_CTRL
        Me.CMB_PLACE_BRTH.TabIndex = 9
        '
        'CMB_MOTHR_TNG
        '
        Me.CMB_MOTHR_TNG.EnterMoveNextControl = True
        Me.CMB_MOTHR_TNG.Location = New System.Drawing.Point(105, 110)
        Me.CMB_MOTHR_TNG.Name = "CMB_MOTHR_TNG"
        Me.CMB_MOTHR_TNG.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MOTHR_TNG.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_MOTHR_TNG.Size = New System.Drawing.Size(138, 22)
        Me.CMB_MOTHR_TNG.StyleController = Me.STYL_CTRL
        Me.CMB_MOTHR_TNG.TabIndex = 8
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Location = New System.Drawing.Point(7, 113)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(92, 16)
        Me.LabelControl10.StyleController = Me.STYL_CTRL
        Me.LabelControl10.TabIndex = 42
        Me.LabelControl10.Text = "Mother Tongue:"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Location = New System.Drawing.Point(247, 113)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(28, 16)
        Me.LabelControl9.StyleController = Me.STYL_CTRL
        Me.LabelControl9.TabIndex = 41
        Me.LabelControl9.Text = "POB:"
        '
        'TXT_AGE
        '
        Me.TXT_AGE.EnterMoveNextControl = True
        Me.TXT_AGE.Location = New System.Drawing.Point(425, 85)
        Me.TXT_AGE.Name = "TXT_AGE"
        Me.TXT_AGE.Properties.ReadOnly = True
        Me.TXT_AGE.Size = New System.Drawing.Size(65, 20)
        Me.TXT_AGE.StyleController = Me.STYL_CTRL
        Me.TXT_AGE.TabIndex = 7
        Me.TXT_AGE.TabStop = False
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Location = New System.Drawing.Point(392, 87)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(27, 16)
        Me.LabelControl8.StyleController = Me.STYL_CTRL
        Me.LabelControl8.TabIndex = 38
        Me.LabelControl8.Text = "Age:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Location = New System.Drawing.Point(246, 87)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(29, 16)
        Me.LabelControl7.StyleController = Me.STYL_CTRL
        Me.LabelControl7.TabIndex = 37
        Me.LabelControl7.Text = "DOB:"
        '
        'CMB_GENDER
        '
        Me.CMB_GENDER.EnterMoveNextControl = True
        Me.CMB_GENDER.Location = New System.Drawing.Point(105, 84)
        Me.CMB_GENDER.Name = "CMB_GENDER"
        Me.CMB_GENDER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GENDER.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_GENDER.Properties.Items.AddRange(New Object() {"MALE", "FEMALE"})
        Me.CMB_GENDER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_GENDER.Size = New System.Drawing.Size(138, 22)
        Me.CMB_GENDER.StyleController = Me.STYL_CTRL
        Me.CMB_GENDER.TabIndex = 5
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(7, 87)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(46, 16)
        Me.LabelControl6.StyleController = Me.STYL_CTRL
        Me.LabelControl6.TabIndex = 35
        Me.LabelControl6.Text = "Gender:"
        '
        'TXT_CODE
        '
        Me.TXT_CODE.EditValue = ""
        Me.TXT_CODE.EnterMoveNextControl = True
        Me.TXT_CODE.Location = New System.Drawing.Point(289, 7)
        Me.TXT_CODE.Name = "TXT_CODE"
        Me.TXT_CODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CODE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_CODE.Properties.ReadOnly = True
        Me.TXT_CODE.Size = New System.Drawing.Size(106, 20)
        Me.TXT_CODE.StyleController = Me.STYL_CTRL
        Me.TXT_CODE.TabIndex = 1
        Me.TXT_CODE.TabStop = False
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(7, 61)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(57, 16)
        Me.LabelControl5.StyleController = Me.STYL_CTRL
        Me.LabelControl5.TabIndex = 33
        Me.LabelControl5.Text = "Surname:"
        '
        'TXT_SURNAME
        '
        Me.TXT_SURNAME.EnterMoveNextControl = True
        Me.TXT_SURNAME.Location = New System.Drawing.Point(105, 58)
        Me.TXT_SURNAME.Name = "TXT_SURNAME"
        Me.TXT_SURNAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_SURNAME.Size = New System.Drawing.Size(385, 22)
        Me.TXT_SURNAME.StyleController = Me.STYL_CTRL
        Me.TXT_SURNAME.TabIndex = 4
        '
        'PIC_IMG
        '
        Me.PIC_IMG.EnterMoveNextControl = True
        Me.PIC_IMG.Location = New System.Drawing.Point(498, 32)
        Me.PIC_IMG.Name = "PIC_IMG"
        Me.PIC_IMG.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PIC_IMG.Properties.Appearance.Options.UseBackColor = True
        Me.PIC_IMG.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PIC_IMG.Properties.ShowMenu = False
        Me.PIC_IMG.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PIC_IMG.Size = New System.Drawing.Size(172, 145)
        Me.PIC_IMG.StyleController = Me.STYL_CTRL
        Me.PIC_IMG.TabIndex = 41
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(7, 35)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(38, 16)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Name:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(249, 9)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(34, 16)
        Me.LabelControl2.TabIndex = 6
        Me.LabelControl2.Text = "Code:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(7, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(70, 16)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "GR Number:"
        '
        'CMB_VH_TYPE
        '
        Me.CMB_VH_TYPE.EnterMoveNextControl = True
        Me.CMB_VH_TYPE.Location = New System.Drawing.Point(105, 474)
        Me.CMB_VH_TYPE.Name = "CMB_VH_TYPE"
        Me.CMB_VH_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_VH_TYPE.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_VH_TYPE.Properties.Items.AddRange(New Object() {"SELF", "SCHOOL BUS", "OTHERS"})
        Me.CMB_VH_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_VH_TYPE.Size = New System.Drawing.Size(126, 22)
        Me.CMB_VH_TYPE.StyleController = Me.STYL_CTRL
        Me.CMB_VH_TYPE.TabIndex = 33
        '
        'CMB_PR_STD
        '
        Me.CMB_PR_STD.EnterMoveNextControl = True
        Me.CMB_PR_STD.Location = New System.Drawing.Point(105, 448)
        Me.CMB_PR_STD.Name = "CMB_PR_STD"
        Me.CMB_PR_STD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PR_STD.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_PR_STD.Size = New System.Drawing.Size(126, 22)
        Me.CMB_PR_STD.StyleController = Me.STYL_CTRL
        Me.CMB_PR_STD.TabIndex = 30
        '
        'TP_PRINT
        '
        Me.TP_PRINT.Controls.Add(Me.SASPREVIEW)
        Me.TP_PRINT.Name = "TP_PRINT"
        Me.TP_PRINT.Size = New System.Drawing.Size(943, 527)
        Me.TP_PRINT.Text = "Print"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SASPREVIEW.Appearance.Options.UseFont = True
        Me.SASPREVIEW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SASPREVIEW.Location = New System.Drawing.Point(0, 0)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(943, 527)
        Me.SASPREVIEW.TabIndex = 0
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(828, 562)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(120, 23)
        Me.BTN_CLOSE.TabIndex = 5
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(576, 562)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.Size = New System.Drawing.Size(120, 23)
        Me.BTN_DEL.TabIndex = 3
        Me.BTN_DEL.TabStop = False
        Me.BTN_DEL.Text = "Delete [Ctrl+Del]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(450, 562)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(120, 23)
        Me.BTN_SAVE.TabIndex = 2
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_PREVIEW
        '
        Me.BTN_PREVIEW.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PREVIEW.Appearance.Options.UseFont = True
        Me.BTN_PREVIEW.Location = New System.Drawing.Point(702, 562)
        Me.BTN_PREVIEW.Name = "BTN_PREVIEW"
        Me.BTN_PREVIEW.Size = New System.Drawing.Size(120, 23)
        Me.BTN_PREVIEW.TabIndex = 4
        Me.BTN_PREVIEW.TabStop = False
        Me.BTN_PREVIEW.Text = "Preview [Ctrl+P]"
        '
        'xtraStudent
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(953, 590)
        Me.Controls.Add(Me.BTN_PREVIEW)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_DEL)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraStudent"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraStudent"
        CType(Me.LST_STUDENTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STYL_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE_O_BRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ST_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GR_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_MASTER.ResumeLayout(False)
        Me.TP_MASTER.PerformLayout()
        CType(Me.TXT_TUI_FEE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_UCODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FEE_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VEH_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COM_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAYOUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ACTYPEGRPID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DIVISION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ROLL_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DATE_O_ADM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADMN_STRD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LST_SCHL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUB_CAST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CASTE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_RELIGION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MOB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PHONE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADD2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADD1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_RELATION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GURDN_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MTR_OCCUPTN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MTR_QUALFC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MOTHR_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FR_OCCUPTN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FR_QUALFCN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FATHR_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.TXT_SERCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PLACE_BRTH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MOTHR_TNG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AGE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GENDER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SURNAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_IMG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_VH_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PR_STD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_PRINT.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
