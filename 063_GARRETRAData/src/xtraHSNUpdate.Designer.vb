<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraHSNUpdate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraHSNUpdate))
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.RB_UPD = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GRP_PRODUCT = New DevExpress.XtraEditors.GroupControl()
        Me.GRP_MENUS = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_MNU_GSTPERC = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MNU_HSNCODE = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_MNU_ACCOUNTS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_MNU_UPD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.CHK_BLK_HSN = New DevExpress.XtraEditors.CheckEdit()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_UPDATE_TAXDTA = New DevExpress.XtraEditors.SimpleButton()
        Me.GRP_HSN = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_OLD_HSN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_REPLHSN_AC = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_NEW_HSN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RB_UPD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRP_PRODUCT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_PRODUCT.SuspendLayout()
        CType(Me.GRP_MENUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_MENUS.SuspendLayout()
        CType(Me.TXT_MNU_GSTPERC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MNU_HSNCODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MNU_ACCOUNTS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_BLK_HSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRP_HSN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_HSN.SuspendLayout()
        CType(Me.TXT_OLD_HSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_REPLHSN_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_NEW_HSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.AllowEditing = False
        Me.FLX.AutoSearchDelay = 3.0R
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(5, 27)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.Size = New System.Drawing.Size(786, 333)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 6
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver
        '
        'RB_UPD
        '
        Me.RB_UPD.Location = New System.Drawing.Point(3, 6)
        Me.RB_UPD.Name = "RB_UPD"
        Me.RB_UPD.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_UPD.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_UPD.Properties.Appearance.Options.UseBackColor = True
        Me.RB_UPD.Properties.Appearance.Options.UseFont = True
        Me.RB_UPD.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_UPD.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(True, Object), "&Products"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(False, Object), "Change &HSN && GST"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType("Replace HSN", Object), "&Replace HSN")})
        Me.RB_UPD.Size = New System.Drawing.Size(450, 27)
        Me.RB_UPD.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 30)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(59, 17)
        Me.LabelControl1.TabIndex = 8
        Me.LabelControl1.Text = "Accounts:"
        '
        'GRP_PRODUCT
        '
        Me.GRP_PRODUCT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRP_PRODUCT.Appearance.Options.UseFont = True
        Me.GRP_PRODUCT.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRP_PRODUCT.AppearanceCaption.Options.UseFont = True
        Me.GRP_PRODUCT.Controls.Add(Me.FLX)
        Me.GRP_PRODUCT.Location = New System.Drawing.Point(3, 37)
        Me.GRP_PRODUCT.Name = "GRP_PRODUCT"
        Me.GRP_PRODUCT.Size = New System.Drawing.Size(796, 365)
        Me.GRP_PRODUCT.TabIndex = 2
        Me.GRP_PRODUCT.Text = "Products"
        '
        'GRP_MENUS
        '
        Me.GRP_MENUS.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRP_MENUS.Appearance.Options.UseFont = True
        Me.GRP_MENUS.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRP_MENUS.AppearanceCaption.Options.UseFont = True
        Me.GRP_MENUS.Controls.Add(Me.TXT_MNU_GSTPERC)
        Me.GRP_MENUS.Controls.Add(Me.LabelControl3)
        Me.GRP_MENUS.Controls.Add(Me.TXT_MNU_HSNCODE)
        Me.GRP_MENUS.Controls.Add(Me.LabelControl2)
        Me.GRP_MENUS.Controls.Add(Me.CMB_MNU_ACCOUNTS)
        Me.GRP_MENUS.Controls.Add(Me.LabelControl1)
        Me.GRP_MENUS.Location = New System.Drawing.Point(3, 406)
        Me.GRP_MENUS.Name = "GRP_MENUS"
        Me.GRP_MENUS.Size = New System.Drawing.Size(409, 83)
        Me.GRP_MENUS.TabIndex = 3
        Me.GRP_MENUS.Text = "Set HSN && GST"
        '
        'TXT_MNU_GSTPERC
        '
        Me.TXT_MNU_GSTPERC.EditValue = "0.00"
        Me.TXT_MNU_GSTPERC.EnterMoveNextControl = True
        Me.TXT_MNU_GSTPERC.Location = New System.Drawing.Point(322, 54)
        Me.TXT_MNU_GSTPERC.Name = "TXT_MNU_GSTPERC"
        Me.TXT_MNU_GSTPERC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_GSTPERC.Properties.Appearance.Options.UseFont = True
        Me.TXT_MNU_GSTPERC.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_MNU_GSTPERC.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_MNU_GSTPERC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_GSTPERC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MNU_GSTPERC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_GSTPERC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MNU_GSTPERC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_GSTPERC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MNU_GSTPERC.Properties.Mask.EditMask = "f"
        Me.TXT_MNU_GSTPERC.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_MNU_GSTPERC.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_MNU_GSTPERC.Size = New System.Drawing.Size(82, 24)
        Me.TXT_MNU_GSTPERC.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(279, 57)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(37, 17)
        Me.LabelControl3.TabIndex = 12
        Me.LabelControl3.Text = "GST%:"
        '
        'TXT_MNU_HSNCODE
        '
        Me.TXT_MNU_HSNCODE.EnterMoveNextControl = True
        Me.TXT_MNU_HSNCODE.Location = New System.Drawing.Point(70, 54)
        Me.TXT_MNU_HSNCODE.Name = "TXT_MNU_HSNCODE"
        Me.TXT_MNU_HSNCODE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_HSNCODE.Properties.Appearance.Options.UseFont = True
        Me.TXT_MNU_HSNCODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_HSNCODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MNU_HSNCODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_HSNCODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MNU_HSNCODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_MNU_HSNCODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MNU_HSNCODE.Size = New System.Drawing.Size(189, 24)
        Me.TXT_MNU_HSNCODE.TabIndex = 2
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 57)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(30, 17)
        Me.LabelControl2.TabIndex = 10
        Me.LabelControl2.Text = "HSN:"
        '
        'CMB_MNU_ACCOUNTS
        '
        Me.CMB_MNU_ACCOUNTS.EnterMoveNextControl = True
        Me.CMB_MNU_ACCOUNTS.Location = New System.Drawing.Point(70, 27)
        Me.CMB_MNU_ACCOUNTS.Name = "CMB_MNU_ACCOUNTS"
        Me.CMB_MNU_ACCOUNTS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MNU_ACCOUNTS.Properties.Appearance.Options.UseFont = True
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MNU_ACCOUNTS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MNU_ACCOUNTS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MNU_ACCOUNTS.Size = New System.Drawing.Size(334, 24)
        Me.CMB_MNU_ACCOUNTS.TabIndex = 1
        '
        'BTN_MNU_UPD
        '
        Me.BTN_MNU_UPD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MNU_UPD.Appearance.Options.UseFont = True
        Me.BTN_MNU_UPD.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_MNU_UPD.AppearanceDisabled.Options.UseFont = True
        Me.BTN_MNU_UPD.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_MNU_UPD.AppearanceHovered.Options.UseFont = True
        Me.BTN_MNU_UPD.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_MNU_UPD.AppearancePressed.Options.UseFont = True
        Me.BTN_MNU_UPD.Location = New System.Drawing.Point(581, 495)
        Me.BTN_MNU_UPD.Name = "BTN_MNU_UPD"
        Me.BTN_MNU_UPD.Size = New System.Drawing.Size(106, 28)
        Me.BTN_MNU_UPD.TabIndex = 4
        Me.BTN_MNU_UPD.Text = "Update"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(693, 495)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(106, 28)
        Me.BTN_CLOSE.TabIndex = 5
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'CHK_BLK_HSN
        '
        Me.CHK_BLK_HSN.EditValue = True
        Me.CHK_BLK_HSN.EnterMoveNextControl = True
        Me.CHK_BLK_HSN.Location = New System.Drawing.Point(459, 9)
        Me.CHK_BLK_HSN.Name = "CHK_BLK_HSN"
        Me.CHK_BLK_HSN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CHK_BLK_HSN.Properties.Appearance.Options.UseFont = True
        Me.CHK_BLK_HSN.Properties.Caption = "Invalid HSN Codes"
        Me.CHK_BLK_HSN.Size = New System.Drawing.Size(245, 21)
        Me.CHK_BLK_HSN.TabIndex = 1
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(803, 3)
        Me.PBAR.TabIndex = 0
        '
        'BTN_UPDATE_TAXDTA
        '
        Me.BTN_UPDATE_TAXDTA.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_UPDATE_TAXDTA.Appearance.Options.UseFont = True
        Me.BTN_UPDATE_TAXDTA.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_UPDATE_TAXDTA.AppearanceDisabled.Options.UseFont = True
        Me.BTN_UPDATE_TAXDTA.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_UPDATE_TAXDTA.AppearanceHovered.Options.UseFont = True
        Me.BTN_UPDATE_TAXDTA.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_UPDATE_TAXDTA.AppearancePressed.Options.UseFont = True
        Me.BTN_UPDATE_TAXDTA.Location = New System.Drawing.Point(3, 495)
        Me.BTN_UPDATE_TAXDTA.Name = "BTN_UPDATE_TAXDTA"
        Me.BTN_UPDATE_TAXDTA.Size = New System.Drawing.Size(169, 28)
        Me.BTN_UPDATE_TAXDTA.TabIndex = 6
        Me.BTN_UPDATE_TAXDTA.TabStop = False
        Me.BTN_UPDATE_TAXDTA.Text = "Update HSN Tax Data"
        '
        'GRP_HSN
        '
        Me.GRP_HSN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRP_HSN.Appearance.Options.UseFont = True
        Me.GRP_HSN.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRP_HSN.AppearanceCaption.Options.UseFont = True
        Me.GRP_HSN.Controls.Add(Me.LabelControl4)
        Me.GRP_HSN.Controls.Add(Me.TXT_NEW_HSN)
        Me.GRP_HSN.Controls.Add(Me.CMB_REPLHSN_AC)
        Me.GRP_HSN.Controls.Add(Me.LabelControl6)
        Me.GRP_HSN.Controls.Add(Me.TXT_OLD_HSN)
        Me.GRP_HSN.Controls.Add(Me.LabelControl5)
        Me.GRP_HSN.Location = New System.Drawing.Point(418, 406)
        Me.GRP_HSN.Name = "GRP_HSN"
        Me.GRP_HSN.Size = New System.Drawing.Size(381, 83)
        Me.GRP_HSN.TabIndex = 7
        Me.GRP_HSN.Text = "Replace HSN"
        '
        'TXT_OLD_HSN
        '
        Me.TXT_OLD_HSN.EnterMoveNextControl = True
        Me.TXT_OLD_HSN.Location = New System.Drawing.Point(70, 53)
        Me.TXT_OLD_HSN.Name = "TXT_OLD_HSN"
        Me.TXT_OLD_HSN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_OLD_HSN.Properties.Appearance.Options.UseFont = True
        Me.TXT_OLD_HSN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_OLD_HSN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_OLD_HSN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_OLD_HSN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_OLD_HSN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_OLD_HSN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_OLD_HSN.Size = New System.Drawing.Size(113, 24)
        Me.TXT_OLD_HSN.TabIndex = 2
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(5, 57)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(55, 17)
        Me.LabelControl5.TabIndex = 10
        Me.LabelControl5.Text = "Old HSN:"
        '
        'CMB_REPLHSN_AC
        '
        Me.CMB_REPLHSN_AC.EnterMoveNextControl = True
        Me.CMB_REPLHSN_AC.Location = New System.Drawing.Point(70, 27)
        Me.CMB_REPLHSN_AC.Name = "CMB_REPLHSN_AC"
        Me.CMB_REPLHSN_AC.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REPLHSN_AC.Properties.Appearance.Options.UseFont = True
        Me.CMB_REPLHSN_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REPLHSN_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_REPLHSN_AC.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REPLHSN_AC.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_REPLHSN_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REPLHSN_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_REPLHSN_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_REPLHSN_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_REPLHSN_AC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_REPLHSN_AC.Size = New System.Drawing.Size(306, 24)
        Me.CMB_REPLHSN_AC.TabIndex = 13
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(5, 30)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(59, 17)
        Me.LabelControl6.TabIndex = 14
        Me.LabelControl6.Text = "Accounts:"
        '
        'TXT_NEW_HSN
        '
        Me.TXT_NEW_HSN.EnterMoveNextControl = True
        Me.TXT_NEW_HSN.Location = New System.Drawing.Point(263, 54)
        Me.TXT_NEW_HSN.Name = "TXT_NEW_HSN"
        Me.TXT_NEW_HSN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NEW_HSN.Properties.Appearance.Options.UseFont = True
        Me.TXT_NEW_HSN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NEW_HSN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_NEW_HSN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NEW_HSN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_NEW_HSN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_NEW_HSN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_NEW_HSN.Size = New System.Drawing.Size(113, 24)
        Me.TXT_NEW_HSN.TabIndex = 15
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(196, 57)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl4.TabIndex = 16
        Me.LabelControl4.Text = "New HSN:"
        '
        'xtraHSNUpdate
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(803, 526)
        Me.Controls.Add(Me.GRP_HSN)
        Me.Controls.Add(Me.BTN_UPDATE_TAXDTA)
        Me.Controls.Add(Me.BTN_MNU_UPD)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.CHK_BLK_HSN)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.GRP_MENUS)
        Me.Controls.Add(Me.GRP_PRODUCT)
        Me.Controls.Add(Me.RB_UPD)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraHSNUpdate.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraHSNUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraHSNUpdate"
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RB_UPD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRP_PRODUCT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_PRODUCT.ResumeLayout(False)
        CType(Me.GRP_MENUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_MENUS.ResumeLayout(False)
        Me.GRP_MENUS.PerformLayout()
        CType(Me.TXT_MNU_GSTPERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MNU_HSNCODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MNU_ACCOUNTS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_BLK_HSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRP_HSN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_HSN.ResumeLayout(False)
        Me.GRP_HSN.PerformLayout()
        CType(Me.TXT_OLD_HSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_REPLHSN_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NEW_HSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents RB_UPD As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GRP_PRODUCT As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GRP_MENUS As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CMB_MNU_ACCOUNTS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents TXT_MNU_HSNCODE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_MNU_UPD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CHK_BLK_HSN As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TXT_MNU_GSTPERC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_UPDATE_TAXDTA As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GRP_HSN As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TXT_OLD_HSN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_REPLHSN_AC As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_NEW_HSN As DevExpress.XtraEditors.TextEdit
End Class
