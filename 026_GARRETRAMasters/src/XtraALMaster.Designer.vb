<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraALMaster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraALMaster))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlCtrlMain = New DevExpress.XtraEditors.PanelControl()
        Me.txtBehaviorDec = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbAccounts = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblAccount = New DevExpress.XtraEditors.LabelControl()
        Me.chkAccountPost = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCalOutputAmt = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbDecimal = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbRound = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbSource = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRate = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbOutput = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbBehavior = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRemark = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDescription = New DevExpress.XtraEditors.TextEdit()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMarkDel = New DevExpress.XtraEditors.SimpleButton()
        Me.chkLstBoxItems = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.pnlCtrlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCtrlMain.SuspendLayout()
        CType(Me.txtBehaviorDec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAccountPost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCalOutputAmt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDecimal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRound.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOutput.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBehavior.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemark.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLstBoxItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(71, 17)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Description:"
        '
        'pnlCtrlMain
        '
        Me.pnlCtrlMain.Controls.Add(Me.txtBehaviorDec)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl10)
        Me.pnlCtrlMain.Controls.Add(Me.cmbAccounts)
        Me.pnlCtrlMain.Controls.Add(Me.lblAccount)
        Me.pnlCtrlMain.Controls.Add(Me.chkAccountPost)
        Me.pnlCtrlMain.Controls.Add(Me.chkCalOutputAmt)
        Me.pnlCtrlMain.Controls.Add(Me.cmbDecimal)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl8)
        Me.pnlCtrlMain.Controls.Add(Me.cmbRound)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl7)
        Me.pnlCtrlMain.Controls.Add(Me.cmbSource)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl6)
        Me.pnlCtrlMain.Controls.Add(Me.txtRate)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl5)
        Me.pnlCtrlMain.Controls.Add(Me.cmbOutput)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl4)
        Me.pnlCtrlMain.Controls.Add(Me.cmbBehavior)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl3)
        Me.pnlCtrlMain.Controls.Add(Me.txtRemark)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl2)
        Me.pnlCtrlMain.Controls.Add(Me.txtDescription)
        Me.pnlCtrlMain.Controls.Add(Me.LabelControl1)
        Me.pnlCtrlMain.Location = New System.Drawing.Point(5, 0)
        Me.pnlCtrlMain.Name = "pnlCtrlMain"
        Me.pnlCtrlMain.Size = New System.Drawing.Size(436, 321)
        Me.pnlCtrlMain.TabIndex = 0
        '
        'txtBehaviorDec
        '
        Me.txtBehaviorDec.EditValue = ""
        Me.txtBehaviorDec.EnterMoveNextControl = True
        Me.txtBehaviorDec.Location = New System.Drawing.Point(134, 292)
        Me.txtBehaviorDec.Name = "txtBehaviorDec"
        Me.txtBehaviorDec.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBehaviorDec.Properties.Appearance.Options.UseFont = True
        Me.txtBehaviorDec.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBehaviorDec.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtBehaviorDec.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBehaviorDec.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtBehaviorDec.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBehaviorDec.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtBehaviorDec.Properties.ReadOnly = True
        Me.txtBehaviorDec.Size = New System.Drawing.Size(297, 24)
        Me.txtBehaviorDec.TabIndex = 11
        Me.txtBehaviorDec.TabStop = False
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(5, 295)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(131, 17)
        Me.LabelControl10.TabIndex = 42
        Me.LabelControl10.Text = "Behavior description: "
        '
        'cmbAccounts
        '
        Me.cmbAccounts.EnterMoveNextControl = True
        Me.cmbAccounts.Location = New System.Drawing.Point(82, 196)
        Me.cmbAccounts.Name = "cmbAccounts"
        Me.cmbAccounts.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAccounts.Properties.Appearance.Options.UseFont = True
        Me.cmbAccounts.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAccounts.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbAccounts.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbAccounts.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbAccounts.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbAccounts.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbAccounts.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbAccounts.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbAccounts.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbAccounts.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbAccounts.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbAccounts.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbAccounts.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbAccounts.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAccounts.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbAccounts.Size = New System.Drawing.Size(349, 24)
        Me.cmbAccounts.TabIndex = 10
        '
        'lblAccount
        '
        Me.lblAccount.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccount.Appearance.Options.UseFont = True
        Me.lblAccount.Location = New System.Drawing.Point(5, 199)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(53, 17)
        Me.lblAccount.TabIndex = 40
        Me.lblAccount.Text = "Account:"
        '
        'chkAccountPost
        '
        Me.chkAccountPost.EnterMoveNextControl = True
        Me.chkAccountPost.Location = New System.Drawing.Point(3, 168)
        Me.chkAccountPost.Name = "chkAccountPost"
        Me.chkAccountPost.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAccountPost.Properties.Appearance.Options.UseFont = True
        Me.chkAccountPost.Properties.Caption = "Enable &Ledger posting"
        Me.chkAccountPost.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.chkAccountPost.Properties.FullFocusRect = True
        Me.chkAccountPost.Size = New System.Drawing.Size(360, 22)
        Me.chkAccountPost.TabIndex = 9
        '
        'chkCalOutputAmt
        '
        Me.chkCalOutputAmt.EnterMoveNextControl = True
        Me.chkCalOutputAmt.Location = New System.Drawing.Point(3, 143)
        Me.chkCalOutputAmt.Name = "chkCalOutputAmt"
        Me.chkCalOutputAmt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCalOutputAmt.Properties.Appearance.Options.UseFont = True
        Me.chkCalOutputAmt.Properties.Caption = "&Calculate output value with gross amount"
        Me.chkCalOutputAmt.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggleSwitch
        Me.chkCalOutputAmt.Properties.FullFocusRect = True
        Me.chkCalOutputAmt.Size = New System.Drawing.Size(360, 22)
        Me.chkCalOutputAmt.TabIndex = 8
        '
        'cmbDecimal
        '
        Me.cmbDecimal.EnterMoveNextControl = True
        Me.cmbDecimal.Location = New System.Drawing.Point(295, 113)
        Me.cmbDecimal.Name = "cmbDecimal"
        Me.cmbDecimal.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDecimal.Properties.Appearance.Options.UseFont = True
        Me.cmbDecimal.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDecimal.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbDecimal.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbDecimal.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbDecimal.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbDecimal.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbDecimal.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbDecimal.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbDecimal.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbDecimal.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbDecimal.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbDecimal.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbDecimal.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbDecimal.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbDecimal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDecimal.Properties.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cmbDecimal.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDecimal.Size = New System.Drawing.Size(136, 24)
        Me.cmbDecimal.TabIndex = 7
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(211, 116)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(50, 17)
        Me.LabelControl8.TabIndex = 16
        Me.LabelControl8.Text = "Decimal:"
        '
        'cmbRound
        '
        Me.cmbRound.EnterMoveNextControl = True
        Me.cmbRound.Location = New System.Drawing.Point(82, 113)
        Me.cmbRound.Name = "cmbRound"
        Me.cmbRound.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRound.Properties.Appearance.Options.UseFont = True
        Me.cmbRound.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRound.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbRound.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbRound.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbRound.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbRound.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbRound.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbRound.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbRound.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbRound.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbRound.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbRound.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbRound.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbRound.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbRound.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRound.Properties.Items.AddRange(New Object() {"NONE", "ROUND-OFF", "ROUND-UP"})
        Me.cmbRound.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRound.Size = New System.Drawing.Size(123, 24)
        Me.cmbRound.TabIndex = 6
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(5, 116)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(63, 17)
        Me.LabelControl7.TabIndex = 14
        Me.LabelControl7.Text = "Round off:"
        '
        'cmbSource
        '
        Me.cmbSource.EnterMoveNextControl = True
        Me.cmbSource.Location = New System.Drawing.Point(295, 86)
        Me.cmbSource.Name = "cmbSource"
        Me.cmbSource.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSource.Properties.Appearance.Options.UseFont = True
        Me.cmbSource.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSource.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbSource.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSource.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbSource.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSource.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbSource.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSource.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbSource.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSource.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbSource.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSource.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbSource.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbSource.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbSource.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSource.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSource.Size = New System.Drawing.Size(136, 24)
        Me.cmbSource.TabIndex = 5
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(211, 89)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl6.TabIndex = 12
        Me.LabelControl6.Text = "Source:"
        '
        'txtRate
        '
        Me.txtRate.EditValue = "0"
        Me.txtRate.EnterMoveNextControl = True
        Me.txtRate.Location = New System.Drawing.Point(82, 86)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRate.Properties.Appearance.Options.UseFont = True
        Me.txtRate.Properties.Appearance.Options.UseTextOptions = True
        Me.txtRate.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtRate.Properties.Mask.EditMask = "f2"
        Me.txtRate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtRate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtRate.Size = New System.Drawing.Size(123, 24)
        Me.txtRate.TabIndex = 4
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(5, 89)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(30, 17)
        Me.LabelControl5.TabIndex = 10
        Me.LabelControl5.Text = "Rate:"
        '
        'cmbOutput
        '
        Me.cmbOutput.EnterMoveNextControl = True
        Me.cmbOutput.Location = New System.Drawing.Point(295, 59)
        Me.cmbOutput.Name = "cmbOutput"
        Me.cmbOutput.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOutput.Properties.Appearance.Options.UseFont = True
        Me.cmbOutput.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOutput.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbOutput.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbOutput.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbOutput.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbOutput.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbOutput.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbOutput.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbOutput.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbOutput.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbOutput.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbOutput.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbOutput.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbOutput.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbOutput.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOutput.Properties.Items.AddRange(New Object() {"DEFAULT", "PERCENTAGE"})
        Me.cmbOutput.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbOutput.Size = New System.Drawing.Size(136, 24)
        Me.cmbOutput.TabIndex = 3
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(211, 62)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(78, 17)
        Me.LabelControl4.TabIndex = 8
        Me.LabelControl4.Text = "Output type:"
        '
        'cmbBehavior
        '
        Me.cmbBehavior.EnterMoveNextControl = True
        Me.cmbBehavior.Location = New System.Drawing.Point(82, 59)
        Me.cmbBehavior.Name = "cmbBehavior"
        Me.cmbBehavior.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBehavior.Properties.Appearance.Options.UseFont = True
        Me.cmbBehavior.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBehavior.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbBehavior.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBehavior.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbBehavior.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBehavior.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbBehavior.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBehavior.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbBehavior.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBehavior.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbBehavior.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBehavior.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbBehavior.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbBehavior.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbBehavior.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBehavior.Properties.Items.AddRange(New Object() {"ADD", "LESS", "TDS", "RGB", "RGP", "VAT", "CST", "EXCESS", "EXCISE", "HEDUC", "EDUC", "STAX", "INTEREST", "ADVANCE", "VAN", "COM", "IGST", "SGST", "CGST", "GCESS", "KFCES", "BROK", "TCS", "BOXLESS", "RG-EXCESS"})
        Me.cmbBehavior.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBehavior.Size = New System.Drawing.Size(123, 24)
        Me.cmbBehavior.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 62)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(56, 17)
        Me.LabelControl3.TabIndex = 6
        Me.LabelControl3.Text = "Behavior:"
        '
        'txtRemark
        '
        Me.txtRemark.EnterMoveNextControl = True
        Me.txtRemark.Location = New System.Drawing.Point(82, 32)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemark.Properties.Appearance.Options.UseFont = True
        Me.txtRemark.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRemark.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtRemark.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRemark.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtRemark.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRemark.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtRemark.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRemark.Size = New System.Drawing.Size(349, 24)
        Me.txtRemark.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 35)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(49, 17)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Remark:"
        '
        'txtDescription
        '
        Me.txtDescription.EnterMoveNextControl = True
        Me.txtDescription.Location = New System.Drawing.Point(82, 5)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Properties.Appearance.Options.UseFont = True
        Me.txtDescription.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDescription.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtDescription.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDescription.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtDescription.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDescription.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtDescription.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescription.Size = New System.Drawing.Size(349, 24)
        Me.txtDescription.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(368, 326)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnSave.Size = New System.Drawing.Size(99, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(578, 326)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(99, 23)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Close [F9]"
        '
        'btnMarkDel
        '
        Me.btnMarkDel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMarkDel.Appearance.Options.UseFont = True
        Me.btnMarkDel.Location = New System.Drawing.Point(473, 326)
        Me.btnMarkDel.Name = "btnMarkDel"
        Me.btnMarkDel.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnMarkDel.Size = New System.Drawing.Size(99, 23)
        Me.btnMarkDel.TabIndex = 13
        Me.btnMarkDel.TabStop = False
        Me.btnMarkDel.Text = "Mark [Ctrl+D]"
        '
        'chkLstBoxItems
        '
        Me.chkLstBoxItems.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLstBoxItems.Appearance.Options.UseFont = True
        Me.chkLstBoxItems.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkLstBoxItems.AppearanceDisabled.Options.UseFont = True
        Me.chkLstBoxItems.AppearanceHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkLstBoxItems.AppearanceHighlight.Options.UseFont = True
        Me.chkLstBoxItems.AppearanceSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.chkLstBoxItems.AppearanceSelected.ForeColor = System.Drawing.Color.Red
        Me.chkLstBoxItems.AppearanceSelected.Options.UseFont = True
        Me.chkLstBoxItems.AppearanceSelected.Options.UseForeColor = True
        Me.chkLstBoxItems.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.CheckBox16x16Style2
        Me.chkLstBoxItems.IncrementalSearch = True
        Me.chkLstBoxItems.Location = New System.Drawing.Point(445, 23)
        Me.chkLstBoxItems.Name = "chkLstBoxItems"
        Me.chkLstBoxItems.ShowFocusRect = False
        Me.chkLstBoxItems.Size = New System.Drawing.Size(232, 298)
        Me.chkLstBoxItems.TabIndex = 15
        Me.chkLstBoxItems.TabStop = False
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(445, 0)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(185, 17)
        Me.LabelControl11.TabIndex = 43
        Me.LabelControl11.Text = "Masters for Edit [Ctrl+PageUp]"
        '
        'XtraALMaster
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(682, 354)
        Me.Controls.Add(Me.LabelControl11)
        Me.Controls.Add(Me.chkLstBoxItems)
        Me.Controls.Add(Me.btnMarkDel)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlCtrlMain)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraALMaster.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraALMaster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraALMaster"
        CType(Me.pnlCtrlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCtrlMain.ResumeLayout(False)
        Me.pnlCtrlMain.PerformLayout()
        CType(Me.txtBehaviorDec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAccountPost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCalOutputAmt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDecimal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRound.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOutput.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBehavior.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemark.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLstBoxItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlCtrlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMarkDel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkLstBoxItems As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents txtDescription As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRemark As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbBehavior As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbOutput As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbSource As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbRound As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbDecimal As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkCalOutputAmt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAccountPost As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbAccounts As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblAccount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBehaviorDec As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
End Class
