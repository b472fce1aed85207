<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraSMSAG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraSMSAG))
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.BTN_UPDATEMSG = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_MSG_LENGTH = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.MEMEDIT = New DevExpress.XtraEditors.MemoEdit()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_FROM_DT = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.RB_SMSTYPE = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_SUPP = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_CUST = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_CITY = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.CMB_STATE = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_TO_DT = New C1.Win.C1Input.C1DateEdit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.MEMEDIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_FROM_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RB_SMSTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CUST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_STATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TO_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(881, 52)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(122, 23)
        Me.BTN_LOAD.TabIndex = 8
        Me.BTN_LOAD.Text = "Load SMS [F5]"
        '
        'PBAR
        '
        Me.PBAR.EditValue = "50"
        Me.PBAR.Location = New System.Drawing.Point(3, 83)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.EndColor = System.Drawing.Color.DodgerBlue
        Me.PBAR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBAR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.StartColor = System.Drawing.Color.DodgerBlue
        Me.PBAR.Size = New System.Drawing.Size(1000, 4)
        Me.PBAR.TabIndex = 26
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.BTN_UPDATEMSG)
        Me.PanelControl1.Controls.Add(Me.LBL_MSG_LENGTH)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.MEMEDIT)
        Me.PanelControl1.Controls.Add(Me.FLX)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 92)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1000, 357)
        Me.PanelControl1.TabIndex = 9
        '
        'BTN_UPDATEMSG
        '
        Me.BTN_UPDATEMSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_UPDATEMSG.Appearance.Options.UseFont = True
        Me.BTN_UPDATEMSG.Location = New System.Drawing.Point(770, 329)
        Me.BTN_UPDATEMSG.Name = "BTN_UPDATEMSG"
        Me.BTN_UPDATEMSG.Size = New System.Drawing.Size(226, 23)
        Me.BTN_UPDATEMSG.TabIndex = 11
        Me.BTN_UPDATEMSG.Text = "Update Message [F6]"
        '
        'LBL_MSG_LENGTH
        '
        Me.LBL_MSG_LENGTH.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG_LENGTH.Appearance.Options.UseFont = True
        Me.LBL_MSG_LENGTH.Location = New System.Drawing.Point(873, 282)
        Me.LBL_MSG_LENGTH.Name = "LBL_MSG_LENGTH"
        Me.LBL_MSG_LENGTH.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG_LENGTH.TabIndex = 4
        Me.LBL_MSG_LENGTH.Text = "#"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(770, 282)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Message Length:"
        '
        'MEMEDIT
        '
        Me.MEMEDIT.Location = New System.Drawing.Point(5, 277)
        Me.MEMEDIT.Name = "MEMEDIT"
        Me.MEMEDIT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MEMEDIT.Properties.Appearance.Options.UseFont = True
        Me.MEMEDIT.Size = New System.Drawing.Size(759, 75)
        Me.MEMEDIT.TabIndex = 10
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(5, 6)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(990, 269)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 1
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(896, 455)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_CLOSE.TabIndex = 13
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(785, 455)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(107, 23)
        Me.BTN_OK.TabIndex = 12
        Me.BTN_OK.Text = "Send [F8]"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(673, 455)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(107, 23)
        Me.BTN_CANCEL.TabIndex = 14
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel [F7]"
        '
        'TXT_FROM_DT
        '
        Me.TXT_FROM_DT.AllowSpinLoop = False
        Me.TXT_FROM_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_FROM_DT.Calendar.DayNameLength = 1
        Me.TXT_FROM_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FROM_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FROM_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_FROM_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_FROM_DT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_FROM_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_FROM_DT.Location = New System.Drawing.Point(282, 7)
        Me.TXT_FROM_DT.Name = "TXT_FROM_DT"
        Me.TXT_FROM_DT.Size = New System.Drawing.Size(116, 21)
        Me.TXT_FROM_DT.TabIndex = 2
        Me.TXT_FROM_DT.Tag = Nothing
        Me.TXT_FROM_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_FROM_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(160, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(116, 16)
        Me.LabelControl1.TabIndex = 30
        Me.LabelControl1.Text = "Voucher From Date:"
        '
        'RB_SMSTYPE
        '
        Me.RB_SMSTYPE.EditValue = True
        Me.RB_SMSTYPE.EnterMoveNextControl = True
        Me.RB_SMSTYPE.Location = New System.Drawing.Point(8, 3)
        Me.RB_SMSTYPE.Name = "RB_SMSTYPE"
        Me.RB_SMSTYPE.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RB_SMSTYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_SMSTYPE.Properties.Appearance.Options.UseBackColor = True
        Me.RB_SMSTYPE.Properties.Appearance.Options.UseFont = True
        Me.RB_SMSTYPE.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RB_SMSTYPE.Properties.Columns = 1
        Me.RB_SMSTYPE.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Bill Details"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Payment Details")})
        Me.RB_SMSTYPE.Size = New System.Drawing.Size(129, 74)
        Me.RB_SMSTYPE.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(160, 59)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl2.TabIndex = 31
        Me.LabelControl2.Text = "Customer:"
        '
        'CMB_SUPP
        '
        Me.CMB_SUPP.EnterMoveNextControl = True
        Me.CMB_SUPP.Location = New System.Drawing.Point(282, 31)
        Me.CMB_SUPP.Name = "CMB_SUPP"
        Me.CMB_SUPP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SUPP.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SUPP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CMB_SUPP.Size = New System.Drawing.Size(264, 22)
        Me.CMB_SUPP.TabIndex = 4
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(160, 34)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(52, 16)
        Me.LabelControl4.TabIndex = 33
        Me.LabelControl4.Text = "Supplier:"
        '
        'CMB_CUST
        '
        Me.CMB_CUST.EnterMoveNextControl = True
        Me.CMB_CUST.Location = New System.Drawing.Point(282, 56)
        Me.CMB_CUST.Name = "CMB_CUST"
        Me.CMB_CUST.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CUST.Properties.Appearance.Options.UseFont = True
        Me.CMB_CUST.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUST.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CUST.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUST.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CUST.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUST.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CUST.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CUST.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CUST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CMB_CUST.Size = New System.Drawing.Size(264, 22)
        Me.CMB_CUST.TabIndex = 5
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(552, 34)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(26, 16)
        Me.LabelControl5.TabIndex = 35
        Me.LabelControl5.Text = "City:"
        '
        'CMB_CITY
        '
        Me.CMB_CITY.EnterMoveNextControl = True
        Me.CMB_CITY.Location = New System.Drawing.Point(593, 31)
        Me.CMB_CITY.Name = "CMB_CITY"
        Me.CMB_CITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CITY.Properties.Appearance.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CITY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CITY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CMB_CITY.Size = New System.Drawing.Size(277, 22)
        Me.CMB_CITY.TabIndex = 6
        '
        'CMB_STATE
        '
        Me.CMB_STATE.EnterMoveNextControl = True
        Me.CMB_STATE.Location = New System.Drawing.Point(593, 56)
        Me.CMB_STATE.Name = "CMB_STATE"
        Me.CMB_STATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STATE.Properties.Appearance.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_STATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CMB_STATE.Size = New System.Drawing.Size(277, 22)
        Me.CMB_STATE.TabIndex = 7
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(552, 59)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(35, 16)
        Me.LabelControl6.TabIndex = 37
        Me.LabelControl6.Text = "State:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(404, 9)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(20, 16)
        Me.LabelControl7.TabIndex = 38
        Me.LabelControl7.Text = "To:"
        '
        'TXT_TO_DT
        '
        Me.TXT_TO_DT.AllowSpinLoop = False
        Me.TXT_TO_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_TO_DT.Calendar.DayNameLength = 1
        Me.TXT_TO_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_TO_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_TO_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_TO_DT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TO_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_TO_DT.Location = New System.Drawing.Point(430, 7)
        Me.TXT_TO_DT.Name = "TXT_TO_DT"
        Me.TXT_TO_DT.Size = New System.Drawing.Size(116, 21)
        Me.TXT_TO_DT.TabIndex = 3
        Me.TXT_TO_DT.Tag = Nothing
        Me.TXT_TO_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_TO_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'xtraSMSAG
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 483)
        Me.Controls.Add(Me.TXT_TO_DT)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.CMB_STATE)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.CMB_CITY)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.CMB_CUST)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.CMB_SUPP)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.RB_SMSTYPE)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.TXT_FROM_DT)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.BTN_LOAD)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraSMSAG"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraSMS"
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.MEMEDIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FROM_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RB_SMSTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CUST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TO_DT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MEMEDIT As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_MSG_LENGTH As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_UPDATEMSG As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_FROM_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RB_SMSTYPE As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_SUPP As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_CUST As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_CITY As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents CMB_STATE As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_TO_DT As C1.Win.C1Input.C1DateEdit
End Class
