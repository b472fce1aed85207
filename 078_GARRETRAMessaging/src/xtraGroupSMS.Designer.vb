<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraGroupSMS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraGroupSMS))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBL_BAR1 = New System.Windows.Forms.Label()
        Me.LBL_BAR5 = New System.Windows.Forms.Label()
        Me.LBL_BAR4 = New System.Windows.Forms.Label()
        Me.LBL_BAR3 = New System.Windows.Forms.Label()
        Me.LBL_BAR2 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GRP_MODEM = New DevExpress.XtraEditors.GroupControl()
        Me.LBL_OPERATOR = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_MODEL = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LBL_MSG_LENGTH = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MSG = New DevExpress.XtraEditors.MemoEdit()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SEND = New DevExpress.XtraEditors.SimpleButton()
        Me.TMR = New System.Windows.Forms.Timer(Me.components)
        Me.GRP_INTERNET = New DevExpress.XtraEditors.GroupControl()
        Me.LBL_ISP = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.RB_OPTNS = New DevExpress.XtraEditors.RadioGroup()
        Me.GRP_SASTRADE = New DevExpress.XtraEditors.GroupControl()
        Me.CHK_CONTAN = New DevExpress.XtraEditors.CheckEdit()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_ACGROUP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.GRP_SASRETAIL = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_AREA = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_OTHERS = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.BTN_PRINT = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1.SuspendLayout()
        CType(Me.GRP_MODEM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_MODEM.SuspendLayout()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MSG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRP_INTERNET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_INTERNET.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.RB_OPTNS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRP_SASTRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_SASTRADE.SuspendLayout()
        CType(Me.CHK_CONTAN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_ACGROUP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRP_SASRETAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_SASRETAIL.SuspendLayout()
        CType(Me.CMB_AREA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_OTHERS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LBL_BAR1)
        Me.Panel1.Controls.Add(Me.LBL_BAR5)
        Me.Panel1.Controls.Add(Me.LBL_BAR4)
        Me.Panel1.Controls.Add(Me.LBL_BAR3)
        Me.Panel1.Controls.Add(Me.LBL_BAR2)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Location = New System.Drawing.Point(5, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(45, 40)
        Me.Panel1.TabIndex = 24
        '
        'LBL_BAR1
        '
        Me.LBL_BAR1.BackColor = System.Drawing.Color.DodgerBlue
        Me.LBL_BAR1.Location = New System.Drawing.Point(7, 26)
        Me.LBL_BAR1.Name = "LBL_BAR1"
        Me.LBL_BAR1.Size = New System.Drawing.Size(5, 4)
        Me.LBL_BAR1.TabIndex = 33
        Me.LBL_BAR1.Text = "Label7"
        '
        'LBL_BAR5
        '
        Me.LBL_BAR5.BackColor = System.Drawing.Color.DodgerBlue
        Me.LBL_BAR5.Location = New System.Drawing.Point(31, 10)
        Me.LBL_BAR5.Name = "LBL_BAR5"
        Me.LBL_BAR5.Size = New System.Drawing.Size(5, 20)
        Me.LBL_BAR5.TabIndex = 36
        Me.LBL_BAR5.Text = "Label9"
        '
        'LBL_BAR4
        '
        Me.LBL_BAR4.BackColor = System.Drawing.Color.DodgerBlue
        Me.LBL_BAR4.Location = New System.Drawing.Point(25, 14)
        Me.LBL_BAR4.Name = "LBL_BAR4"
        Me.LBL_BAR4.Size = New System.Drawing.Size(5, 16)
        Me.LBL_BAR4.TabIndex = 37
        Me.LBL_BAR4.Text = "Label9"
        '
        'LBL_BAR3
        '
        Me.LBL_BAR3.BackColor = System.Drawing.Color.DodgerBlue
        Me.LBL_BAR3.Location = New System.Drawing.Point(19, 17)
        Me.LBL_BAR3.Name = "LBL_BAR3"
        Me.LBL_BAR3.Size = New System.Drawing.Size(5, 13)
        Me.LBL_BAR3.TabIndex = 35
        Me.LBL_BAR3.Text = "Label10"
        '
        'LBL_BAR2
        '
        Me.LBL_BAR2.BackColor = System.Drawing.Color.DodgerBlue
        Me.LBL_BAR2.Location = New System.Drawing.Point(13, 21)
        Me.LBL_BAR2.Name = "LBL_BAR2"
        Me.LBL_BAR2.Size = New System.Drawing.Size(5, 9)
        Me.LBL_BAR2.TabIndex = 34
        Me.LBL_BAR2.Text = "Label8"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label16.Location = New System.Drawing.Point(31, 29)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(5, 3)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Label16"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label14.Location = New System.Drawing.Point(25, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(5, 3)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "Label14"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label15.Location = New System.Drawing.Point(19, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(5, 3)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = "Label15"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label13.Location = New System.Drawing.Point(13, 29)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(5, 3)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label12.Location = New System.Drawing.Point(7, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(5, 3)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Label12"
        '
        'GRP_MODEM
        '
        Me.GRP_MODEM.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRP_MODEM.AppearanceCaption.Options.UseFont = True
        Me.GRP_MODEM.Controls.Add(Me.LBL_OPERATOR)
        Me.GRP_MODEM.Controls.Add(Me.Panel1)
        Me.GRP_MODEM.Controls.Add(Me.LBL_MODEL)
        Me.GRP_MODEM.Location = New System.Drawing.Point(3, 3)
        Me.GRP_MODEM.Name = "GRP_MODEM"
        Me.GRP_MODEM.Size = New System.Drawing.Size(369, 72)
        Me.GRP_MODEM.TabIndex = 1
        Me.GRP_MODEM.Text = "Device"
        '
        'LBL_OPERATOR
        '
        Me.LBL_OPERATOR.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_OPERATOR.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LBL_OPERATOR.Location = New System.Drawing.Point(59, 28)
        Me.LBL_OPERATOR.Name = "LBL_OPERATOR"
        Me.LBL_OPERATOR.Size = New System.Drawing.Size(10, 14)
        Me.LBL_OPERATOR.TabIndex = 28
        Me.LBL_OPERATOR.Text = "#"
        '
        'LBL_MODEL
        '
        Me.LBL_MODEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MODEL.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LBL_MODEL.Location = New System.Drawing.Point(59, 45)
        Me.LBL_MODEL.Name = "LBL_MODEL"
        Me.LBL_MODEL.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MODEL.TabIndex = 0
        Me.LBL_MODEL.Text = "#"
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(834, 81)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(157, 23)
        Me.BTN_LOAD.TabIndex = 27
        Me.BTN_LOAD.Text = "Load SMS [F5]"
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(3, 79)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Size = New System.Drawing.Size(1000, 4)
        Me.PBAR.TabIndex = 26
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.FLX)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 195)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1000, 297)
        Me.PanelControl1.TabIndex = 2
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Single
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(5, 4)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(990, 290)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 2
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'LBL_MSG_LENGTH
        '
        Me.LBL_MSG_LENGTH.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG_LENGTH.Location = New System.Drawing.Point(937, 25)
        Me.LBL_MSG_LENGTH.Name = "LBL_MSG_LENGTH"
        Me.LBL_MSG_LENGTH.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG_LENGTH.TabIndex = 4
        Me.LBL_MSG_LENGTH.Text = "#"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(834, 25)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Message Length:"
        '
        'TXT_MSG
        '
        Me.TXT_MSG.Location = New System.Drawing.Point(5, 24)
        Me.TXT_MSG.Name = "TXT_MSG"
        Me.TXT_MSG.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_MSG.Properties.Appearance.Options.UseFont = True
        Me.TXT_MSG.Size = New System.Drawing.Size(823, 78)
        Me.TXT_MSG.TabIndex = 3
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(896, 498)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_CLOSE.TabIndex = 5
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SEND
        '
        Me.BTN_SEND.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SEND.Appearance.Options.UseFont = True
        Me.BTN_SEND.Location = New System.Drawing.Point(670, 498)
        Me.BTN_SEND.Name = "BTN_SEND"
        Me.BTN_SEND.Size = New System.Drawing.Size(107, 23)
        Me.BTN_SEND.TabIndex = 3
        Me.BTN_SEND.Text = "Send [F8]"
        '
        'TMR
        '
        Me.TMR.Interval = 1500
        '
        'GRP_INTERNET
        '
        Me.GRP_INTERNET.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRP_INTERNET.AppearanceCaption.Options.UseFont = True
        Me.GRP_INTERNET.Controls.Add(Me.LBL_ISP)
        Me.GRP_INTERNET.Location = New System.Drawing.Point(20, 3)
        Me.GRP_INTERNET.Name = "GRP_INTERNET"
        Me.GRP_INTERNET.Size = New System.Drawing.Size(369, 72)
        Me.GRP_INTERNET.TabIndex = 28
        Me.GRP_INTERNET.Text = "Internet"
        '
        'LBL_ISP
        '
        Me.LBL_ISP.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ISP.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LBL_ISP.Location = New System.Drawing.Point(9, 28)
        Me.LBL_ISP.Name = "LBL_ISP"
        Me.LBL_ISP.Size = New System.Drawing.Size(10, 14)
        Me.LBL_ISP.TabIndex = 28
        Me.LBL_ISP.Text = "#"
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.TXT_MSG)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.BTN_LOAD)
        Me.GroupControl1.Controls.Add(Me.LBL_MSG_LENGTH)
        Me.GroupControl1.Location = New System.Drawing.Point(3, 86)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(1000, 107)
        Me.GroupControl1.TabIndex = 29
        Me.GroupControl1.Text = "Message"
        '
        'RB_OPTNS
        '
        Me.RB_OPTNS.EditValue = True
        Me.RB_OPTNS.EnterMoveNextControl = True
        Me.RB_OPTNS.Location = New System.Drawing.Point(395, 3)
        Me.RB_OPTNS.Name = "RB_OPTNS"
        Me.RB_OPTNS.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_OPTNS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_OPTNS.Properties.Appearance.Options.UseBackColor = True
        Me.RB_OPTNS.Properties.Appearance.Options.UseFont = True
        Me.RB_OPTNS.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_OPTNS.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "SMS for GARRETRA Retail"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "SMS for GARRETRA Trading")})
        Me.RB_OPTNS.Size = New System.Drawing.Size(157, 72)
        Me.RB_OPTNS.TabIndex = 30
        '
        'GRP_SASTRADE
        '
        Me.GRP_SASTRADE.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRP_SASTRADE.AppearanceCaption.Options.UseFont = True
        Me.GRP_SASTRADE.Controls.Add(Me.CHK_CONTAN)
        Me.GRP_SASTRADE.Controls.Add(Me.TXT_SEARCH)
        Me.GRP_SASTRADE.Controls.Add(Me.LabelControl5)
        Me.GRP_SASTRADE.Controls.Add(Me.LabelControl1)
        Me.GRP_SASTRADE.Controls.Add(Me.CMB_ACGROUP)
        Me.GRP_SASTRADE.Location = New System.Drawing.Point(558, 3)
        Me.GRP_SASTRADE.Name = "GRP_SASTRADE"
        Me.GRP_SASTRADE.ShowCaption = False
        Me.GRP_SASTRADE.Size = New System.Drawing.Size(445, 72)
        Me.GRP_SASTRADE.TabIndex = 31
        Me.GRP_SASTRADE.Text = "Internet"
        '
        'CHK_CONTAN
        '
        Me.CHK_CONTAN.EnterMoveNextControl = True
        Me.CHK_CONTAN.Location = New System.Drawing.Point(97, 36)
        Me.CHK_CONTAN.Name = "CHK_CONTAN"
        Me.CHK_CONTAN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CONTAN.Properties.Appearance.Options.UseFont = True
        Me.CHK_CONTAN.Properties.Caption = "Contains Search"
        Me.CHK_CONTAN.Size = New System.Drawing.Size(117, 21)
        Me.CHK_CONTAN.TabIndex = 4
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.EnterMoveNextControl = True
        Me.TXT_SEARCH.Location = New System.Drawing.Point(220, 36)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SEARCH.Size = New System.Drawing.Size(216, 22)
        Me.TXT_SEARCH.TabIndex = 3
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(5, 39)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(45, 16)
        Me.LabelControl5.TabIndex = 2
        Me.LabelControl5.Text = "Search:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(88, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Account Group:"
        '
        'CMB_ACGROUP
        '
        Me.CMB_ACGROUP.Location = New System.Drawing.Point(99, 6)
        Me.CMB_ACGROUP.Name = "CMB_ACGROUP"
        Me.CMB_ACGROUP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_ACGROUP.Properties.Appearance.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_ACGROUP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_ACGROUP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_ACGROUP.Size = New System.Drawing.Size(337, 22)
        Me.CMB_ACGROUP.TabIndex = 1
        '
        'GRP_SASRETAIL
        '
        Me.GRP_SASRETAIL.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRP_SASRETAIL.AppearanceCaption.Options.UseFont = True
        Me.GRP_SASRETAIL.Controls.Add(Me.LabelControl4)
        Me.GRP_SASRETAIL.Controls.Add(Me.LabelControl2)
        Me.GRP_SASRETAIL.Controls.Add(Me.CMB_AREA)
        Me.GRP_SASRETAIL.Controls.Add(Me.CMB_OTHERS)
        Me.GRP_SASRETAIL.Location = New System.Drawing.Point(281, 226)
        Me.GRP_SASRETAIL.Name = "GRP_SASRETAIL"
        Me.GRP_SASRETAIL.ShowCaption = False
        Me.GRP_SASRETAIL.Size = New System.Drawing.Size(445, 72)
        Me.GRP_SASRETAIL.TabIndex = 32
        Me.GRP_SASRETAIL.Text = "Internet"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(5, 42)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(33, 16)
        Me.LabelControl4.TabIndex = 0
        Me.LabelControl4.Text = "Type:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(5, 14)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(32, 16)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "Area:"
        '
        'CMB_AREA
        '
        Me.CMB_AREA.Location = New System.Drawing.Point(43, 11)
        Me.CMB_AREA.Name = "CMB_AREA"
        Me.CMB_AREA.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AREA.Properties.Appearance.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_AREA.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_AREA.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_AREA.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AREA.Size = New System.Drawing.Size(393, 22)
        Me.CMB_AREA.TabIndex = 1
        '
        'CMB_OTHERS
        '
        Me.CMB_OTHERS.Location = New System.Drawing.Point(43, 39)
        Me.CMB_OTHERS.Name = "CMB_OTHERS"
        Me.CMB_OTHERS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_OTHERS.Properties.Appearance.Options.UseFont = True
        Me.CMB_OTHERS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_OTHERS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_OTHERS.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_OTHERS.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_OTHERS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_OTHERS.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_OTHERS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_OTHERS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_OTHERS.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_OTHERS.Size = New System.Drawing.Size(393, 22)
        Me.CMB_OTHERS.TabIndex = 2
        '
        'BTN_PRINT
        '
        Me.BTN_PRINT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_PRINT.Appearance.Options.UseFont = True
        Me.BTN_PRINT.Location = New System.Drawing.Point(783, 498)
        Me.BTN_PRINT.Name = "BTN_PRINT"
        Me.BTN_PRINT.Size = New System.Drawing.Size(107, 23)
        Me.BTN_PRINT.TabIndex = 4
        Me.BTN_PRINT.Text = "Print [Ctrl+P]"
        '
        'xtraGroupSMS
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 525)
        Me.Controls.Add(Me.BTN_PRINT)
        Me.Controls.Add(Me.GRP_SASRETAIL)
        Me.Controls.Add(Me.GRP_SASTRADE)
        Me.Controls.Add(Me.RB_OPTNS)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.GRP_INTERNET)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.BTN_SEND)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.GRP_MODEM)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraGroupSMS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtra Group SMS"
        Me.Panel1.ResumeLayout(False)
        CType(Me.GRP_MODEM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_MODEM.ResumeLayout(False)
        Me.GRP_MODEM.PerformLayout()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MSG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRP_INTERNET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_INTERNET.ResumeLayout(False)
        Me.GRP_INTERNET.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.RB_OPTNS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRP_SASTRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_SASTRADE.ResumeLayout(False)
        Me.GRP_SASTRADE.PerformLayout()
        CType(Me.CHK_CONTAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ACGROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRP_SASRETAIL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_SASRETAIL.ResumeLayout(False)
        Me.GRP_SASRETAIL.PerformLayout()
        CType(Me.CMB_AREA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_OTHERS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LBL_BAR1 As System.Windows.Forms.Label
    Friend WithEvents LBL_BAR5 As System.Windows.Forms.Label
    Friend WithEvents LBL_BAR4 As System.Windows.Forms.Label
    Friend WithEvents LBL_BAR3 As System.Windows.Forms.Label
    Friend WithEvents LBL_BAR2 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GRP_MODEM As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LBL_MODEL As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SEND As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_MSG As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_MSG_LENGTH As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TMR As System.Windows.Forms.Timer
    Friend WithEvents LBL_OPERATOR As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GRP_INTERNET As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LBL_ISP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RB_OPTNS As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GRP_SASTRADE As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GRP_SASRETAIL As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_AREA As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_ACGROUP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_OTHERS As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SEARCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CHK_CONTAN As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BTN_PRINT As DevExpress.XtraEditors.SimpleButton
End Class
