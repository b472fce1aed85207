Partial Class xtraPartyPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ZoomTransition1 As DevExpress.Utils.Animation.ZoomTransition = New DevExpress.Utils.Animation.ZoomTransition()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraPartyPendlst))
        Me.styctrl = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.layoutMainCtrl = New DevExpress.XtraLayout.LayoutControl()
        Me.togleMSMEday = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbchkPartyGroup = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.chkCmbBusinessType = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.chkCmbMsmeType = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbReportType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtToDate = New DevExpress.XtraEditors.DateEdit()
        Me.txtFromDate = New DevExpress.XtraEditors.DateEdit()
        Me.CMB_YEAR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_DELIVRYTO = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_MENUS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_HASTE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.TXT_SIDEDAYS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_INT_PERC = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_AC_GROUPS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_DOC_BY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COMM_WPAY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COMM_MODE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_FILTER = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT2 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_FLDS2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_OPERATR = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_COND_TEXT1 = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_COND_TYPE1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_COND_FLDS1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_REP_TITLE = New DevExpress.XtraEditors.TextEdit()
        Me.cmbchkState = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.txtDaysTo = New DevExpress.XtraEditors.TextEdit()
        Me.txtDaysFrom = New DevExpress.XtraEditors.TextEdit()
        Me.cmbchkSalesMan = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CKD_CMB_COMP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbchkAgent = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_LAY_OUT = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnShow = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbchkCity = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbchkAccount = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbchkArea = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.cmbchkParty = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.togleRecdDate = New DevExpress.XtraEditors.CheckEdit()
        Me.togleDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.togleDueDate = New DevExpress.XtraEditors.CheckEdit()
        Me.togleUnadjusted = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator1 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem40 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYITM_COMM_MODE = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYITM_DOC_BY = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYITM_COMM_WPAY = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem41 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem42 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleSeparator3 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.SimpleSeparator4 = New DevExpress.XtraLayout.SimpleSeparator()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BtnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.SASPREVIEW = New GARRETRA.Printer.GARRETRAPreviewCtrl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TXT_PENDING_DAYS = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlItem43 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.styctrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutMainCtrl.SuspendLayout()
        CType(Me.togleMSMEday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkPartyGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCmbBusinessType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCmbMsmeType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbReportType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_YEAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DELIVRYTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_HASTE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SIDEDAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INT_PERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_AC_GROUPS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DOC_BY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMM_WPAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMM_MODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COND_TEXT2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_TYPE2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_FLDS2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_OPERATR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_COND_TEXT1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_TYPE1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COND_FLDS1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaysTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaysFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkSalesMan.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CKD_CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkAgent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_LAY_OUT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkArea.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbchkParty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.togleRecdDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.togleDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.togleDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.togleUnadjusted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYITM_COMM_MODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYITM_DOC_BY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYITM_COMM_WPAY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleSeparator4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PENDING_DAYS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'styctrl
        '
        Me.styctrl.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styctrl.Appearance.Options.UseFont = True
        Me.styctrl.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceDisabled.Options.UseFont = True
        Me.styctrl.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceDropDown.Options.UseFont = True
        Me.styctrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.styctrl.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceFocused.Options.UseFont = True
        Me.styctrl.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.styctrl.AppearanceReadOnly.Options.UseFont = True
        '
        'layoutMainCtrl
        '
        Me.layoutMainCtrl.Controls.Add(Me.TXT_PENDING_DAYS)
        Me.layoutMainCtrl.Controls.Add(Me.togleMSMEday)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkPartyGroup)
        Me.layoutMainCtrl.Controls.Add(Me.chkCmbBusinessType)
        Me.layoutMainCtrl.Controls.Add(Me.chkCmbMsmeType)
        Me.layoutMainCtrl.Controls.Add(Me.cmbReportType)
        Me.layoutMainCtrl.Controls.Add(Me.txtToDate)
        Me.layoutMainCtrl.Controls.Add(Me.txtFromDate)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_YEAR)
        Me.layoutMainCtrl.Controls.Add(Me.CHK_DELIVRYTO)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_MENUS)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_HASTE)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_SIDEDAYS)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_INT_PERC)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_AC_GROUPS)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_DOC_BY)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COMM_WPAY)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COMM_MODE)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_FILTER)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS2)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_OPERATR)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_COND_TEXT1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_TYPE1)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_COND_FLDS1)
        Me.layoutMainCtrl.Controls.Add(Me.TXT_REP_TITLE)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkState)
        Me.layoutMainCtrl.Controls.Add(Me.txtDaysTo)
        Me.layoutMainCtrl.Controls.Add(Me.txtDaysFrom)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkSalesMan)
        Me.layoutMainCtrl.Controls.Add(Me.CKD_CMB_COMP)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkAgent)
        Me.layoutMainCtrl.Controls.Add(Me.CMB_LAY_OUT)
        Me.layoutMainCtrl.Controls.Add(Me.btnClose)
        Me.layoutMainCtrl.Controls.Add(Me.btnShow)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkCity)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkAccount)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkArea)
        Me.layoutMainCtrl.Controls.Add(Me.cmbchkParty)
        Me.layoutMainCtrl.Controls.Add(Me.togleRecdDate)
        Me.layoutMainCtrl.Controls.Add(Me.togleDetails)
        Me.layoutMainCtrl.Controls.Add(Me.togleDueDate)
        Me.layoutMainCtrl.Controls.Add(Me.togleUnadjusted)
        Me.layoutMainCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMainCtrl.Location = New System.Drawing.Point(0, 0)
        Me.layoutMainCtrl.Name = "layoutMainCtrl"
        Me.layoutMainCtrl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(363, 133, 381, 350)
        Me.layoutMainCtrl.Root = Me.LayoutControlGroup1
        Me.layoutMainCtrl.Size = New System.Drawing.Size(1123, 458)
        Me.layoutMainCtrl.StyleController = Me.styctrl
        Me.layoutMainCtrl.TabIndex = 0
        Me.layoutMainCtrl.Text = "LayoutControl1"
        '
        'togleMSMEday
        '
        Me.togleMSMEday.Location = New System.Drawing.Point(485, 63)
        Me.togleMSMEday.Name = "togleMSMEday"
        Me.togleMSMEday.Properties.Caption = "MSME day-wise"
        Me.togleMSMEday.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.togleMSMEday.Properties.FullFocusRect = True
        Me.togleMSMEday.Size = New System.Drawing.Size(225, 22)
        Me.togleMSMEday.StyleController = Me.layoutMainCtrl
        Me.togleMSMEday.TabIndex = 36
        '
        'cmbchkPartyGroup
        '
        Me.cmbchkPartyGroup.EnterMoveNextControl = True
        Me.cmbchkPartyGroup.Location = New System.Drawing.Point(145, 174)
        Me.cmbchkPartyGroup.Name = "cmbchkPartyGroup"
        Me.cmbchkPartyGroup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkPartyGroup.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkPartyGroup.Size = New System.Drawing.Size(270, 24)
        Me.cmbchkPartyGroup.StyleController = Me.layoutMainCtrl
        Me.cmbchkPartyGroup.TabIndex = 11
        '
        'chkCmbBusinessType
        '
        Me.chkCmbBusinessType.EditValue = ""
        Me.chkCmbBusinessType.EnterMoveNextControl = True
        Me.chkCmbBusinessType.Location = New System.Drawing.Point(853, 230)
        Me.chkCmbBusinessType.Name = "chkCmbBusinessType"
        Me.chkCmbBusinessType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.chkCmbBusinessType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(0, Short), "NO TYPE"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(1, Short), "TRADERS"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(2, Short), "MANUFACTURER"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(3, Short), "SERVICE"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(4, Short), "UNREGISTERED")})
        Me.chkCmbBusinessType.Size = New System.Drawing.Size(264, 24)
        Me.chkCmbBusinessType.StyleController = Me.layoutMainCtrl
        Me.chkCmbBusinessType.TabIndex = 14
        '
        'chkCmbMsmeType
        '
        Me.chkCmbMsmeType.EditValue = ""
        Me.chkCmbMsmeType.EnterMoveNextControl = True
        Me.chkCmbMsmeType.Location = New System.Drawing.Point(624, 34)
        Me.chkCmbMsmeType.Name = "chkCmbMsmeType"
        Me.chkCmbMsmeType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.chkCmbMsmeType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(0, Short), "NO MSME"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(1, Short), "MICRO"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(2, Short), "SMALL"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(3, Short), "MEDIUM")})
        Me.chkCmbMsmeType.Size = New System.Drawing.Size(87, 24)
        Me.chkCmbMsmeType.StyleController = Me.layoutMainCtrl
        Me.chkCmbMsmeType.TabIndex = 13
        '
        'cmbReportType
        '
        Me.cmbReportType.EnterMoveNextControl = True
        Me.cmbReportType.Location = New System.Drawing.Point(854, 34)
        Me.cmbReportType.Name = "cmbReportType"
        Me.cmbReportType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbReportType.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down)
        Me.cmbReportType.Properties.Items.AddRange(New Object() {"DEFAULT", "PAYABLE", "RECEIVABLE"})
        Me.cmbReportType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbReportType.Size = New System.Drawing.Size(263, 24)
        Me.cmbReportType.StyleController = Me.layoutMainCtrl
        Me.cmbReportType.TabIndex = 24
        '
        'txtToDate
        '
        Me.txtToDate.EditValue = New Date(2023, 4, 4, 13, 12, 10, 978)
        Me.txtToDate.EnterMoveNextControl = True
        Me.txtToDate.Location = New System.Drawing.Point(624, 6)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtToDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtToDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.txtToDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtToDate.Size = New System.Drawing.Size(87, 24)
        Me.txtToDate.StyleController = Me.layoutMainCtrl
        Me.txtToDate.TabIndex = 33
        '
        'txtFromDate
        '
        Me.txtFromDate.EditValue = New Date(2023, 4, 4, 13, 12, 17, 138)
        Me.txtFromDate.EnterMoveNextControl = True
        Me.txtFromDate.Location = New System.Drawing.Point(379, 6)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtFromDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtFromDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.txtFromDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtFromDate.Size = New System.Drawing.Size(102, 24)
        Me.txtFromDate.StyleController = Me.layoutMainCtrl
        Me.txtFromDate.TabIndex = 32
        '
        'CMB_YEAR
        '
        Me.CMB_YEAR.EnterMoveNextControl = True
        Me.CMB_YEAR.Location = New System.Drawing.Point(145, 6)
        Me.CMB_YEAR.Name = "CMB_YEAR"
        Me.CMB_YEAR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_YEAR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_YEAR.Size = New System.Drawing.Size(91, 24)
        Me.CMB_YEAR.StyleController = Me.layoutMainCtrl
        Me.CMB_YEAR.TabIndex = 31
        '
        'CHK_DELIVRYTO
        '
        Me.CHK_DELIVRYTO.EnterMoveNextControl = True
        Me.CHK_DELIVRYTO.Location = New System.Drawing.Point(145, 230)
        Me.CHK_DELIVRYTO.Name = "CHK_DELIVRYTO"
        Me.CHK_DELIVRYTO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHK_DELIVRYTO.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.CHK_DELIVRYTO.Size = New System.Drawing.Size(270, 24)
        Me.CHK_DELIVRYTO.StyleController = Me.layoutMainCtrl
        Me.CHK_DELIVRYTO.TabIndex = 11
        '
        'CMB_MENUS
        '
        Me.CMB_MENUS.EditValue = ""
        Me.CMB_MENUS.Location = New System.Drawing.Point(145, 146)
        Me.CMB_MENUS.Name = "CMB_MENUS"
        Me.CMB_MENUS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENUS.Properties.DropDownRows = 15
        Me.CMB_MENUS.Properties.IncrementalSearch = True
        Me.CMB_MENUS.Properties.NullText = "Select Account here, blank to all"
        Me.CMB_MENUS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.CMB_MENUS.Size = New System.Drawing.Size(270, 24)
        Me.CMB_MENUS.StyleController = Me.layoutMainCtrl
        Me.CMB_MENUS.TabIndex = 18
        '
        'CMB_HASTE
        '
        Me.CMB_HASTE.EnterMoveNextControl = True
        Me.CMB_HASTE.Location = New System.Drawing.Point(853, 118)
        Me.CMB_HASTE.Name = "CMB_HASTE"
        Me.CMB_HASTE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_HASTE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.CMB_HASTE.Size = New System.Drawing.Size(264, 24)
        Me.CMB_HASTE.StyleController = Me.layoutMainCtrl
        Me.CMB_HASTE.TabIndex = 12
        '
        'TXT_SIDEDAYS
        '
        Me.TXT_SIDEDAYS.EditValue = "0"
        Me.TXT_SIDEDAYS.EnterMoveNextControl = True
        Me.TXT_SIDEDAYS.Location = New System.Drawing.Point(853, 174)
        Me.TXT_SIDEDAYS.Name = "TXT_SIDEDAYS"
        Me.TXT_SIDEDAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SIDEDAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SIDEDAYS.Properties.DisplayFormat.FormatString = "f0"
        Me.TXT_SIDEDAYS.Properties.EditFormat.FormatString = "f0"
        Me.TXT_SIDEDAYS.Properties.Mask.EditMask = "f0"
        Me.TXT_SIDEDAYS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_SIDEDAYS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_SIDEDAYS.Size = New System.Drawing.Size(61, 24)
        Me.TXT_SIDEDAYS.StyleController = Me.layoutMainCtrl
        Me.TXT_SIDEDAYS.TabIndex = 27
        '
        'TXT_INT_PERC
        '
        Me.TXT_INT_PERC.EditValue = "0.00"
        Me.TXT_INT_PERC.EnterMoveNextControl = True
        Me.TXT_INT_PERC.Location = New System.Drawing.Point(853, 202)
        Me.TXT_INT_PERC.Name = "TXT_INT_PERC"
        Me.TXT_INT_PERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_INT_PERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_INT_PERC.Properties.DisplayFormat.FormatString = "f2"
        Me.TXT_INT_PERC.Properties.EditFormat.FormatString = "f2"
        Me.TXT_INT_PERC.Properties.Mask.EditMask = "f2"
        Me.TXT_INT_PERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_INT_PERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_INT_PERC.Size = New System.Drawing.Size(61, 24)
        Me.TXT_INT_PERC.StyleController = Me.layoutMainCtrl
        Me.TXT_INT_PERC.TabIndex = 26
        '
        'CMB_AC_GROUPS
        '
        Me.CMB_AC_GROUPS.EnterMoveNextControl = True
        Me.CMB_AC_GROUPS.Location = New System.Drawing.Point(558, 90)
        Me.CMB_AC_GROUPS.Name = "CMB_AC_GROUPS"
        Me.CMB_AC_GROUPS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AC_GROUPS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.CMB_AC_GROUPS.Size = New System.Drawing.Size(152, 24)
        Me.CMB_AC_GROUPS.StyleController = Me.layoutMainCtrl
        Me.CMB_AC_GROUPS.TabIndex = 14
        '
        'CMB_DOC_BY
        '
        Me.CMB_DOC_BY.EnterMoveNextControl = True
        Me.CMB_DOC_BY.Location = New System.Drawing.Point(558, 202)
        Me.CMB_DOC_BY.Name = "CMB_DOC_BY"
        Me.CMB_DOC_BY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DOC_BY.Properties.Items.AddRange(New Object() {"None", "Yes", "No"})
        Me.CMB_DOC_BY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DOC_BY.Size = New System.Drawing.Size(152, 24)
        Me.CMB_DOC_BY.StyleController = Me.layoutMainCtrl
        Me.CMB_DOC_BY.TabIndex = 11
        '
        'CMB_COMM_WPAY
        '
        Me.CMB_COMM_WPAY.EnterMoveNextControl = True
        Me.CMB_COMM_WPAY.Location = New System.Drawing.Point(558, 230)
        Me.CMB_COMM_WPAY.Name = "CMB_COMM_WPAY"
        Me.CMB_COMM_WPAY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMM_WPAY.Properties.Items.AddRange(New Object() {"None", "Yes", "No"})
        Me.CMB_COMM_WPAY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMM_WPAY.Size = New System.Drawing.Size(152, 24)
        Me.CMB_COMM_WPAY.StyleController = Me.layoutMainCtrl
        Me.CMB_COMM_WPAY.TabIndex = 10
        '
        'CMB_COMM_MODE
        '
        Me.CMB_COMM_MODE.EnterMoveNextControl = True
        Me.CMB_COMM_MODE.Location = New System.Drawing.Point(558, 174)
        Me.CMB_COMM_MODE.Name = "CMB_COMM_MODE"
        Me.CMB_COMM_MODE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMM_MODE.Properties.Items.AddRange(New Object() {"All", "Monthly", "Quarterly", "Half-Yearly", "Yearly"})
        Me.CMB_COMM_MODE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMM_MODE.Size = New System.Drawing.Size(152, 24)
        Me.CMB_COMM_MODE.StyleController = Me.layoutMainCtrl
        Me.CMB_COMM_MODE.TabIndex = 9
        '
        'CMB_FILTER
        '
        Me.CMB_FILTER.EnterMoveNextControl = True
        Me.CMB_FILTER.Location = New System.Drawing.Point(854, 6)
        Me.CMB_FILTER.Name = "CMB_FILTER"
        Me.CMB_FILTER.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_FILTER.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down)
        Me.CMB_FILTER.Properties.Items.AddRange(New Object() {"PENDING", "PART", "PAID", "RG PENDING", "RG PAID", "W/OFF", "ALL", "AS ON DATE", "ZEROBALANCE"})
        Me.CMB_FILTER.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_FILTER.Size = New System.Drawing.Size(263, 24)
        Me.CMB_FILTER.StyleController = Me.layoutMainCtrl
        Me.CMB_FILTER.TabIndex = 23
        '
        'TXT_COND_TEXT2
        '
        Me.TXT_COND_TEXT2.EnterMoveNextControl = True
        Me.TXT_COND_TEXT2.Location = New System.Drawing.Point(904, 286)
        Me.TXT_COND_TEXT2.Name = "TXT_COND_TEXT2"
        Me.TXT_COND_TEXT2.Size = New System.Drawing.Size(213, 24)
        Me.TXT_COND_TEXT2.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT2.TabIndex = 24
        '
        'CMB_COND_TYPE2
        '
        Me.CMB_COND_TYPE2.EnterMoveNextControl = True
        Me.CMB_COND_TYPE2.Location = New System.Drawing.Point(844, 286)
        Me.CMB_COND_TYPE2.Name = "CMB_COND_TYPE2"
        Me.CMB_COND_TYPE2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_TYPE2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_TYPE2.Size = New System.Drawing.Size(56, 24)
        Me.CMB_COND_TYPE2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE2.TabIndex = 23
        '
        'CMB_COND_FLDS2
        '
        Me.CMB_COND_FLDS2.EnterMoveNextControl = True
        Me.CMB_COND_FLDS2.Location = New System.Drawing.Point(695, 286)
        Me.CMB_COND_FLDS2.Name = "CMB_COND_FLDS2"
        Me.CMB_COND_FLDS2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_FLDS2.Properties.Sorted = True
        Me.CMB_COND_FLDS2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_FLDS2.Size = New System.Drawing.Size(145, 24)
        Me.CMB_COND_FLDS2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS2.TabIndex = 22
        '
        'CMB_COND_OPERATR
        '
        Me.CMB_COND_OPERATR.EnterMoveNextControl = True
        Me.CMB_COND_OPERATR.Location = New System.Drawing.Point(419, 286)
        Me.CMB_COND_OPERATR.Name = "CMB_COND_OPERATR"
        Me.CMB_COND_OPERATR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_OPERATR.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_OPERATR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_OPERATR.Size = New System.Drawing.Size(133, 24)
        Me.CMB_COND_OPERATR.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_OPERATR.TabIndex = 23
        '
        'TXT_COND_TEXT1
        '
        Me.TXT_COND_TEXT1.EnterMoveNextControl = True
        Me.TXT_COND_TEXT1.Location = New System.Drawing.Point(339, 286)
        Me.TXT_COND_TEXT1.Name = "TXT_COND_TEXT1"
        Me.TXT_COND_TEXT1.Size = New System.Drawing.Size(76, 24)
        Me.TXT_COND_TEXT1.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT1.TabIndex = 18
        '
        'CMB_COND_TYPE1
        '
        Me.CMB_COND_TYPE1.EnterMoveNextControl = True
        Me.CMB_COND_TYPE1.Location = New System.Drawing.Point(285, 286)
        Me.CMB_COND_TYPE1.Name = "CMB_COND_TYPE1"
        Me.CMB_COND_TYPE1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_TYPE1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_TYPE1.Size = New System.Drawing.Size(50, 24)
        Me.CMB_COND_TYPE1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE1.TabIndex = 17
        '
        'CMB_COND_FLDS1
        '
        Me.CMB_COND_FLDS1.EnterMoveNextControl = True
        Me.CMB_COND_FLDS1.Location = New System.Drawing.Point(145, 286)
        Me.CMB_COND_FLDS1.Name = "CMB_COND_FLDS1"
        Me.CMB_COND_FLDS1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None)
        Me.CMB_COND_FLDS1.Properties.Sorted = True
        Me.CMB_COND_FLDS1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_FLDS1.Size = New System.Drawing.Size(136, 24)
        Me.CMB_COND_FLDS1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS1.TabIndex = 16
        '
        'TXT_REP_TITLE
        '
        Me.TXT_REP_TITLE.EnterMoveNextControl = True
        Me.TXT_REP_TITLE.Location = New System.Drawing.Point(558, 258)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.TXT_REP_TITLE.Size = New System.Drawing.Size(152, 24)
        Me.TXT_REP_TITLE.StyleController = Me.layoutMainCtrl
        Me.TXT_REP_TITLE.TabIndex = 23
        '
        'cmbchkState
        '
        Me.cmbchkState.EnterMoveNextControl = True
        Me.cmbchkState.Location = New System.Drawing.Point(558, 146)
        Me.cmbchkState.Name = "cmbchkState"
        Me.cmbchkState.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkState.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkState.Size = New System.Drawing.Size(152, 24)
        Me.cmbchkState.StyleController = Me.layoutMainCtrl
        Me.cmbchkState.TabIndex = 21
        '
        'txtDaysTo
        '
        Me.txtDaysTo.EditValue = "0"
        Me.txtDaysTo.EnterMoveNextControl = True
        Me.txtDaysTo.Location = New System.Drawing.Point(379, 34)
        Me.txtDaysTo.Name = "txtDaysTo"
        Me.txtDaysTo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtDaysTo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtDaysTo.Properties.Mask.EditMask = "f0"
        Me.txtDaysTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtDaysTo.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDaysTo.Size = New System.Drawing.Size(102, 24)
        Me.txtDaysTo.StyleController = Me.layoutMainCtrl
        Me.txtDaysTo.TabIndex = 16
        '
        'txtDaysFrom
        '
        Me.txtDaysFrom.EditValue = "0"
        Me.txtDaysFrom.EnterMoveNextControl = True
        Me.txtDaysFrom.Location = New System.Drawing.Point(145, 34)
        Me.txtDaysFrom.Name = "txtDaysFrom"
        Me.txtDaysFrom.Properties.Appearance.Options.UseTextOptions = True
        Me.txtDaysFrom.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtDaysFrom.Properties.Mask.EditMask = "f0"
        Me.txtDaysFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtDaysFrom.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDaysFrom.Size = New System.Drawing.Size(91, 24)
        Me.txtDaysFrom.StyleController = Me.layoutMainCtrl
        Me.txtDaysFrom.TabIndex = 15
        '
        'cmbchkSalesMan
        '
        Me.cmbchkSalesMan.EnterMoveNextControl = True
        Me.cmbchkSalesMan.Location = New System.Drawing.Point(853, 90)
        Me.cmbchkSalesMan.Name = "cmbchkSalesMan"
        Me.cmbchkSalesMan.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkSalesMan.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkSalesMan.Size = New System.Drawing.Size(264, 24)
        Me.cmbchkSalesMan.StyleController = Me.layoutMainCtrl
        Me.cmbchkSalesMan.TabIndex = 13
        '
        'CKD_CMB_COMP
        '
        Me.CKD_CMB_COMP.EnterMoveNextControl = True
        Me.CKD_CMB_COMP.Location = New System.Drawing.Point(145, 90)
        Me.CKD_CMB_COMP.Name = "CKD_CMB_COMP"
        Me.CKD_CMB_COMP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CKD_CMB_COMP.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.CKD_CMB_COMP.Size = New System.Drawing.Size(270, 24)
        Me.CKD_CMB_COMP.StyleController = Me.layoutMainCtrl
        Me.CKD_CMB_COMP.TabIndex = 18
        '
        'cmbchkAgent
        '
        Me.cmbchkAgent.EnterMoveNextControl = True
        Me.cmbchkAgent.Location = New System.Drawing.Point(145, 258)
        Me.cmbchkAgent.Name = "cmbchkAgent"
        Me.cmbchkAgent.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkAgent.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkAgent.Size = New System.Drawing.Size(270, 24)
        Me.cmbchkAgent.StyleController = Me.layoutMainCtrl
        Me.cmbchkAgent.TabIndex = 11
        '
        'CMB_LAY_OUT
        '
        Me.CMB_LAY_OUT.EnterMoveNextControl = True
        Me.CMB_LAY_OUT.Location = New System.Drawing.Point(853, 258)
        Me.CMB_LAY_OUT.Name = "CMB_LAY_OUT"
        Me.CMB_LAY_OUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAY_OUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAY_OUT.Size = New System.Drawing.Size(264, 24)
        Me.CMB_LAY_OUT.StyleController = Me.layoutMainCtrl
        Me.CMB_LAY_OUT.TabIndex = 8
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.AppearanceDisabled.Options.UseFont = True
        Me.btnClose.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.AppearanceHovered.Options.UseFont = True
        Me.btnClose.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.AppearancePressed.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(985, 430)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnClose.Size = New System.Drawing.Size(132, 22)
        Me.btnClose.StyleController = Me.layoutMainCtrl
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close [F9]"
        '
        'btnShow
        '
        Me.btnShow.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShow.Appearance.Options.UseFont = True
        Me.btnShow.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnShow.AppearanceDisabled.Options.UseFont = True
        Me.btnShow.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnShow.AppearanceHovered.Options.UseFont = True
        Me.btnShow.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnShow.AppearancePressed.Options.UseFont = True
        Me.btnShow.Location = New System.Drawing.Point(848, 430)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnShow.Size = New System.Drawing.Size(133, 22)
        Me.btnShow.StyleController = Me.layoutMainCtrl
        Me.btnShow.TabIndex = 5
        Me.btnShow.Text = "Preview [F5]"
        '
        'cmbchkCity
        '
        Me.cmbchkCity.EnterMoveNextControl = True
        Me.cmbchkCity.Location = New System.Drawing.Point(558, 118)
        Me.cmbchkCity.Name = "cmbchkCity"
        Me.cmbchkCity.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkCity.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkCity.Size = New System.Drawing.Size(152, 24)
        Me.cmbchkCity.StyleController = Me.layoutMainCtrl
        Me.cmbchkCity.TabIndex = 12
        '
        'cmbchkAccount
        '
        Me.cmbchkAccount.EditValue = ""
        Me.cmbchkAccount.Location = New System.Drawing.Point(145, 118)
        Me.cmbchkAccount.Name = "cmbchkAccount"
        Me.cmbchkAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkAccount.Properties.DropDownRows = 15
        Me.cmbchkAccount.Properties.IncrementalSearch = True
        Me.cmbchkAccount.Properties.NullText = "Select Account here, blank to all"
        Me.cmbchkAccount.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkAccount.Size = New System.Drawing.Size(270, 24)
        Me.cmbchkAccount.StyleController = Me.layoutMainCtrl
        Me.cmbchkAccount.TabIndex = 17
        '
        'cmbchkArea
        '
        Me.cmbchkArea.EnterMoveNextControl = True
        Me.cmbchkArea.Location = New System.Drawing.Point(853, 146)
        Me.cmbchkArea.Name = "cmbchkArea"
        Me.cmbchkArea.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkArea.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkArea.Size = New System.Drawing.Size(264, 24)
        Me.cmbchkArea.StyleController = Me.layoutMainCtrl
        Me.cmbchkArea.TabIndex = 14
        '
        'cmbchkParty
        '
        Me.cmbchkParty.EnterMoveNextControl = True
        Me.cmbchkParty.Location = New System.Drawing.Point(145, 202)
        Me.cmbchkParty.Name = "cmbchkParty"
        Me.cmbchkParty.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbchkParty.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cmbchkParty.Size = New System.Drawing.Size(270, 24)
        Me.cmbchkParty.StyleController = Me.layoutMainCtrl
        Me.cmbchkParty.TabIndex = 10
        '
        'togleRecdDate
        '
        Me.togleRecdDate.Location = New System.Drawing.Point(6, 63)
        Me.togleRecdDate.Name = "togleRecdDate"
        Me.togleRecdDate.Properties.Caption = "Received date-wise"
        Me.togleRecdDate.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.togleRecdDate.Properties.FullFocusRect = True
        Me.togleRecdDate.Size = New System.Drawing.Size(230, 22)
        Me.togleRecdDate.StyleController = Me.layoutMainCtrl
        Me.togleRecdDate.TabIndex = 34
        '
        'togleDetails
        '
        Me.togleDetails.Location = New System.Drawing.Point(240, 63)
        Me.togleDetails.Name = "togleDetails"
        Me.togleDetails.Properties.Caption = "Payment/Receipt details"
        Me.togleDetails.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.togleDetails.Properties.FullFocusRect = True
        Me.togleDetails.Size = New System.Drawing.Size(241, 22)
        Me.togleDetails.StyleController = Me.layoutMainCtrl
        Me.togleDetails.TabIndex = 37
        '
        'togleDueDate
        '
        Me.togleDueDate.Location = New System.Drawing.Point(714, 63)
        Me.togleDueDate.Name = "togleDueDate"
        Me.togleDueDate.Properties.Caption = "Due date-wise"
        Me.togleDueDate.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.togleDueDate.Properties.FullFocusRect = True
        Me.togleDueDate.Size = New System.Drawing.Size(136, 22)
        Me.togleDueDate.StyleController = Me.layoutMainCtrl
        Me.togleDueDate.TabIndex = 35
        '
        'togleUnadjusted
        '
        Me.togleUnadjusted.Location = New System.Drawing.Point(854, 63)
        Me.togleUnadjusted.Name = "togleUnadjusted"
        Me.togleUnadjusted.Properties.Caption = "Show unadjusted"
        Me.togleUnadjusted.Properties.CheckBoxOptions.Style = CType(6, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.togleUnadjusted.Properties.FullFocusRect = True
        Me.togleUnadjusted.Size = New System.Drawing.Size(263, 22)
        Me.togleUnadjusted.StyleController = Me.layoutMainCtrl
        Me.togleUnadjusted.TabIndex = 38
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6, Me.SimpleSeparator1, Me.EmptySpaceItem2, Me.LayoutControlItem4, Me.LayoutControlItem20, Me.LayoutControlItem21, Me.LayoutControlItem22, Me.LayoutControlItem23, Me.LayoutControlItem24, Me.LayoutControlItem25, Me.LayoutControlItem26, Me.EmptySpaceItem3, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem39, Me.LayoutControlItem40, Me.LayoutControlItem30, Me.LayoutControlItem15, Me.LayoutControlItem35, Me.LayoutControlItem34, Me.LayoutControlItem10, Me.LAYITM_COMM_MODE, Me.LayoutControlItem32, Me.LayoutControlItem8, Me.LayoutControlItem17, Me.LayoutControlItem2, Me.LayoutControlItem29, Me.LayoutControlItem28, Me.LayoutControlItem11, Me.LayoutControlItem12, Me.LayoutControlItem19, Me.LAYITM_DOC_BY, Me.LayoutControlItem31, Me.LAYITM_COMM_WPAY, Me.EmptySpaceItem1, Me.LayoutControlItem18, Me.LayoutControlItem38, Me.LayoutControlItem41, Me.LayoutControlItem7, Me.LayoutControlItem9, Me.LayoutControlItem36, Me.LayoutControlItem42, Me.LayoutControlItem1, Me.LayoutControlItem33, Me.LayoutControlItem16, Me.SimpleSeparator3, Me.SimpleSeparator4, Me.LayoutControlItem43})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1123, 458)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.btnClose
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(979, 424)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(136, 26)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'SimpleSeparator1
        '
        Me.SimpleSeparator1.AllowHotTrack = False
        Me.SimpleSeparator1.CustomizationFormText = "SimpleSeparator1"
        Me.SimpleSeparator1.Location = New System.Drawing.Point(0, 308)
        Me.SimpleSeparator1.Name = "SimpleSeparator1"
        Me.SimpleSeparator1.Size = New System.Drawing.Size(1115, 1)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 424)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(842, 26)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.btnShow
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(842, 424)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(137, 26)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem20.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem20.Control = Me.CMB_COND_FLDS1
        Me.LayoutControlItem20.CustomizationFormText = "Condition 1:"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 280)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(279, 28)
        Me.LayoutControlItem20.Text = "Condition 1:"
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem21
        '
        Me.LayoutControlItem21.Control = Me.CMB_COND_TYPE1
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(279, 280)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(54, 28)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.TXT_COND_TEXT1
        Me.LayoutControlItem22.CustomizationFormText = "LayoutControlItem22"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(333, 280)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(80, 28)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.CMB_COND_OPERATR
        Me.LayoutControlItem23.CustomizationFormText = "LayoutControlItem23"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(413, 280)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(137, 28)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem24
        '
        Me.LayoutControlItem24.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem24.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem24.Control = Me.CMB_COND_FLDS2
        Me.LayoutControlItem24.CustomizationFormText = "Condition 2:"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(550, 280)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(288, 28)
        Me.LayoutControlItem24.Text = "Condition 2:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem25
        '
        Me.LayoutControlItem25.Control = Me.CMB_COND_TYPE2
        Me.LayoutControlItem25.CustomizationFormText = "LayoutControlItem25"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(838, 280)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(60, 28)
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem25.TextVisible = False
        '
        'LayoutControlItem26
        '
        Me.LayoutControlItem26.Control = Me.TXT_COND_TEXT2
        Me.LayoutControlItem26.CustomizationFormText = "LayoutControlItem26"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(898, 280)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(217, 28)
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem26.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 309)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(1115, 115)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.Control = Me.txtDaysFrom
        Me.LayoutControlItem13.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem13.CustomizationFormText = "Days from:"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(234, 28)
        Me.LayoutControlItem13.Text = "Days from:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(136, 17)
        Me.LayoutControlItem13.TrimClientAreaToControl = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.txtDaysTo
        Me.LayoutControlItem14.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem14.CustomizationFormText = "To:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(234, 28)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(245, 28)
        Me.LayoutControlItem14.Text = "Days to:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(136, 17)
        Me.LayoutControlItem14.TrimClientAreaToControl = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.togleDueDate
        Me.LayoutControlItem3.Location = New System.Drawing.Point(708, 57)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(140, 26)
        Me.LayoutControlItem3.Text = "Due date-wise"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.togleUnadjusted
        Me.LayoutControlItem5.Location = New System.Drawing.Point(848, 57)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(267, 26)
        Me.LayoutControlItem5.Text = "Show undajusted"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem39
        '
        Me.LayoutControlItem39.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem39.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem39.Control = Me.txtFromDate
        Me.LayoutControlItem39.Location = New System.Drawing.Point(234, 0)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(245, 28)
        Me.LayoutControlItem39.Text = "Report from:"
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem40
        '
        Me.LayoutControlItem40.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem40.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem40.Control = Me.txtToDate
        Me.LayoutControlItem40.Location = New System.Drawing.Point(479, 0)
        Me.LayoutControlItem40.Name = "LayoutControlItem40"
        Me.LayoutControlItem40.Size = New System.Drawing.Size(230, 28)
        Me.LayoutControlItem40.Text = "Report to:"
        Me.LayoutControlItem40.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem30
        '
        Me.LayoutControlItem30.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem30.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem30.Control = Me.CMB_AC_GROUPS
        Me.LayoutControlItem30.CustomizationFormText = "Account Group:"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(413, 84)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(295, 28)
        Me.LayoutControlItem30.Text = "Account group:"
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem15.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem15.AppearanceItemCaption.Options.UseForeColor = True
        Me.LayoutControlItem15.Control = Me.cmbchkAccount
        Me.LayoutControlItem15.CustomizationFormText = "Account:"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(413, 28)
        Me.LayoutControlItem15.Text = "Account/Book:"
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem35
        '
        Me.LayoutControlItem35.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem35.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem35.Control = Me.CMB_MENUS
        Me.LayoutControlItem35.Location = New System.Drawing.Point(0, 140)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(413, 28)
        Me.LayoutControlItem35.Text = "Menu:"
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem34
        '
        Me.LayoutControlItem34.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem34.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem34.Control = Me.CMB_HASTE
        Me.LayoutControlItem34.CustomizationFormText = "Haste:"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(708, 112)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(407, 28)
        Me.LayoutControlItem34.Text = "Haste:"
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.cmbchkCity
        Me.LayoutControlItem10.CustomizationFormText = "City:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(413, 112)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(295, 28)
        Me.LayoutControlItem10.Text = "City:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(136, 17)
        '
        'LAYITM_COMM_MODE
        '
        Me.LAYITM_COMM_MODE.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LAYITM_COMM_MODE.AppearanceItemCaption.Options.UseFont = True
        Me.LAYITM_COMM_MODE.Control = Me.CMB_COMM_MODE
        Me.LAYITM_COMM_MODE.CustomizationFormText = "Comm. Mode:"
        Me.LAYITM_COMM_MODE.Location = New System.Drawing.Point(413, 168)
        Me.LAYITM_COMM_MODE.Name = "LAYITM_COMM_MODE"
        Me.LAYITM_COMM_MODE.Size = New System.Drawing.Size(295, 28)
        Me.LAYITM_COMM_MODE.Text = "Commission mode:"
        Me.LAYITM_COMM_MODE.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem32
        '
        Me.LayoutControlItem32.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem32.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem32.Control = Me.TXT_SIDEDAYS
        Me.LayoutControlItem32.CustomizationFormText = "Side Days:"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(708, 168)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem32.Text = "Side days:"
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.CMB_YEAR
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(234, 28)
        Me.LayoutControlItem8.Text = "Year:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.cmbReportType
        Me.LayoutControlItem17.Location = New System.Drawing.Point(709, 28)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(406, 28)
        Me.LayoutControlItem17.Text = "Report Type:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.togleRecdDate
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 57)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(234, 26)
        Me.LayoutControlItem2.Text = "Received date-wise"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem29
        '
        Me.LayoutControlItem29.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem29.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem29.Control = Me.togleDetails
        Me.LayoutControlItem29.Location = New System.Drawing.Point(234, 57)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(245, 26)
        Me.LayoutControlItem29.Text = "Pay/Rec. details"
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        '
        'LayoutControlItem28
        '
        Me.LayoutControlItem28.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem28.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem28.Control = Me.CMB_FILTER
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(709, 0)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(406, 28)
        Me.LayoutControlItem28.Text = "Filter:"
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.cmbchkSalesMan
        Me.LayoutControlItem11.CustomizationFormText = "Book:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(708, 84)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(407, 28)
        Me.LayoutControlItem11.Text = "Sales man:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.cmbchkArea
        Me.LayoutControlItem12.CustomizationFormText = "Area:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(708, 140)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(407, 28)
        Me.LayoutControlItem12.Text = "Area:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem19.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem19.Control = Me.cmbchkState
        Me.LayoutControlItem19.CustomizationFormText = "State:"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(413, 140)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(295, 28)
        Me.LayoutControlItem19.Text = "State:"
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(136, 17)
        '
        'LAYITM_DOC_BY
        '
        Me.LAYITM_DOC_BY.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LAYITM_DOC_BY.AppearanceItemCaption.Options.UseFont = True
        Me.LAYITM_DOC_BY.Control = Me.CMB_DOC_BY
        Me.LAYITM_DOC_BY.CustomizationFormText = "Document By:"
        Me.LAYITM_DOC_BY.Location = New System.Drawing.Point(413, 196)
        Me.LAYITM_DOC_BY.Name = "LAYITM_DOC_BY"
        Me.LAYITM_DOC_BY.Size = New System.Drawing.Size(295, 28)
        Me.LAYITM_DOC_BY.Text = "Document by:"
        Me.LAYITM_DOC_BY.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem31
        '
        Me.LayoutControlItem31.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem31.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem31.Control = Me.TXT_INT_PERC
        Me.LayoutControlItem31.CustomizationFormText = "Interest %:"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(708, 196)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(204, 28)
        Me.LayoutControlItem31.Text = "Interest %:"
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(136, 17)
        '
        'LAYITM_COMM_WPAY
        '
        Me.LAYITM_COMM_WPAY.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LAYITM_COMM_WPAY.AppearanceItemCaption.Options.UseFont = True
        Me.LAYITM_COMM_WPAY.Control = Me.CMB_COMM_WPAY
        Me.LAYITM_COMM_WPAY.CustomizationFormText = "Comm while Pay:"
        Me.LAYITM_COMM_WPAY.Location = New System.Drawing.Point(413, 224)
        Me.LAYITM_COMM_WPAY.Name = "LAYITM_COMM_WPAY"
        Me.LAYITM_COMM_WPAY.Size = New System.Drawing.Size(295, 28)
        Me.LAYITM_COMM_WPAY.Text = "Comm while payment:"
        Me.LAYITM_COMM_WPAY.TextSize = New System.Drawing.Size(136, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(912, 196)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(203, 28)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.TXT_REP_TITLE
        Me.LayoutControlItem18.CustomizationFormText = "Report Title:"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(413, 252)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(295, 28)
        Me.LayoutControlItem18.Text = "Report title:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem38
        '
        Me.LayoutControlItem38.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem38.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem38.Control = Me.chkCmbMsmeType
        Me.LayoutControlItem38.Location = New System.Drawing.Point(479, 28)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(230, 28)
        Me.LayoutControlItem38.Text = "MSME type:"
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem41
        '
        Me.LayoutControlItem41.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem41.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem41.Control = Me.chkCmbBusinessType
        Me.LayoutControlItem41.Location = New System.Drawing.Point(708, 224)
        Me.LayoutControlItem41.Name = "LayoutControlItem41"
        Me.LayoutControlItem41.Size = New System.Drawing.Size(407, 28)
        Me.LayoutControlItem41.Text = "Business type:"
        Me.LayoutControlItem41.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.CMB_LAY_OUT
        Me.LayoutControlItem7.CustomizationFormText = "Layout:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(708, 252)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(407, 28)
        Me.LayoutControlItem7.Text = "Layout:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.cmbchkAgent
        Me.LayoutControlItem9.CustomizationFormText = "Agent:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 252)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(413, 28)
        Me.LayoutControlItem9.Text = "Agent:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem36
        '
        Me.LayoutControlItem36.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem36.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem36.Control = Me.CHK_DELIVRYTO
        Me.LayoutControlItem36.Location = New System.Drawing.Point(0, 224)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(413, 28)
        Me.LayoutControlItem36.Text = "Delivery to:"
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem42
        '
        Me.LayoutControlItem42.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem42.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem42.Control = Me.cmbchkPartyGroup
        Me.LayoutControlItem42.Location = New System.Drawing.Point(0, 168)
        Me.LayoutControlItem42.Name = "LayoutControlItem42"
        Me.LayoutControlItem42.Size = New System.Drawing.Size(413, 28)
        Me.LayoutControlItem42.Text = "Party main group:"
        Me.LayoutControlItem42.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.cmbchkParty
        Me.LayoutControlItem1.CustomizationFormText = "Party:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 196)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(413, 28)
        Me.LayoutControlItem1.Text = "Party:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(136, 17)
        '
        'LayoutControlItem33
        '
        Me.LayoutControlItem33.Control = Me.togleMSMEday
        Me.LayoutControlItem33.Location = New System.Drawing.Point(479, 57)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(229, 26)
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem33.TextVisible = False
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.CKD_CMB_COMP
        Me.LayoutControlItem16.CustomizationFormText = "Company:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(413, 28)
        Me.LayoutControlItem16.Text = "Company:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(136, 17)
        '
        'SimpleSeparator3
        '
        Me.SimpleSeparator3.AllowHotTrack = False
        Me.SimpleSeparator3.Location = New System.Drawing.Point(0, 83)
        Me.SimpleSeparator3.Name = "SimpleSeparator3"
        Me.SimpleSeparator3.Size = New System.Drawing.Size(1115, 1)
        '
        'SimpleSeparator4
        '
        Me.SimpleSeparator4.AllowHotTrack = False
        Me.SimpleSeparator4.Location = New System.Drawing.Point(0, 56)
        Me.SimpleSeparator4.Name = "SimpleSeparator4"
        Me.SimpleSeparator4.Size = New System.Drawing.Size(1115, 1)
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_CTRL.Location = New System.Drawing.Point(0, 0)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.XtraTabPage1
        Me.TAB_CTRL.Size = New System.Drawing.Size(1125, 483)
        Me.TAB_CTRL.TabIndex = 5
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        Me.TAB_CTRL.Transition.AllowTransition = DevExpress.Utils.DefaultBoolean.[False]
        Me.TAB_CTRL.Transition.TransitionType = ZoomTransition1
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.layoutMainCtrl)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1123, 458)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl1)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1123, 458)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.BtnBack)
        Me.LayoutControl1.Controls.Add(Me.SASPREVIEW)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.Root
        Me.LayoutControl1.Size = New System.Drawing.Size(1123, 458)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BtnBack
        '
        Me.BtnBack.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBack.Appearance.Options.UseFont = True
        Me.BtnBack.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnBack.AppearanceDisabled.Options.UseFont = True
        Me.BtnBack.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnBack.AppearanceHovered.Options.UseFont = True
        Me.BtnBack.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnBack.AppearancePressed.Options.UseFont = True
        Me.BtnBack.Location = New System.Drawing.Point(982, 430)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[True]
        Me.BtnBack.Size = New System.Drawing.Size(135, 22)
        Me.BtnBack.StyleController = Me.LayoutControl1
        Me.BtnBack.TabIndex = 6
        Me.BtnBack.Text = "Back [Esc]"
        '
        'SASPREVIEW
        '
        Me.SASPREVIEW.Location = New System.Drawing.Point(6, 6)
        Me.SASPREVIEW.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SASPREVIEW.Name = "SASPREVIEW"
        Me.SASPREVIEW.Size = New System.Drawing.Size(1111, 420)
        Me.SASPREVIEW.TabIndex = 5
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem37, Me.LayoutControlItem27, Me.EmptySpaceItem4})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.Size = New System.Drawing.Size(1123, 458)
        Me.Root.TextVisible = False
        '
        'LayoutControlItem37
        '
        Me.LayoutControlItem37.Control = Me.SASPREVIEW
        Me.LayoutControlItem37.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(1115, 424)
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem37.TextVisible = False
        '
        'LayoutControlItem27
        '
        Me.LayoutControlItem27.Control = Me.BtnBack
        Me.LayoutControlItem27.Location = New System.Drawing.Point(976, 424)
        Me.LayoutControlItem27.MaxSize = New System.Drawing.Size(139, 26)
        Me.LayoutControlItem27.MinSize = New System.Drawing.Size(139, 26)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(139, 26)
        Me.LayoutControlItem27.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem27.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 424)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(976, 26)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'TXT_PENDING_DAYS
        '
        Me.TXT_PENDING_DAYS.EditValue = "0"
        Me.TXT_PENDING_DAYS.EnterMoveNextControl = True
        Me.TXT_PENDING_DAYS.Location = New System.Drawing.Point(1057, 174)
        Me.TXT_PENDING_DAYS.Name = "TXT_PENDING_DAYS"
        Me.TXT_PENDING_DAYS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_PENDING_DAYS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_PENDING_DAYS.Properties.DisplayFormat.FormatString = "f0"
        Me.TXT_PENDING_DAYS.Properties.EditFormat.FormatString = "f0"
        Me.TXT_PENDING_DAYS.Properties.Mask.EditMask = "f0"
        Me.TXT_PENDING_DAYS.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PENDING_DAYS.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PENDING_DAYS.Size = New System.Drawing.Size(60, 24)
        Me.TXT_PENDING_DAYS.StyleController = Me.layoutMainCtrl
        Me.TXT_PENDING_DAYS.TabIndex = 39
        '
        'LayoutControlItem43
        '
        Me.LayoutControlItem43.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem43.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem43.Control = Me.TXT_PENDING_DAYS
        Me.LayoutControlItem43.Location = New System.Drawing.Point(912, 168)
        Me.LayoutControlItem43.Name = "LayoutControlItem43"
        Me.LayoutControlItem43.Size = New System.Drawing.Size(203, 28)
        Me.LayoutControlItem43.Text = "Days>="
        Me.LayoutControlItem43.TextSize = New System.Drawing.Size(136, 17)
        '
        'xtraPartyPendlst
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1125, 483)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraPartyPendlst.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraPartyPendlst"
        Me.ShowInTaskbar = False
        Me.Text = "pendinglst"
        CType(Me.styctrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMainCtrl.ResumeLayout(False)
        CType(Me.togleMSMEday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkPartyGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCmbBusinessType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCmbMsmeType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbReportType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_YEAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DELIVRYTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MENUS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_HASTE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SIDEDAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INT_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AC_GROUPS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DOC_BY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMM_WPAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMM_MODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FILTER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COND_TEXT2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_OPERATR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COND_TEXT1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaysTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaysFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkSalesMan.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CKD_CMB_COMP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkAgent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAY_OUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkArea.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbchkParty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.togleRecdDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.togleDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.togleDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.togleUnadjusted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYITM_COMM_MODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYITM_DOC_BY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYITM_COMM_WPAY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleSeparator4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PENDING_DAYS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem43, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
