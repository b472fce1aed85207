<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraOpeningBal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraOpeningBal))
        Me.CHK_CON_SRCH = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.BTN_REFRESH = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TXT_BALANCE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TOT_CR = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TOT_DR = New DevExpress.XtraEditors.TextEdit()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_ADD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_SERACH = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCL_NEW = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LCL_CANCEL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CMB_ACGRUPS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.CHK_CON_SRCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BALANCE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_CR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_DR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SERACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCL_NEW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LCL_CANCEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ACGRUPS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CHK_CON_SRCH
        '
        Me.CHK_CON_SRCH.Location = New System.Drawing.Point(294, 6)
        Me.CHK_CON_SRCH.Name = "CHK_CON_SRCH"
        Me.CHK_CON_SRCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CON_SRCH.Properties.Appearance.Options.UseFont = True
        Me.CHK_CON_SRCH.Properties.Caption = "Contains Search [Shift+F3]"
        Me.CHK_CON_SRCH.Size = New System.Drawing.Size(222, 21)
        Me.CHK_CON_SRCH.StyleController = Me.LayoutControl1
        Me.CHK_CON_SRCH.TabIndex = 1
        Me.CHK_CON_SRCH.TabStop = False
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.CMB_ACGRUPS)
        Me.LayoutControl1.Controls.Add(Me.BTN_REFRESH)
        Me.LayoutControl1.Controls.Add(Me.PBAR)
        Me.LayoutControl1.Controls.Add(Me.TXT_BALANCE)
        Me.LayoutControl1.Controls.Add(Me.TXT_TOT_CR)
        Me.LayoutControl1.Controls.Add(Me.TXT_TOT_DR)
        Me.LayoutControl1.Controls.Add(Me.FLX)
        Me.LayoutControl1.Controls.Add(Me.BTN_CANCEL)
        Me.LayoutControl1.Controls.Add(Me.CHK_CON_SRCH)
        Me.LayoutControl1.Controls.Add(Me.BTN_CLOSE)
        Me.LayoutControl1.Controls.Add(Me.BTN_ADD)
        Me.LayoutControl1.Controls.Add(Me.BTN_SAVE)
        Me.LayoutControl1.Controls.Add(Me.TXT_SERACH)
        Me.LayoutControl1.Controls.Add(Me.BTN_DEL)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1102, 501)
        Me.LayoutControl1.TabIndex = 7
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'BTN_REFRESH
        '
        Me.BTN_REFRESH.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_REFRESH.Appearance.Options.UseFont = True
        Me.BTN_REFRESH.Location = New System.Drawing.Point(326, 472)
        Me.BTN_REFRESH.Name = "BTN_REFRESH"
        Me.BTN_REFRESH.Size = New System.Drawing.Size(119, 23)
        Me.BTN_REFRESH.StyleController = Me.LayoutControl1
        Me.BTN_REFRESH.TabIndex = 8
        Me.BTN_REFRESH.TabStop = False
        Me.BTN_REFRESH.Text = "Refresh [F5]"
        '
        'PBAR
        '
        Me.PBAR.EnterMoveNextControl = True
        Me.PBAR.Location = New System.Drawing.Point(6, 472)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(316, 18)
        Me.PBAR.StyleController = Me.LayoutControl1
        Me.PBAR.TabIndex = 10
        '
        'TXT_BALANCE
        '
        Me.TXT_BALANCE.EditValue = "0.000"
        Me.TXT_BALANCE.EnterMoveNextControl = True
        Me.TXT_BALANCE.Location = New System.Drawing.Point(1014, 6)
        Me.TXT_BALANCE.Name = "TXT_BALANCE"
        Me.TXT_BALANCE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BALANCE.Properties.Appearance.Options.UseFont = True
        Me.TXT_BALANCE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_BALANCE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_BALANCE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BALANCE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BALANCE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BALANCE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BALANCE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BALANCE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BALANCE.Properties.ReadOnly = True
        Me.TXT_BALANCE.Size = New System.Drawing.Size(82, 20)
        Me.TXT_BALANCE.StyleController = Me.LayoutControl1
        Me.TXT_BALANCE.TabIndex = 9
        Me.TXT_BALANCE.TabStop = False
        '
        'TXT_TOT_CR
        '
        Me.TXT_TOT_CR.EditValue = "0.000"
        Me.TXT_TOT_CR.EnterMoveNextControl = True
        Me.TXT_TOT_CR.Location = New System.Drawing.Point(821, 6)
        Me.TXT_TOT_CR.Name = "TXT_TOT_CR"
        Me.TXT_TOT_CR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_CR.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_CR.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TOT_CR.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_CR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_CR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_CR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_CR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_CR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_CR.Properties.ReadOnly = True
        Me.TXT_TOT_CR.Size = New System.Drawing.Size(98, 20)
        Me.TXT_TOT_CR.StyleController = Me.LayoutControl1
        Me.TXT_TOT_CR.TabIndex = 8
        Me.TXT_TOT_CR.TabStop = False
        '
        'TXT_TOT_DR
        '
        Me.TXT_TOT_DR.EditValue = "0.000"
        Me.TXT_TOT_DR.EnterMoveNextControl = True
        Me.TXT_TOT_DR.Location = New System.Drawing.Point(611, 6)
        Me.TXT_TOT_DR.Name = "TXT_TOT_DR"
        Me.TXT_TOT_DR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_DR.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_DR.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TOT_DR.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_DR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_DR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOT_DR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOT_DR.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOT_DR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_DR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_DR.Properties.ReadOnly = True
        Me.TXT_TOT_DR.Size = New System.Drawing.Size(115, 20)
        Me.TXT_TOT_DR.StyleController = Me.LayoutControl1
        Me.TXT_TOT_DR.TabIndex = 7
        Me.TXT_TOT_DR.TabStop = False
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(6, 58)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.Size = New System.Drawing.Size(1090, 410)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 2
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.ForeColor = System.Drawing.Color.Red
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Appearance.Options.UseForeColor = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(449, 472)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(118, 23)
        Me.BTN_CANCEL.StyleController = Me.LayoutControl1
        Me.BTN_CANCEL.TabIndex = 3
        Me.BTN_CANCEL.Text = "Cancel [Esc]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(962, 472)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(134, 23)
        Me.BTN_CLOSE.StyleController = Me.LayoutControl1
        Me.BTN_CLOSE.TabIndex = 6
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_ADD
        '
        Me.BTN_ADD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_ADD.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.BTN_ADD.Appearance.Options.UseFont = True
        Me.BTN_ADD.Appearance.Options.UseForeColor = True
        Me.BTN_ADD.Location = New System.Drawing.Point(571, 472)
        Me.BTN_ADD.Name = "BTN_ADD"
        Me.BTN_ADD.Size = New System.Drawing.Size(124, 23)
        Me.BTN_ADD.StyleController = Me.LayoutControl1
        Me.BTN_ADD.TabIndex = 3
        Me.BTN_ADD.Text = "New [Ctrl+N]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(825, 472)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(133, 23)
        Me.BTN_SAVE.StyleController = Me.LayoutControl1
        Me.BTN_SAVE.TabIndex = 5
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'TXT_SERACH
        '
        Me.TXT_SERACH.Location = New System.Drawing.Point(97, 6)
        Me.TXT_SERACH.Name = "TXT_SERACH"
        Me.TXT_SERACH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SERACH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SERACH.Size = New System.Drawing.Size(193, 22)
        Me.TXT_SERACH.StyleController = Me.LayoutControl1
        Me.TXT_SERACH.TabIndex = 0
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(699, 472)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.Size = New System.Drawing.Size(122, 23)
        Me.BTN_DEL.StyleController = Me.LayoutControl1
        Me.BTN_DEL.TabIndex = 4
        Me.BTN_DEL.Text = "Delete [Ctrl+D]"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.LCL_NEW, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LCL_CANCEL, Me.LayoutControlItem12, Me.LayoutControlItem3, Me.LayoutControlItem5, Me.LayoutControlItem11, Me.LayoutControlItem13, Me.LayoutControlItem14, Me.EmptySpaceItem1})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1102, 501)
        Me.LayoutControlGroup1.Text = "LayoutControlGroup1"
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TXT_SERACH
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(288, 26)
        Me.LayoutControlItem1.Text = "Search [F3]:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.CHK_CON_SRCH
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(288, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(226, 26)
        Me.LayoutControlItem2.Text = "LayoutControlItem2"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.FLX
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1094, 414)
        Me.LayoutControlItem4.Text = "LayoutControlItem4"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextToControlDistance = 0
        Me.LayoutControlItem4.TextVisible = False
        '
        'LCL_NEW
        '
        Me.LCL_NEW.Control = Me.BTN_ADD
        Me.LCL_NEW.CustomizationFormText = "LayoutControlItem5"
        Me.LCL_NEW.Location = New System.Drawing.Point(565, 466)
        Me.LCL_NEW.MaxSize = New System.Drawing.Size(128, 27)
        Me.LCL_NEW.MinSize = New System.Drawing.Size(128, 27)
        Me.LCL_NEW.Name = "LCL_NEW"
        Me.LCL_NEW.Size = New System.Drawing.Size(128, 27)
        Me.LCL_NEW.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCL_NEW.Text = "LCL_NEW"
        Me.LCL_NEW.TextSize = New System.Drawing.Size(0, 0)
        Me.LCL_NEW.TextToControlDistance = 0
        Me.LCL_NEW.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.BTN_DEL
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(693, 466)
        Me.LayoutControlItem6.MaxSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(126, 27)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.Text = "LayoutControlItem6"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextToControlDistance = 0
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.BTN_SAVE
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(819, 466)
        Me.LayoutControlItem7.MaxSize = New System.Drawing.Size(137, 27)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(137, 27)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(137, 27)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.Text = "LayoutControlItem7"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.BTN_CLOSE
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(956, 466)
        Me.LayoutControlItem8.MaxSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(138, 27)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.Text = "LayoutControlItem8"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextToControlDistance = 0
        Me.LayoutControlItem8.TextVisible = False
        '
        'LCL_CANCEL
        '
        Me.LCL_CANCEL.Control = Me.BTN_CANCEL
        Me.LCL_CANCEL.CustomizationFormText = "LayoutControlItem9"
        Me.LCL_CANCEL.Location = New System.Drawing.Point(443, 466)
        Me.LCL_CANCEL.MaxSize = New System.Drawing.Size(122, 27)
        Me.LCL_CANCEL.MinSize = New System.Drawing.Size(122, 27)
        Me.LCL_CANCEL.Name = "LCL_CANCEL"
        Me.LCL_CANCEL.Size = New System.Drawing.Size(122, 27)
        Me.LCL_CANCEL.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LCL_CANCEL.Text = "LCL_CANCEL"
        Me.LCL_CANCEL.TextSize = New System.Drawing.Size(0, 0)
        Me.LCL_CANCEL.TextToControlDistance = 0
        Me.LCL_CANCEL.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.PBAR
        Me.LayoutControlItem12.CustomizationFormText = "LayoutControlItem12"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 466)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(320, 27)
        Me.LayoutControlItem12.Text = "LayoutControlItem12"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextToControlDistance = 0
        Me.LayoutControlItem12.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.TXT_TOT_DR
        Me.LayoutControlItem3.CustomizationFormText = "Total Debit:"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(514, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(210, 26)
        Me.LayoutControlItem3.Text = "Total Debit:"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem5.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem5.Control = Me.TXT_TOT_CR
        Me.LayoutControlItem5.CustomizationFormText = "Total Credit:"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(724, 0)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(193, 26)
        Me.LayoutControlItem5.Text = "Total Credit:"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem11.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem11.Control = Me.TXT_BALANCE
        Me.LayoutControlItem11.CustomizationFormText = "Balance:"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(917, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(177, 26)
        Me.LayoutControlItem11.Text = "Balance:"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(88, 16)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.BTN_REFRESH
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(320, 466)
        Me.LayoutControlItem13.MaxSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.MinSize = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(123, 27)
        Me.LayoutControlItem13.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem13.Text = "LayoutControlItem13"
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextToControlDistance = 0
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem10, Me.LayoutControlItem9, Me.EmptySpaceItem2})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1096, 40)
        Me.LayoutControlGroup2.Text = "LayoutControlGroup2"
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.CustomizationFormText = "LayoutControlItem10"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.Text = "LayoutControlItem10"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(50, 20)
        Me.LayoutControlItem10.TextToControlDistance = 5
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(958, 30)
        Me.LayoutControlItem9.Text = "LayoutControlItem9"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(50, 20)
        Me.LayoutControlItem9.TextToControlDistance = 5
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 30)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(958, 10)
        Me.EmptySpaceItem2.Text = "EmptySpaceItem2"
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'CMB_ACGRUPS
        '
        Me.CMB_ACGRUPS.EnterMoveNextControl = True
        Me.CMB_ACGRUPS.Location = New System.Drawing.Point(97, 32)
        Me.CMB_ACGRUPS.Name = "CMB_ACGRUPS"
        Me.CMB_ACGRUPS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGRUPS.Properties.Appearance.Options.UseFont = True
        Me.CMB_ACGRUPS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGRUPS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_ACGRUPS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGRUPS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_ACGRUPS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGRUPS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_ACGRUPS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGRUPS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_ACGRUPS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ACGRUPS.Size = New System.Drawing.Size(419, 22)
        Me.CMB_ACGRUPS.StyleController = Me.LayoutControl1
        Me.CMB_ACGRUPS.TabIndex = 11
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem14.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem14.Control = Me.CMB_ACGRUPS
        Me.LayoutControlItem14.CustomizationFormText = "Account Group:"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(514, 26)
        Me.LayoutControlItem14.Text = "Account Group:"
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(88, 16)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(514, 26)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(580, 26)
        Me.EmptySpaceItem1.Text = "EmptySpaceItem1"
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'xtraOpeningBal
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 501)
        Me.Controls.Add(Me.LayoutControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraOpeningBal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraOpeningBal"
        CType(Me.CHK_CON_SRCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BALANCE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_CR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_DR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SERACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCL_NEW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LCL_CANCEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ACGRUPS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TXT_SERACH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_DEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CHK_CON_SRCH As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BTN_ADD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCL_NEW As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LCL_CANCEL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents BTN_BACK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TXT_TOT_DR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_TOT_CR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TXT_BALANCE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BTN_REFRESH As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CMB_ACGRUPS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
End Class
