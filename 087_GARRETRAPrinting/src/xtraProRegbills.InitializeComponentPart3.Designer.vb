Partial Public Class xtraProRegbills
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.cmbAccount.TabIndex = 14
        '
        'CHK_ENTRY_DT
        '
        Me.CHK_ENTRY_DT.EnterMoveNextControl = True
        Me.CHK_ENTRY_DT.Location = New System.Drawing.Point(13, 58)
        Me.CHK_ENTRY_DT.MenuManager = Me.pBarManger
        Me.CHK_ENTRY_DT.Name = "CHK_ENTRY_DT"
        Me.CHK_ENTRY_DT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_ENTRY_DT.Properties.Appearance.Options.UseFont = True
        Me.CHK_ENTRY_DT.Properties.Caption = "Entry datewise"
        Me.CHK_ENTRY_DT.Size = New System.Drawing.Size(231, 20)
        Me.CHK_ENTRY_DT.StyleController = Me.layoutMainCtrl
        Me.CHK_ENTRY_DT.TabIndex = 25
        '
        'CHK_CMB_SMAN
        '
        Me.CHK_CMB_SMAN.EnterMoveNextControl = True
        Me.CHK_CMB_SMAN.Location = New System.Drawing.Point(144, 238)
        Me.CHK_CMB_SMAN.Name = "CHK_CMB_SMAN"
        Me.CHK_CMB_SMAN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_SMAN.Properties.Appearance.Options.UseFont = True
        Me.CHK_CMB_SMAN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_SMAN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_CMB_SMAN.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_SMAN.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CHK_CMB_SMAN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_SMAN.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_CMB_SMAN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_SMAN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_CMB_SMAN.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHK_CMB_SMAN.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.CHK_CMB_SMAN.Size = New System.Drawing.Size(400, 22)
        Me.CHK_CMB_SMAN.StyleController = Me.layoutMainCtrl
        Me.CHK_CMB_SMAN.TabIndex = 6
        '
        'btnPrint
        '
        Me.btnPrint.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Appearance.Options.UseFont = True
        Me.btnPrint.Location = New System.Drawing.Point(699, 428)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(86, 22)
        Me.btnPrint.StyleController = Me.layoutMainCtrl
        Me.btnPrint.TabIndex = 8
        Me.btnPrint.Text = "Print [Ctrl+P]"
        '
        'CHK_CMB_PRODCT
        '
        Me.CHK_CMB_PRODCT.EnterMoveNextControl = True
        Me.CHK_CMB_PRODCT.Location = New System.Drawing.Point(144, 134)
        Me.CHK_CMB_PRODCT.Name = "CHK_CMB_PRODCT"
        Me.CHK_CMB_PRODCT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_PRODCT.Properties.Appearance.Options.UseFont = True
        Me.CHK_CMB_PRODCT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_PRODCT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CHK_CMB_PRODCT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_PRODCT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CHK_CMB_PRODCT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_PRODCT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CHK_CMB_PRODCT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CMB_PRODCT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CHK_CMB_PRODCT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CHK_CMB_PRODCT.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.CHK_CMB_PRODCT.Size = New System.Drawing.Size(150, 22)
        Me.CHK_CMB_PRODCT.StyleController = Me.layoutMainCtrl
        Me.CHK_CMB_PRODCT.TabIndex = 6
        '
        'TXT_REP_TITLE
        '
        Me.TXT_REP_TITLE.Location = New System.Drawing.Point(679, 238)
        Me.TXT_REP_TITLE.Name = "TXT_REP_TITLE"
        Me.TXT_REP_TITLE.Size = New System.Drawing.Size(381, 20)
        Me.TXT_REP_TITLE.StyleController = Me.layoutMainCtrl
        Me.TXT_REP_TITLE.TabIndex = 24
        '
        'CMB_COND_OPERATR
        '
        Me.CMB_COND_OPERATR.EnterMoveNextControl = True
        Me.CMB_COND_OPERATR.Location = New System.Drawing.Point(306, 264)
        Me.CMB_COND_OPERATR.Name = "CMB_COND_OPERATR"
        Me.CMB_COND_OPERATR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_OPERATR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_OPERATR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_OPERATR.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.CMB_COND_OPERATR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_OPERATR.Size = New System.Drawing.Size(50, 22)
        Me.CMB_COND_OPERATR.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_OPERATR.TabIndex = 23
        '
        'cmbSortType
        '
        Me.cmbSortType.EnterMoveNextControl = True
        Me.cmbSortType.Location = New System.Drawing.Point(965, 264)
        Me.cmbSortType.Name = "cmbSortType"
        Me.cmbSortType.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortType.Properties.Appearance.Options.UseFont = True
        Me.cmbSortType.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortType.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbSortType.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortType.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbSortType.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortType.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbSortType.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortType.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbSortType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSortType.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.cmbSortType.Properties.Items.AddRange(New Object() {"Ascending", "Descending"})
        Me.cmbSortType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSortType.Size = New System.Drawing.Size(95, 22)
        Me.cmbSortType.StyleController = Me.layoutMainCtrl
        Me.cmbSortType.TabIndex = 23
        '
        'cmbSortCols
        '
        Me.cmbSortCols.EnterMoveNextControl = True
        Me.cmbSortCols.Location = New System.Drawing.Point(851, 264)
        Me.cmbSortCols.Name = "cmbSortCols"
        Me.cmbSortCols.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortCols.Properties.Appearance.Options.UseFont = True
        Me.cmbSortCols.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortCols.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbSortCols.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortCols.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbSortCols.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortCols.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbSortCols.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSortCols.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbSortCols.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSortCols.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.cmbSortCols.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSortCols.Size = New System.Drawing.Size(110, 22)
        Me.cmbSortCols.StyleController = Me.layoutMainCtrl
        Me.cmbSortCols.TabIndex = 24
        '
        'TXT_COND_TEXT2
        '
        Me.TXT_COND_TEXT2.EnterMoveNextControl = True
        Me.TXT_COND_TEXT2.Location = New System.Drawing.Point(599, 264)
        Me.TXT_COND_TEXT2.MenuManager = Me.pBarManger
        Me.TXT_COND_TEXT2.Name = "TXT_COND_TEXT2"
        Me.TXT_COND_TEXT2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_COND_TEXT2.Properties.Appearance.Options.UseFont = True
        Me.TXT_COND_TEXT2.Size = New System.Drawing.Size(117, 22)
        Me.TXT_COND_TEXT2.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT2.TabIndex = 23
        '
        'CMB_COND_FLDS2
        '
        Me.CMB_COND_FLDS2.EnterMoveNextControl = True
        Me.CMB_COND_FLDS2.Location = New System.Drawing.Point(491, 264)
        Me.CMB_COND_FLDS2.Name = "CMB_COND_FLDS2"
        Me.CMB_COND_FLDS2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_FLDS2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.CMB_COND_FLDS2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_FLDS2.Size = New System.Drawing.Size(50, 22)
        Me.CMB_COND_FLDS2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS2.TabIndex = 21
        '
        'TXT_COND_TEXT1
        '
        Me.TXT_COND_TEXT1.EnterMoveNextControl = True
        Me.TXT_COND_TEXT1.Location = New System.Drawing.Point(252, 264)
        Me.TXT_COND_TEXT1.MenuManager = Me.pBarManger
        Me.TXT_COND_TEXT1.Name = "TXT_COND_TEXT1"
        Me.TXT_COND_TEXT1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_COND_TEXT1.Properties.Appearance.Options.UseFont = True
        Me.TXT_COND_TEXT1.Size = New System.Drawing.Size(50, 22)
        Me.TXT_COND_TEXT1.StyleController = Me.layoutMainCtrl
        Me.TXT_COND_TEXT1.TabIndex = 17
        '
        'CMB_COND_TYPE1
        '
        Me.CMB_COND_TYPE1.EnterMoveNextControl = True
        Me.CMB_COND_TYPE1.Location = New System.Drawing.Point(198, 264)
        Me.CMB_COND_TYPE1.Name = "CMB_COND_TYPE1"
        Me.CMB_COND_TYPE1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_TYPE1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.CMB_COND_TYPE1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_TYPE1.Size = New System.Drawing.Size(50, 22)
        Me.CMB_COND_TYPE1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE1.TabIndex = 16
        '
        'cmbParty
        '
        Me.cmbParty.EnterMoveNextControl = True
        Me.cmbParty.Location = New System.Drawing.Point(679, 160)
        Me.cmbParty.Name = "cmbParty"
        Me.cmbParty.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParty.Properties.Appearance.Options.UseFont = True
        Me.cmbParty.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParty.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbParty.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParty.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbParty.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParty.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbParty.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParty.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbParty.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbParty.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.cmbParty.Size = New System.Drawing.Size(289, 22)
        Me.cmbParty.StyleController = Me.layoutMainCtrl
        Me.cmbParty.TabIndex = 13
        '
        'mskTodt
        '
        Me.mskTodt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mskTodt.Location = New System.Drawing.Point(379, 34)
        Me.mskTodt.Mask = "00/00/0000"
        Me.mskTodt.Name = "mskTodt"
        Me.mskTodt.Size = New System.Drawing.Size(100, 20)
        Me.mskTodt.TabIndex = 11
        Me.mskTodt.ValidatingType = GetType(Date)
        '
        'mskfrmDt
        '
        Me.mskfrmDt.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.mskfrmDt.Location = New System.Drawing.Point(144, 34)
        Me.mskfrmDt.Mask = "00/00/0000"
        Me.mskfrmDt.Name = "mskfrmDt"
        Me.mskfrmDt.Size = New System.Drawing.Size(100, 20)
        Me.mskfrmDt.TabIndex = 10
        Me.mskfrmDt.ValidatingType = GetType(Date)
        '
        'CMB_LAY_OUT
        '
        Me.CMB_LAY_OUT.EnterMoveNextControl = True
        Me.CMB_LAY_OUT.Location = New System.Drawing.Point(144, 212)
        Me.CMB_LAY_OUT.MenuManager = Me.pBarManger
        Me.CMB_LAY_OUT.Name = "CMB_LAY_OUT"
        Me.CMB_LAY_OUT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.Appearance.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_LAY_OUT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_LAY_OUT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_LAY_OUT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_LAY_OUT.Size = New System.Drawing.Size(400, 22)
        Me.CMB_LAY_OUT.StyleController = Me.layoutMainCtrl
        Me.CMB_LAY_OUT.TabIndex = 9
        '
        'btnPreview
        '
        Me.btnPreview.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreview.Appearance.Options.UseFont = True
        Me.btnPreview.Location = New System.Drawing.Point(789, 428)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(84, 22)
        Me.btnPreview.StyleController = Me.layoutMainCtrl
        Me.btnPreview.TabIndex = 7
        Me.btnPreview.Text = "Preview [F5]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(877, 428)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(189, 22)
        Me.btnClose.StyleController = Me.layoutMainCtrl
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close [F9]"
        '
        'cmbCompany
        '
        Me.cmbCompany.EnterMoveNextControl = True
        Me.cmbCompany.Location = New System.Drawing.Point(144, 82)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.Appearance.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbCompany.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompany.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbCompany.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCompany.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.cmbCompany.Size = New System.Drawing.Size(400, 22)
        Me.cmbCompany.StyleController = Me.layoutMainCtrl
        Me.cmbCompany.TabIndex = 5
        '
        'cmbBook
        '
        Me.cmbBook.EnterMoveNextControl = True
        Me.cmbBook.Location = New System.Drawing.Point(144, 108)
        Me.cmbBook.Name = "cmbBook"
        Me.cmbBook.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBook.Properties.Appearance.Options.UseFont = True
        Me.cmbBook.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBook.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbBook.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBook.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbBook.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBook.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbBook.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBook.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbBook.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBook.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.cmbBook.Size = New System.Drawing.Size(400, 22)
        Me.cmbBook.StyleController = Me.layoutMainCtrl
        Me.cmbBook.TabIndex = 4
        '
        'CMB_COND_FLDS1
        '
        Me.CMB_COND_FLDS1.EnterMoveNextControl = True
        Me.CMB_COND_FLDS1.Location = New System.Drawing.Point(144, 264)
        Me.CMB_COND_FLDS1.Name = "CMB_COND_FLDS1"
        Me.CMB_COND_FLDS1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_FLDS1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_FLDS1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_FLDS1.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.CMB_COND_FLDS1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_FLDS1.Size = New System.Drawing.Size(50, 22)
        Me.CMB_COND_FLDS1.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_FLDS1.TabIndex = 15
        '
        'CMB_COND_TYPE2
        '
        Me.CMB_COND_TYPE2.EnterMoveNextControl = True
        Me.CMB_COND_TYPE2.Location = New System.Drawing.Point(545, 264)
        Me.CMB_COND_TYPE2.Name = "CMB_COND_TYPE2"
        Me.CMB_COND_TYPE2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.Appearance.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COND_TYPE2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COND_TYPE2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COND_TYPE2.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Down), System.Windows.Forms.Keys))
        Me.CMB_COND_TYPE2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COND_TYPE2.Size = New System.Drawing.Size(50, 22)
        Me.CMB_COND_TYPE2.StyleController = Me.layoutMainCtrl
        Me.CMB_COND_TYPE2.TabIndex = 22
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "Root"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem4, Me.EmptySpaceItem1, Me.loutGrpFilers, Me.LayoutControlItem5, Me.LayoutControlItem3, Me.LayoutControlItem21})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1073, 457)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.btnPreview
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(782, 421)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(88, 26)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 421)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(692, 26)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'loutGrpFilers
        '
        Me.loutGrpFilers.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.loutGrpFilers.AppearanceGroup.Options.UseFont = True
        Me.loutGrpFilers.CustomizationFormText = "Filters"
        Me.loutGrpFilers.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem18, Me.LayoutControlItem19, Me.LayoutControlItem20, Me.LayoutControlItem9, Me.LayoutControlItem11, Me.LayoutControlItem15, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem23, Me.LayoutControlItem1, Me.LayoutControlItem29, Me.LayoutControlItem30, Me.LayoutControlItem31, Me.LayoutControlItem2, Me.LayoutControlItem27, Me.LayoutControlItem33, Me.LayoutControlItem17, Me.LayoutControlItem26, Me.LayoutControlItem32, Me.LayoutControlItem25, Me.LayoutControlItem34, Me.LayoutControlItem10, Me.LayoutControlItem37, Me.LayoutControlItem24, Me.LayoutControlItem16, Me.LayoutControlItem6, Me.LayoutControlItem35, Me.LayoutControlItem36, Me.LayoutControlItem22, Me.LayoutControlItem38, Me.layoutItmEntryDate, Me.LayoutControlItem28, Me.LayoutControlItem39})
        Me.loutGrpFilers.Location = New System.Drawing.Point(0, 0)
        Me.loutGrpFilers.Name = "loutGrpFilers"
        Me.loutGrpFilers.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.loutGrpFilers.Size = New System.Drawing.Size(1063, 289)
        Me.loutGrpFilers.Text = "Filters"
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.CMB_COND_FLDS2
        Me.LayoutControlItem18.CustomizationFormText = "Condition 2"
        Me.LayoutControlItem18.Location = New System.Drawing.Point(347, 230)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(185, 26)
        Me.LayoutControlItem18.Text = "Condition 2"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(128, 16)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.CMB_COND_TYPE2
        Me.LayoutControlItem19.CustomizationFormText = "LayoutControlItem19"
        Me.LayoutControlItem19.Location = New System.Drawing.Point(532, 230)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem19.TextVisible = False
        '
        'LayoutControlItem20
        '
        Me.LayoutControlItem20.Control = Me.TXT_COND_TEXT2
        Me.LayoutControlItem20.CustomizationFormText = "LayoutControlItem20"
        Me.LayoutControlItem20.Location = New System.Drawing.Point(586, 230)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(121, 26)
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem9.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem9.Control = Me.cmbSortCols
        Me.LayoutControlItem9.CustomizationFormText = "Sort On:"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(707, 230)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(245, 26)
        Me.LayoutControlItem9.Text = "Sort On:"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(128, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.cmbSortType
        Me.LayoutControlItem11.CustomizationFormText = "LayoutControlItem11"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(952, 230)
        Me.LayoutControlItem11.MaxSize = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(99, 26)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.CMB_COND_OPERATR
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(293, 230)
    End Sub

End Class
