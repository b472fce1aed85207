<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraXLDataCompfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraXLDataCompfrm))
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.FLX_XL_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_MY_TOTAL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TXT_TO_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_FRM_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_ACCOUNT = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit2 = New DevExpress.XtraEditors.TextEdit()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_XL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_MYSQL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CMB_STRUCTRE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BTN_BRO_XL = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_XL_PATH = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterItem1 = New DevExpress.XtraLayout.SplitterItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LAYCTRLITM_PMSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SYLE_CTRL = New DevExpress.XtraEditors.StyleController(Me.components)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_XL_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_MY_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TO_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FRM_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_XL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_MYSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STRUCTRE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_XL_PATH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYCTRLITM_PMSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SYLE_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CMB_COMPANY)
        Me.LayoutControl1.Controls.Add(Me.FLX_XL_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.FLX_MY_TOTAL)
        Me.LayoutControl1.Controls.Add(Me.PBAR)
        Me.LayoutControl1.Controls.Add(Me.TXT_TO_DATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_FRM_DATE)
        Me.LayoutControl1.Controls.Add(Me.TXT_ACCOUNT)
        Me.LayoutControl1.Controls.Add(Me.TextEdit2)
        Me.LayoutControl1.Controls.Add(Me.TextEdit1)
        Me.LayoutControl1.Controls.Add(Me.FLX_XL)
        Me.LayoutControl1.Controls.Add(Me.BTN_LOAD)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.FLX_MYSQL)
        Me.LayoutControl1.Controls.Add(Me.CMB_STRUCTRE)
        Me.LayoutControl1.Controls.Add(Me.BTN_BRO_XL)
        Me.LayoutControl1.Controls.Add(Me.TXT_XL_PATH)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(1067, 173, 250, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(978, 438)
        Me.LayoutControl1.StyleController = Me.SYLE_CTRL
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(440, 34)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_COMPANY.Size = New System.Drawing.Size(245, 24)
        Me.CMB_COMPANY.StyleController = Me.LayoutControl1
        Me.CMB_COMPANY.TabIndex = 26
        '
        'FLX_XL_TOTAL
        '
        Me.FLX_XL_TOTAL.AllowEditing = False
        Me.FLX_XL_TOTAL.AutoSearchDelay = 3.0R
        Me.FLX_XL_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_XL_TOTAL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_XL_TOTAL.Enabled = False
        Me.FLX_XL_TOTAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_XL_TOTAL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_XL_TOTAL.Location = New System.Drawing.Point(522, 348)
        Me.FLX_XL_TOTAL.Name = "FLX_XL_TOTAL"
        Me.FLX_XL_TOTAL.Rows.Count = 2
        Me.FLX_XL_TOTAL.Rows.DefaultSize = 22
        Me.FLX_XL_TOTAL.Rows.Fixed = 0
        Me.FLX_XL_TOTAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_XL_TOTAL.ShowCellLabels = True
        Me.FLX_XL_TOTAL.Size = New System.Drawing.Size(450, 57)
        Me.FLX_XL_TOTAL.StyleInfo = resources.GetString("FLX_XL_TOTAL.StyleInfo")
        Me.FLX_XL_TOTAL.TabIndex = 21
        Me.FLX_XL_TOTAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'FLX_MY_TOTAL
        '
        Me.FLX_MY_TOTAL.AllowEditing = False
        Me.FLX_MY_TOTAL.AutoSearchDelay = 3.0R
        Me.FLX_MY_TOTAL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_MY_TOTAL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_MY_TOTAL.Enabled = False
        Me.FLX_MY_TOTAL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_MY_TOTAL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_MY_TOTAL.Location = New System.Drawing.Point(6, 348)
        Me.FLX_MY_TOTAL.Name = "FLX_MY_TOTAL"
        Me.FLX_MY_TOTAL.Rows.Count = 2
        Me.FLX_MY_TOTAL.Rows.DefaultSize = 22
        Me.FLX_MY_TOTAL.Rows.Fixed = 0
        Me.FLX_MY_TOTAL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_MY_TOTAL.ShowCellLabels = True
        Me.FLX_MY_TOTAL.Size = New System.Drawing.Size(502, 57)
        Me.FLX_MY_TOTAL.StyleInfo = resources.GetString("FLX_MY_TOTAL.StyleInfo")
        Me.FLX_MY_TOTAL.TabIndex = 20
        Me.FLX_MY_TOTAL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(759, 6)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Size = New System.Drawing.Size(213, 24)
        Me.PBAR.StyleController = Me.LayoutControl1
        Me.PBAR.TabIndex = 25
        '
        'TXT_TO_DATE
        '
        Me.TXT_TO_DATE.AllowSpinLoop = False
        Me.TXT_TO_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_TO_DATE.Calendar.DayNameLength = 1
        Me.TXT_TO_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DATE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.RegionDate
        Me.TXT_TO_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DATE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.RegionDate
        Me.TXT_TO_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DATE.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TO_DATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_TO_DATE.Location = New System.Drawing.Point(260, 34)
        Me.TXT_TO_DATE.Name = "TXT_TO_DATE"
        Me.TXT_TO_DATE.Size = New System.Drawing.Size(106, 23)
        Me.TXT_TO_DATE.TabIndex = 21
        Me.TXT_TO_DATE.Tag = Nothing
        Me.TXT_TO_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_FRM_DATE
        '
        Me.TXT_FRM_DATE.AllowSpinLoop = False
        Me.TXT_FRM_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_FRM_DATE.Calendar.DayNameLength = 1
        Me.TXT_FRM_DATE.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FRM_DATE.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FRM_DATE.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FRM_DATE.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.RegionDate
        Me.TXT_FRM_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DATE.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.RegionDate
        Me.TXT_FRM_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FRM_DATE.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_FRM_DATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_FRM_DATE.Location = New System.Drawing.Point(76, 34)
        Me.TXT_FRM_DATE.Name = "TXT_FRM_DATE"
        Me.TXT_FRM_DATE.Size = New System.Drawing.Size(110, 23)
        Me.TXT_FRM_DATE.TabIndex = 20
        Me.TXT_FRM_DATE.Tag = Nothing
        Me.TXT_FRM_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_ACCOUNT
        '
        Me.TXT_ACCOUNT.EditValue = ""
        Me.TXT_ACCOUNT.EnterMoveNextControl = True
        Me.TXT_ACCOUNT.Location = New System.Drawing.Point(759, 34)
        Me.TXT_ACCOUNT.Name = "TXT_ACCOUNT"
        Me.TXT_ACCOUNT.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ACCOUNT.Properties.Appearance.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCOUNT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCOUNT.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ACCOUNT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ACCOUNT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ACCOUNT.Size = New System.Drawing.Size(213, 24)
        Me.TXT_ACCOUNT.StyleController = Me.LayoutControl1
        Me.TXT_ACCOUNT.TabIndex = 24
        Me.TXT_ACCOUNT.TabStop = False
        '
        'TextEdit2
        '
        Me.TextEdit2.EditValue = "Bank Statement"
        Me.TextEdit2.EnterMoveNextControl = True
        Me.TextEdit2.Location = New System.Drawing.Point(522, 62)
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEdit2.Properties.Appearance.Options.UseFont = True
        Me.TextEdit2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TextEdit2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TextEdit2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TextEdit2.Properties.AppearanceFocused.Options.UseFont = True
        Me.TextEdit2.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.DimGray
        Me.TextEdit2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TextEdit2.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.White
        Me.TextEdit2.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.TextEdit2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TextEdit2.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TextEdit2.Properties.ReadOnly = True
        Me.TextEdit2.Size = New System.Drawing.Size(450, 24)
        Me.TextEdit2.StyleController = Me.LayoutControl1
        Me.TextEdit2.TabIndex = 24
        Me.TextEdit2.TabStop = False
        '
        'TextEdit1
        '
        Me.TextEdit1.EditValue = "Ledger"
        Me.TextEdit1.EnterMoveNextControl = True
        Me.TextEdit1.Location = New System.Drawing.Point(6, 62)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEdit1.Properties.Appearance.Options.UseFont = True
        Me.TextEdit1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TextEdit1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TextEdit1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TextEdit1.Properties.AppearanceFocused.Options.UseFont = True
        Me.TextEdit1.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.DimGray
        Me.TextEdit1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TextEdit1.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.White
        Me.TextEdit1.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.TextEdit1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TextEdit1.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TextEdit1.Properties.ReadOnly = True
        Me.TextEdit1.Size = New System.Drawing.Size(502, 24)
        Me.TextEdit1.StyleController = Me.LayoutControl1
        Me.TextEdit1.TabIndex = 23
        Me.TextEdit1.TabStop = False
        '
        'FLX_XL
        '
        Me.FLX_XL.AllowEditing = False
        Me.FLX_XL.AutoSearchDelay = 3.0R
        Me.FLX_XL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_XL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_XL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_XL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_XL.Location = New System.Drawing.Point(522, 90)
        Me.FLX_XL.Name = "FLX_XL"
        Me.FLX_XL.Rows.DefaultSize = 22
        Me.FLX_XL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_XL.ShowCellLabels = True
        Me.FLX_XL.Size = New System.Drawing.Size(450, 254)
        Me.FLX_XL.StyleInfo = resources.GetString("FLX_XL.StyleInfo")
        Me.FLX_XL.TabIndex = 20
        Me.FLX_XL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceDisabled.Options.UseFont = True
        Me.BTN_LOAD.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearanceHovered.Options.UseFont = True
        Me.BTN_LOAD.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_LOAD.AppearancePressed.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(553, 409)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_LOAD.Size = New System.Drawing.Size(144, 23)
        Me.BTN_LOAD.StyleController = Me.LayoutControl1
        Me.BTN_LOAD.TabIndex = 22
        Me.BTN_LOAD.Text = "Load Data [F5]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SAVE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceHovered.Options.UseFont = True
        Me.BTN_SAVE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearancePressed.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(701, 409)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(136, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 21
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(841, 409)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(131, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 20
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'FLX_MYSQL
        '
        Me.FLX_MYSQL.AllowEditing = False
        Me.FLX_MYSQL.AutoSearchDelay = 3.0R
        Me.FLX_MYSQL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_MYSQL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_MYSQL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_MYSQL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_MYSQL.Location = New System.Drawing.Point(6, 90)
        Me.FLX_MYSQL.Name = "FLX_MYSQL"
        Me.FLX_MYSQL.Rows.DefaultSize = 22
        Me.FLX_MYSQL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_MYSQL.ShowCellLabels = True
        Me.FLX_MYSQL.Size = New System.Drawing.Size(502, 254)
        Me.FLX_MYSQL.StyleInfo = resources.GetString("FLX_MYSQL.StyleInfo")
        Me.FLX_MYSQL.TabIndex = 19
        Me.FLX_MYSQL.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'CMB_STRUCTRE
        '
        Me.CMB_STRUCTRE.EnterMoveNextControl = True
        Me.CMB_STRUCTRE.Location = New System.Drawing.Point(487, 6)
        Me.CMB_STRUCTRE.Name = "CMB_STRUCTRE"
        Me.CMB_STRUCTRE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STRUCTRE.Properties.Appearance.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STRUCTRE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STRUCTRE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STRUCTRE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STRUCTRE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STRUCTRE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STRUCTRE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STRUCTRE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STRUCTRE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STRUCTRE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_STRUCTRE.Size = New System.Drawing.Size(198, 24)
        Me.CMB_STRUCTRE.StyleController = Me.LayoutControl1
        Me.CMB_STRUCTRE.TabIndex = 5
        '
        'BTN_BRO_XL
        '
        Me.BTN_BRO_XL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BRO_XL.Appearance.Options.UseFont = True
        Me.BTN_BRO_XL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BRO_XL.AppearanceDisabled.Options.UseFont = True
        Me.BTN_BRO_XL.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BRO_XL.AppearanceHovered.Options.UseFont = True
        Me.BTN_BRO_XL.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BRO_XL.AppearancePressed.Options.UseFont = True
        Me.BTN_BRO_XL.Location = New System.Drawing.Point(370, 6)
        Me.BTN_BRO_XL.Name = "BTN_BRO_XL"
        Me.BTN_BRO_XL.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_BRO_XL.Size = New System.Drawing.Size(43, 24)
        Me.BTN_BRO_XL.StyleController = Me.LayoutControl1
        Me.BTN_BRO_XL.TabIndex = 4
        Me.BTN_BRO_XL.Text = "..."
        '
        'TXT_XL_PATH
        '
        Me.TXT_XL_PATH.EnterMoveNextControl = True
        Me.TXT_XL_PATH.Location = New System.Drawing.Point(76, 6)
        Me.TXT_XL_PATH.Name = "TXT_XL_PATH"
        Me.TXT_XL_PATH.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_XL_PATH.Properties.Appearance.Options.UseFont = True
        Me.TXT_XL_PATH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_XL_PATH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_XL_PATH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_XL_PATH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_XL_PATH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_XL_PATH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_XL_PATH.Properties.ReadOnly = True
        Me.TXT_XL_PATH.Size = New System.Drawing.Size(290, 22)
        Me.TXT_XL_PATH.StyleController = Me.LayoutControl1
        Me.TXT_XL_PATH.TabIndex = 2
        Me.TXT_XL_PATH.TabStop = False
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem1, Me.LayoutControlItem5, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.SplitterItem1, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItem12, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.LayoutControlItem15, Me.EmptySpaceItem1, Me.LAYCTRLITM_PMSG, Me.LayoutControlItem4, Me.LayoutControlItem18, Me.LayoutControlItem11})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(978, 438)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.TXT_XL_PATH
        Me.LayoutControlItem2.CustomizationFormText = "Excel File:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(364, 28)
        Me.LayoutControlItem2.Text = "Excel File:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(67, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.BTN_BRO_XL
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(364, 0)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(20, 26)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(47, 28)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.FLX_MYSQL
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 84)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(506, 258)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.BTN_CLOSE
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(835, 403)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(135, 27)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_SAVE
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(695, 403)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(140, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(140, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(140, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_LOAD
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(547, 403)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(148, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.FLX_XL
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(516, 84)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(454, 258)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'SplitterItem1
        '
        Me.SplitterItem1.AllowHotTrack = True
        Me.SplitterItem1.CustomizationFormText = "SplitterItem1"
        Me.SplitterItem1.Location = New System.Drawing.Point(506, 56)
        Me.SplitterItem1.Name = "SplitterItem1"
        Me.SplitterItem1.Size = New System.Drawing.Size(10, 347)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.TextEdit1
        Me.LayoutControlItem9.CustomizationFormText = "GARRETRA Data"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 56)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(506, 28)
        Me.LayoutControlItem9.Text = "GARRETRA Data"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.TextEdit2
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(516, 56)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(454, 28)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.TXT_FRM_DATE
        Me.LayoutControlItem12.CustomizationFormText = "From Date:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 28)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(94, 24)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(184, 28)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.Text = "From Date:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(67, 17)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem13.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem13.Control = Me.TXT_TO_DATE
        Me.LayoutControlItem13.CustomizationFormText = "To Date:"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(184, 28)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(94, 24)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(180, 28)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.Text = "To Date:"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(67, 17)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.FLX_MY_TOTAL
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 342)
        Me.LayoutControlItem14.MaxSize = New System.Drawing.Size(0, 61)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(104, 61)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(506, 61)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.FLX_XL_TOTAL
        Me.LayoutControlItem15.CustomizationFormText = "LayoutControlItem15"
        Me.LayoutControlItem15.Location = New System.Drawing.Point(516, 342)
        Me.LayoutControlItem15.MaxSize = New System.Drawing.Size(0, 61)
        Me.LayoutControlItem15.MinSize = New System.Drawing.Size(104, 61)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(454, 61)
        Me.LayoutControlItem15.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 403)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(547, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LAYCTRLITM_PMSG
        '
        Me.LAYCTRLITM_PMSG.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LAYCTRLITM_PMSG.AppearanceItemCaption.Options.UseFont = True
        Me.LAYCTRLITM_PMSG.Control = Me.PBAR
        Me.LAYCTRLITM_PMSG.CustomizationFormText = "LayoutControlItem14"
        Me.LAYCTRLITM_PMSG.Location = New System.Drawing.Point(683, 0)
        Me.LAYCTRLITM_PMSG.MinSize = New System.Drawing.Size(124, 22)
        Me.LAYCTRLITM_PMSG.Name = "LAYCTRLITM_PMSG"
        Me.LAYCTRLITM_PMSG.Size = New System.Drawing.Size(287, 28)
        Me.LAYCTRLITM_PMSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYCTRLITM_PMSG.Text = "Process"
        Me.LAYCTRLITM_PMSG.TextSize = New System.Drawing.Size(67, 17)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem4.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem4.Control = Me.CMB_STRUCTRE
        Me.LayoutControlItem4.CustomizationFormText = "Structures:"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(411, 0)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(124, 28)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(272, 28)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.Text = "Structures:"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(67, 17)
        '
        'LayoutControlItem18
        '
        Me.LayoutControlItem18.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem18.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem18.Control = Me.CMB_COMPANY
        Me.LayoutControlItem18.Location = New System.Drawing.Point(364, 28)
        Me.LayoutControlItem18.Name = "LayoutControlItem18"
        Me.LayoutControlItem18.Size = New System.Drawing.Size(319, 28)
        Me.LayoutControlItem18.Text = "Company:"
        Me.LayoutControlItem18.TextSize = New System.Drawing.Size(67, 17)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_ACCOUNT
        Me.LayoutControlItem11.CustomizationFormText = "Account:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(683, 28)
        Me.LayoutControlItem11.MinSize = New System.Drawing.Size(124, 28)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(287, 28)
        Me.LayoutControlItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem11.Text = "Account:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(67, 17)
        '
        'SYLE_CTRL
        '
        Me.SYLE_CTRL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SYLE_CTRL.Appearance.Options.UseFont = True
        Me.SYLE_CTRL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SYLE_CTRL.AppearanceDisabled.Options.UseFont = True
        Me.SYLE_CTRL.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SYLE_CTRL.AppearanceDropDown.Options.UseFont = True
        Me.SYLE_CTRL.AppearanceDropDownHeader.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SYLE_CTRL.AppearanceDropDownHeader.Options.UseFont = True
        Me.SYLE_CTRL.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SYLE_CTRL.AppearanceFocused.Options.UseFont = True
        Me.SYLE_CTRL.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.SYLE_CTRL.AppearanceReadOnly.Options.UseFont = True
        '
        'xtraXLDataCompfrm
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(978, 438)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraXLDataCompfrm.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraXLDataCompfrm"
        Me.ShowInTaskbar = False
        Me.Text = "AutoReconciliationfrm"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_XL_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_MY_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TO_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FRM_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_XL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_MYSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STRUCTRE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_XL_PATH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYCTRLITM_PMSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SYLE_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents BTN_BRO_XL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_XL_PATH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_STRUCTRE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_MYSQL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_XL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterItem1 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents TextEdit2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_ACCOUNT As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TXT_TO_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_FRM_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LAYCTRLITM_PMSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_MY_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FLX_XL_TOTAL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SYLE_CTRL As DevExpress.XtraEditors.StyleController
End Class
