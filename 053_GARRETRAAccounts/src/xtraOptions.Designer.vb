<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraOptions))
        Me.TABCTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TPG_GROUPCHG = New DevExpress.XtraTab.XtraTabPage()
        Me.PBAR_GRP = New DevExpress.XtraEditors.ProgressBarControl()
        Me.CMB_NGRP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_NGRP_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_GRP_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_O_GRP = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_GRP_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_O_GRPTYPE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TPG_ADJJRNL = New DevExpress.XtraTab.XtraTabPage()
        Me.TXT_JV_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.PBAR_JV = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_JRNL_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_JRNL_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_JRNL_AC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.FLX_JOURNAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TABCTRL.SuspendLayout()
        Me.TPG_GROUPCHG.SuspendLayout()
        CType(Me.PBAR_GRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_NGRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_NGRP_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_O_GRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_O_GRPTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TPG_ADJJRNL.SuspendLayout()
        CType(Me.TXT_JV_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR_JV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_JRNL_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_JOURNAL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TABCTRL
        '
        Me.TABCTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TABCTRL.Appearance.Options.UseFont = True
        Me.TABCTRL.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL.AppearancePage.Header.Options.UseFont = True
        Me.TABCTRL.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TABCTRL.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TABCTRL.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TABCTRL.AppearancePage.PageClient.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TABCTRL.AppearancePage.PageClient.Options.UseFont = True
        Me.TABCTRL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TABCTRL.Location = New System.Drawing.Point(0, 0)
        Me.TABCTRL.Name = "TABCTRL"
        Me.TABCTRL.SelectedTabPage = Me.TPG_GROUPCHG
        Me.TABCTRL.Size = New System.Drawing.Size(632, 402)
        Me.TABCTRL.TabIndex = 0
        Me.TABCTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TPG_GROUPCHG, Me.TPG_ADJJRNL})
        '
        'TPG_GROUPCHG
        '
        Me.TPG_GROUPCHG.Controls.Add(Me.PBAR_GRP)
        Me.TPG_GROUPCHG.Controls.Add(Me.CMB_NGRP)
        Me.TPG_GROUPCHG.Controls.Add(Me.LabelControl4)
        Me.TPG_GROUPCHG.Controls.Add(Me.CMB_NGRP_TYPE)
        Me.TPG_GROUPCHG.Controls.Add(Me.LabelControl3)
        Me.TPG_GROUPCHG.Controls.Add(Me.BTN_GRP_SAVE)
        Me.TPG_GROUPCHG.Controls.Add(Me.TXT_O_GRP)
        Me.TPG_GROUPCHG.Controls.Add(Me.BTN_GRP_CANCEL)
        Me.TPG_GROUPCHG.Controls.Add(Me.LabelControl2)
        Me.TPG_GROUPCHG.Controls.Add(Me.TXT_O_GRPTYPE)
        Me.TPG_GROUPCHG.Controls.Add(Me.LabelControl1)
        Me.TPG_GROUPCHG.Name = "TPG_GROUPCHG"
        Me.TPG_GROUPCHG.Size = New System.Drawing.Size(626, 371)
        Me.TPG_GROUPCHG.Text = "Change Account Group"
        '
        'PBAR_GRP
        '
        Me.PBAR_GRP.Location = New System.Drawing.Point(13, 343)
        Me.PBAR_GRP.Name = "PBAR_GRP"
        Me.PBAR_GRP.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR_GRP.Properties.ShowTitle = True
        Me.PBAR_GRP.Properties.Step = 1
        Me.PBAR_GRP.Size = New System.Drawing.Size(366, 18)
        Me.PBAR_GRP.TabIndex = 16
        '
        'CMB_NGRP
        '
        Me.CMB_NGRP.EnterMoveNextControl = True
        Me.CMB_NGRP.Location = New System.Drawing.Point(148, 103)
        Me.CMB_NGRP.Name = "CMB_NGRP"
        Me.CMB_NGRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP.Properties.Appearance.Options.UseFont = True
        Me.CMB_NGRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_NGRP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_NGRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_NGRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_NGRP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_NGRP.Properties.Items.AddRange(New Object() {"TRADING ACCOUNT", "PROFIT & LOSS ACCOUNT", "BALANCE SHEET"})
        Me.CMB_NGRP.Size = New System.Drawing.Size(468, 22)
        Me.CMB_NGRP.TabIndex = 5
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(13, 106)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(39, 16)
        Me.LabelControl4.TabIndex = 14
        Me.LabelControl4.Text = "Group:"
        '
        'CMB_NGRP_TYPE
        '
        Me.CMB_NGRP_TYPE.EnterMoveNextControl = True
        Me.CMB_NGRP_TYPE.Location = New System.Drawing.Point(148, 78)
        Me.CMB_NGRP_TYPE.Name = "CMB_NGRP_TYPE"
        Me.CMB_NGRP_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_NGRP_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_NGRP_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_NGRP_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_NGRP_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_NGRP_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_NGRP_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_NGRP_TYPE.Properties.Items.AddRange(New Object() {"TRADING ACCOUNT", "PROFIT & LOSS ACCOUNT", "BALANCE SHEET"})
        Me.CMB_NGRP_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_NGRP_TYPE.Size = New System.Drawing.Size(468, 22)
        Me.CMB_NGRP_TYPE.TabIndex = 4
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(13, 82)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(71, 16)
        Me.LabelControl3.TabIndex = 12
        Me.LabelControl3.Text = "Group Type:"
        '
        'BTN_GRP_SAVE
        '
        Me.BTN_GRP_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_GRP_SAVE.Appearance.Options.UseFont = True
        Me.BTN_GRP_SAVE.Location = New System.Drawing.Point(385, 341)
        Me.BTN_GRP_SAVE.Name = "BTN_GRP_SAVE"
        Me.BTN_GRP_SAVE.Size = New System.Drawing.Size(116, 23)
        Me.BTN_GRP_SAVE.TabIndex = 4
        Me.BTN_GRP_SAVE.Text = "Save [Ctrl+S]"
        '
        'TXT_O_GRP
        '
        Me.TXT_O_GRP.EnterMoveNextControl = True
        Me.TXT_O_GRP.Location = New System.Drawing.Point(148, 36)
        Me.TXT_O_GRP.Name = "TXT_O_GRP"
        Me.TXT_O_GRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRP.Properties.Appearance.Options.UseFont = True
        Me.TXT_O_GRP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_O_GRP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRP.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_O_GRP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_O_GRP.Properties.ReadOnly = True
        Me.TXT_O_GRP.Size = New System.Drawing.Size(468, 22)
        Me.TXT_O_GRP.TabIndex = 2
        Me.TXT_O_GRP.TabStop = False
        '
        'BTN_GRP_CANCEL
        '
        Me.BTN_GRP_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_GRP_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_GRP_CANCEL.Location = New System.Drawing.Point(506, 341)
        Me.BTN_GRP_CANCEL.Name = "BTN_GRP_CANCEL"
        Me.BTN_GRP_CANCEL.Size = New System.Drawing.Size(116, 23)
        Me.BTN_GRP_CANCEL.TabIndex = 5
        Me.BTN_GRP_CANCEL.Text = "Cancel [Esc]"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(13, 39)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(86, 16)
        Me.LabelControl2.TabIndex = 10
        Me.LabelControl2.Text = "Current Group:"
        '
        'TXT_O_GRPTYPE
        '
        Me.TXT_O_GRPTYPE.EnterMoveNextControl = True
        Me.TXT_O_GRPTYPE.Location = New System.Drawing.Point(148, 11)
        Me.TXT_O_GRPTYPE.Name = "TXT_O_GRPTYPE"
        Me.TXT_O_GRPTYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRPTYPE.Properties.Appearance.Options.UseFont = True
        Me.TXT_O_GRPTYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRPTYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_O_GRPTYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRPTYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_O_GRPTYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_O_GRPTYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_O_GRPTYPE.Properties.ReadOnly = True
        Me.TXT_O_GRPTYPE.Size = New System.Drawing.Size(468, 22)
        Me.TXT_O_GRPTYPE.TabIndex = 1
        Me.TXT_O_GRPTYPE.TabStop = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(13, 14)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(118, 16)
        Me.LabelControl1.TabIndex = 8
        Me.LabelControl1.Text = "Current Group Type:"
        '
        'TPG_ADJJRNL
        '
        Me.TPG_ADJJRNL.Controls.Add(Me.TXT_JV_DATE)
        Me.TPG_ADJJRNL.Controls.Add(Me.LabelControl6)
        Me.TPG_ADJJRNL.Controls.Add(Me.PBAR_JV)
        Me.TPG_ADJJRNL.Controls.Add(Me.BTN_JRNL_SAVE)
        Me.TPG_ADJJRNL.Controls.Add(Me.BTN_JRNL_CANCEL)
        Me.TPG_ADJJRNL.Controls.Add(Me.TXT_JRNL_AC)
        Me.TPG_ADJJRNL.Controls.Add(Me.LabelControl5)
        Me.TPG_ADJJRNL.Controls.Add(Me.FLX_JOURNAL)
        Me.TPG_ADJJRNL.Name = "TPG_ADJJRNL"
        Me.TPG_ADJJRNL.Size = New System.Drawing.Size(626, 371)
        Me.TPG_ADJJRNL.Text = "Journal Post"
        '
        'TXT_JV_DATE
        '
        Me.TXT_JV_DATE.AllowSpinLoop = False
        Me.TXT_JV_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_JV_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_JV_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_JV_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_JV_DATE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_JV_DATE.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_JV_DATE.DropDownFormAlign = C1.Win.C1Input.DropDownFormAlignmentEnum.Right
        Me.TXT_JV_DATE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_JV_DATE.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_JV_DATE.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_JV_DATE.Location = New System.Drawing.Point(46, 305)
        Me.TXT_JV_DATE.MaxLength = 10
        Me.TXT_JV_DATE.Name = "TXT_JV_DATE"
        Me.TXT_JV_DATE.Size = New System.Drawing.Size(120, 19)
        Me.TXT_JV_DATE.TabIndex = 1
        Me.TXT_JV_DATE.Tag = Nothing
        Me.TXT_JV_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(9, 307)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl6.TabIndex = 18
        Me.LabelControl6.Text = "Date:"
        '
        'PBAR_JV
        '
        Me.PBAR_JV.Location = New System.Drawing.Point(13, 343)
        Me.PBAR_JV.Name = "PBAR_JV"
        Me.PBAR_JV.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR_JV.Properties.ShowTitle = True
        Me.PBAR_JV.Properties.Step = 1
        Me.PBAR_JV.Size = New System.Drawing.Size(366, 18)
        Me.PBAR_JV.TabIndex = 17
        '
        'BTN_JRNL_SAVE
        '
        Me.BTN_JRNL_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_JRNL_SAVE.Appearance.Options.UseFont = True
        Me.BTN_JRNL_SAVE.Location = New System.Drawing.Point(385, 341)
        Me.BTN_JRNL_SAVE.Name = "BTN_JRNL_SAVE"
        Me.BTN_JRNL_SAVE.Size = New System.Drawing.Size(116, 23)
        Me.BTN_JRNL_SAVE.TabIndex = 3
        Me.BTN_JRNL_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_JRNL_CANCEL
        '
        Me.BTN_JRNL_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_JRNL_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_JRNL_CANCEL.Location = New System.Drawing.Point(506, 341)
        Me.BTN_JRNL_CANCEL.Name = "BTN_JRNL_CANCEL"
        Me.BTN_JRNL_CANCEL.Size = New System.Drawing.Size(116, 23)
        Me.BTN_JRNL_CANCEL.TabIndex = 4
        Me.BTN_JRNL_CANCEL.Text = "Cancel [Esc]"
        '
        'TXT_JRNL_AC
        '
        Me.TXT_JRNL_AC.EnterMoveNextControl = True
        Me.TXT_JRNL_AC.Location = New System.Drawing.Point(228, 304)
        Me.TXT_JRNL_AC.Name = "TXT_JRNL_AC"
        Me.TXT_JRNL_AC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_JRNL_AC.Properties.Appearance.Options.UseFont = True
        Me.TXT_JRNL_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_JRNL_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_JRNL_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_JRNL_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_JRNL_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_JRNL_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_JRNL_AC.Size = New System.Drawing.Size(394, 22)
        Me.TXT_JRNL_AC.TabIndex = 2
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(172, 307)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(50, 16)
        Me.LabelControl5.TabIndex = 10
        Me.LabelControl5.Text = "Account:"
        '
        'FLX_JOURNAL
        '
        Me.FLX_JOURNAL.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_JOURNAL.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.FLX_JOURNAL.AutoSearchDelay = 2.0R
        Me.FLX_JOURNAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_JOURNAL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_JOURNAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_JOURNAL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_JOURNAL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_JOURNAL.Location = New System.Drawing.Point(3, 3)
        Me.FLX_JOURNAL.Name = "FLX_JOURNAL"
        Me.FLX_JOURNAL.Rows.DefaultSize = 22
        Me.FLX_JOURNAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_JOURNAL.ShowCellLabels = True
        Me.FLX_JOURNAL.ShowCursor = True
        Me.FLX_JOURNAL.Size = New System.Drawing.Size(619, 292)
        Me.FLX_JOURNAL.StyleInfo = resources.GetString("FLX_JOURNAL.StyleInfo")
        Me.FLX_JOURNAL.TabIndex = 0
        Me.FLX_JOURNAL.TabStop = False
        Me.FLX_JOURNAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'xtraOptions
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 402)
        Me.Controls.Add(Me.TABCTRL)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraOptions"
        CType(Me.TABCTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TABCTRL.ResumeLayout(False)
        Me.TPG_GROUPCHG.ResumeLayout(False)
        Me.TPG_GROUPCHG.PerformLayout()
        CType(Me.PBAR_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_NGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_NGRP_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_O_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_O_GRPTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TPG_ADJJRNL.ResumeLayout(False)
        Me.TPG_ADJJRNL.PerformLayout()
        CType(Me.TXT_JV_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR_JV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_JRNL_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_JOURNAL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TABCTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TPG_GROUPCHG As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TPG_ADJJRNL As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BTN_GRP_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_GRP_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX_JOURNAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TXT_O_GRP As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_O_GRPTYPE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_NGRP_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CMB_NGRP As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PBAR_GRP As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TXT_JRNL_AC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PBAR_JV As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_JRNL_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_JRNL_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_JV_DATE As C1.Win.C1Input.C1DateEdit
End Class
