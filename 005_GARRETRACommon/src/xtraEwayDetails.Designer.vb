<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraEwayDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraEwayDetails))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.CMB_TRANS_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_SUPPLYTYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_DOCTYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CMB_SUBTYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_EWAYDT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_EWAYBNO = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_HSN_CODES = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_VHCLTYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_DISTANCE = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_TRANP_GSTIN = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_AIRWAY_DT = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_ARWAYNO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_VHCLENO = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TRANSP = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_DISTNCE = New DevExpress.XtraEditors.TextEdit()
        Me.CMB_MODE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.BTN_SRC_PIN = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_GSTIN = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PINCODE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_STATE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_CITY = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_ADDRESS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_PARTY = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.CMB_TRANS_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUPPLYTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DOCTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SUBTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EWAYDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EWAYBNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.TXT_HSN_CODES.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_VHCLTYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TRANP_GSTIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AIRWAY_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ARWAYNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_VHCLENO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TRANSP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DISTNCE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_MODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.TXT_GSTIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PINCODE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_STATE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_CITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ADDRESS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(6, 30)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(85, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "EWB Number:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(414, 30)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(63, 17)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "EWB Date:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(6, 79)
        Me.LabelControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(59, 17)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Sub Type:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseForeColor = True
        Me.LabelControl4.Location = New System.Drawing.Point(414, 55)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(99, 17)
        Me.LabelControl4.TabIndex = 3
        Me.LabelControl4.Text = "Document Type:"
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.Appearance.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.CMB_TRANS_TYPE)
        Me.GroupControl1.Controls.Add(Me.LabelControl22)
        Me.GroupControl1.Controls.Add(Me.CMB_SUPPLYTYPE)
        Me.GroupControl1.Controls.Add(Me.LabelControl18)
        Me.GroupControl1.Controls.Add(Me.CMB_DOCTYPE)
        Me.GroupControl1.Controls.Add(Me.CMB_SUBTYPE)
        Me.GroupControl1.Controls.Add(Me.TXT_EWAYDT)
        Me.GroupControl1.Controls.Add(Me.TXT_EWAYBNO)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Location = New System.Drawing.Point(10, 4)
        Me.GroupControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(695, 104)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "EWB Details"
        '
        'CMB_TRANS_TYPE
        '
        Me.CMB_TRANS_TYPE.EnterMoveNextControl = True
        Me.CMB_TRANS_TYPE.Location = New System.Drawing.Point(522, 76)
        Me.CMB_TRANS_TYPE.Name = "CMB_TRANS_TYPE"
        Me.CMB_TRANS_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_TRANS_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANS_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANS_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANS_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANS_TYPE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANS_TYPE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANS_TYPE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_TRANS_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_TRANS_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_TRANS_TYPE.Properties.Items.AddRange(New Object() {"Regular", "Bill To-Ship To", "Bill From-Dispatch From", "Combination of 2 and 3"})
        Me.CMB_TRANS_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_TRANS_TYPE.Size = New System.Drawing.Size(168, 24)
        Me.CMB_TRANS_TYPE.TabIndex = 5
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl22.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Appearance.Options.UseForeColor = True
        Me.LabelControl22.Location = New System.Drawing.Point(414, 79)
        Me.LabelControl22.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(106, 17)
        Me.LabelControl22.TabIndex = 14
        Me.LabelControl22.Text = "Transaction Type:"
        '
        'CMB_SUPPLYTYPE
        '
        Me.CMB_SUPPLYTYPE.EnterMoveNextControl = True
        Me.CMB_SUPPLYTYPE.Location = New System.Drawing.Point(129, 52)
        Me.CMB_SUPPLYTYPE.Name = "CMB_SUPPLYTYPE"
        Me.CMB_SUPPLYTYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SUPPLYTYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLYTYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLYTYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLYTYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLYTYPE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLYTYPE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLYTYPE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUPPLYTYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUPPLYTYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUPPLYTYPE.Properties.Items.AddRange(New Object() {"Inward", "Outward"})
        Me.CMB_SUPPLYTYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_SUPPLYTYPE.Size = New System.Drawing.Size(280, 24)
        Me.CMB_SUPPLYTYPE.TabIndex = 2
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl18.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Appearance.Options.UseForeColor = True
        Me.LabelControl18.Location = New System.Drawing.Point(6, 55)
        Me.LabelControl18.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(77, 17)
        Me.LabelControl18.TabIndex = 12
        Me.LabelControl18.Text = "Supply Type:"
        '
        'CMB_DOCTYPE
        '
        Me.CMB_DOCTYPE.EnterMoveNextControl = True
        Me.CMB_DOCTYPE.Location = New System.Drawing.Point(522, 52)
        Me.CMB_DOCTYPE.Name = "CMB_DOCTYPE"
        Me.CMB_DOCTYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DOCTYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCTYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCTYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCTYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCTYPE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCTYPE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCTYPE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_DOCTYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DOCTYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DOCTYPE.Properties.Items.AddRange(New Object() {"Tax Invoice", "Bill of Supply", "Bill of Entry", "Delivery Challan", "Credit Note", "Others"})
        Me.CMB_DOCTYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DOCTYPE.Size = New System.Drawing.Size(168, 24)
        Me.CMB_DOCTYPE.TabIndex = 3
        '
        'CMB_SUBTYPE
        '
        Me.CMB_SUBTYPE.EnterMoveNextControl = True
        Me.CMB_SUBTYPE.Location = New System.Drawing.Point(129, 77)
        Me.CMB_SUBTYPE.Name = "CMB_SUBTYPE"
        Me.CMB_SUBTYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SUBTYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBTYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBTYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBTYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBTYPE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBTYPE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBTYPE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_SUBTYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SUBTYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SUBTYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_SUBTYPE.Size = New System.Drawing.Size(280, 24)
        Me.CMB_SUBTYPE.TabIndex = 4
        '
        'TXT_EWAYDT
        '
        Me.TXT_EWAYDT.AllowSpinLoop = False
        Me.TXT_EWAYDT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_EWAYDT.Calendar.DayNameLength = 1
        Me.TXT_EWAYDT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EWAYDT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EWAYDT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_EWAYDT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.LongDateTime
        Me.TXT_EWAYDT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_EWAYDT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.LongDateTime
        Me.TXT_EWAYDT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_EWAYDT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EWAYDT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_EWAYDT.Location = New System.Drawing.Point(522, 28)
        Me.TXT_EWAYDT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_EWAYDT.Name = "TXT_EWAYDT"
        Me.TXT_EWAYDT.Size = New System.Drawing.Size(168, 23)
        Me.TXT_EWAYDT.TabIndex = 1
        Me.TXT_EWAYDT.Tag = Nothing
        Me.TXT_EWAYDT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_EWAYDT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_EWAYBNO
        '
        Me.TXT_EWAYBNO.EnterMoveNextControl = True
        Me.TXT_EWAYBNO.Location = New System.Drawing.Point(129, 27)
        Me.TXT_EWAYBNO.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_EWAYBNO.Name = "TXT_EWAYBNO"
        Me.TXT_EWAYBNO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EWAYBNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_EWAYBNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EWAYBNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_EWAYBNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EWAYBNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_EWAYBNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_EWAYBNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_EWAYBNO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_EWAYBNO.Size = New System.Drawing.Size(280, 24)
        Me.TXT_EWAYBNO.TabIndex = 0
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.Appearance.Options.UseFont = True
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.TXT_HSN_CODES)
        Me.GroupControl2.Controls.Add(Me.LabelControl23)
        Me.GroupControl2.Controls.Add(Me.CMB_VHCLTYPE)
        Me.GroupControl2.Controls.Add(Me.LabelControl21)
        Me.GroupControl2.Controls.Add(Me.BTN_DISTANCE)
        Me.GroupControl2.Controls.Add(Me.TXT_TRANP_GSTIN)
        Me.GroupControl2.Controls.Add(Me.TXT_AIRWAY_DT)
        Me.GroupControl2.Controls.Add(Me.TXT_ARWAYNO)
        Me.GroupControl2.Controls.Add(Me.TXT_VHCLENO)
        Me.GroupControl2.Controls.Add(Me.TXT_TRANSP)
        Me.GroupControl2.Controls.Add(Me.TXT_DISTNCE)
        Me.GroupControl2.Controls.Add(Me.CMB_MODE)
        Me.GroupControl2.Controls.Add(Me.LabelControl11)
        Me.GroupControl2.Controls.Add(Me.LabelControl10)
        Me.GroupControl2.Controls.Add(Me.LabelControl9)
        Me.GroupControl2.Controls.Add(Me.LabelControl8)
        Me.GroupControl2.Controls.Add(Me.LabelControl7)
        Me.GroupControl2.Controls.Add(Me.LabelControl5)
        Me.GroupControl2.Controls.Add(Me.LabelControl6)
        Me.GroupControl2.Location = New System.Drawing.Point(10, 112)
        Me.GroupControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(695, 159)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Transporter Details"
        '
        'TXT_HSN_CODES
        '
        Me.TXT_HSN_CODES.EnterMoveNextControl = True
        Me.TXT_HSN_CODES.Location = New System.Drawing.Point(175, 131)
        Me.TXT_HSN_CODES.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_HSN_CODES.Name = "TXT_HSN_CODES"
        Me.TXT_HSN_CODES.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_HSN_CODES.Properties.Appearance.Options.UseFont = True
        Me.TXT_HSN_CODES.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_HSN_CODES.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_HSN_CODES.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_HSN_CODES.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_HSN_CODES.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_HSN_CODES.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_HSN_CODES.Properties.ReadOnly = True
        Me.TXT_HSN_CODES.Size = New System.Drawing.Size(515, 24)
        Me.TXT_HSN_CODES.TabIndex = 9
        Me.TXT_HSN_CODES.TabStop = False
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl23.Appearance.Options.UseFont = True
        Me.LabelControl23.Location = New System.Drawing.Point(6, 134)
        Me.LabelControl23.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(71, 17)
        Me.LabelControl23.TabIndex = 14
        Me.LabelControl23.Text = "HSN Codes:"
        '
        'CMB_VHCLTYPE
        '
        Me.CMB_VHCLTYPE.EnterMoveNextControl = True
        Me.CMB_VHCLTYPE.Location = New System.Drawing.Point(522, 78)
        Me.CMB_VHCLTYPE.Name = "CMB_VHCLTYPE"
        Me.CMB_VHCLTYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_VHCLTYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_VHCLTYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_VHCLTYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_VHCLTYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_VHCLTYPE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_VHCLTYPE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_VHCLTYPE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_VHCLTYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_VHCLTYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_VHCLTYPE.Properties.Items.AddRange(New Object() {"Regular", "Over Dimensional Cargo"})
        Me.CMB_VHCLTYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_VHCLTYPE.Size = New System.Drawing.Size(168, 24)
        Me.CMB_VHCLTYPE.TabIndex = 6
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl21.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Appearance.Options.UseForeColor = True
        Me.LabelControl21.Location = New System.Drawing.Point(414, 81)
        Me.LabelControl21.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(78, 17)
        Me.LabelControl21.TabIndex = 12
        Me.LabelControl21.Text = "Vehicle Type:"
        '
        'BTN_DISTANCE
        '
        Me.BTN_DISTANCE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DISTANCE.Appearance.Options.UseFont = True
        Me.BTN_DISTANCE.Location = New System.Drawing.Point(603, 26)
        Me.BTN_DISTANCE.Name = "BTN_DISTANCE"
        Me.BTN_DISTANCE.Size = New System.Drawing.Size(87, 23)
        Me.BTN_DISTANCE.TabIndex = 2
        Me.BTN_DISTANCE.TabStop = False
        Me.BTN_DISTANCE.Text = "Search [F3]"
        '
        'TXT_TRANP_GSTIN
        '
        Me.TXT_TRANP_GSTIN.EnterMoveNextControl = True
        Me.TXT_TRANP_GSTIN.Location = New System.Drawing.Point(175, 104)
        Me.TXT_TRANP_GSTIN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_TRANP_GSTIN.Name = "TXT_TRANP_GSTIN"
        Me.TXT_TRANP_GSTIN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TRANP_GSTIN.Properties.Appearance.Options.UseFont = True
        Me.TXT_TRANP_GSTIN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRANP_GSTIN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TRANP_GSTIN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRANP_GSTIN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TRANP_GSTIN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRANP_GSTIN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TRANP_GSTIN.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_TRANP_GSTIN.Size = New System.Drawing.Size(234, 24)
        Me.TXT_TRANP_GSTIN.TabIndex = 7
        '
        'TXT_AIRWAY_DT
        '
        Me.TXT_AIRWAY_DT.AllowSpinLoop = False
        Me.TXT_AIRWAY_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_AIRWAY_DT.Calendar.DayNameLength = 1
        Me.TXT_AIRWAY_DT.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_AIRWAY_DT.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_AIRWAY_DT.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_AIRWAY_DT.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.LongDateTime
        Me.TXT_AIRWAY_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_AIRWAY_DT.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.LongDateTime
        Me.TXT_AIRWAY_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_AIRWAY_DT.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_AIRWAY_DT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_AIRWAY_DT.Location = New System.Drawing.Point(522, 105)
        Me.TXT_AIRWAY_DT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_AIRWAY_DT.Name = "TXT_AIRWAY_DT"
        Me.TXT_AIRWAY_DT.Size = New System.Drawing.Size(168, 23)
        Me.TXT_AIRWAY_DT.TabIndex = 8
        Me.TXT_AIRWAY_DT.Tag = Nothing
        Me.TXT_AIRWAY_DT.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_AIRWAY_DT.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_ARWAYNO
        '
        Me.TXT_ARWAYNO.EnterMoveNextControl = True
        Me.TXT_ARWAYNO.Location = New System.Drawing.Point(175, 78)
        Me.TXT_ARWAYNO.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_ARWAYNO.Name = "TXT_ARWAYNO"
        Me.TXT_ARWAYNO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ARWAYNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_ARWAYNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ARWAYNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ARWAYNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ARWAYNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ARWAYNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ARWAYNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ARWAYNO.Size = New System.Drawing.Size(234, 24)
        Me.TXT_ARWAYNO.TabIndex = 5
        '
        'TXT_VHCLENO
        '
        Me.TXT_VHCLENO.EnterMoveNextControl = True
        Me.TXT_VHCLENO.Location = New System.Drawing.Point(522, 52)
        Me.TXT_VHCLENO.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_VHCLENO.Name = "TXT_VHCLENO"
        Me.TXT_VHCLENO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_VHCLENO.Properties.Appearance.Options.UseFont = True
        Me.TXT_VHCLENO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VHCLENO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_VHCLENO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VHCLENO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_VHCLENO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_VHCLENO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_VHCLENO.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_VHCLENO.Size = New System.Drawing.Size(168, 24)
        Me.TXT_VHCLENO.TabIndex = 4
        '
        'TXT_TRANSP
        '
        Me.TXT_TRANSP.EnterMoveNextControl = True
        Me.TXT_TRANSP.Location = New System.Drawing.Point(175, 53)
        Me.TXT_TRANSP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_TRANSP.Name = "TXT_TRANSP"
        Me.TXT_TRANSP.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TRANSP.Properties.Appearance.Options.UseFont = True
        Me.TXT_TRANSP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRANSP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TRANSP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRANSP.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TRANSP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TRANSP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TRANSP.Properties.ReadOnly = True
        Me.TXT_TRANSP.Size = New System.Drawing.Size(234, 24)
        Me.TXT_TRANSP.TabIndex = 3
        Me.TXT_TRANSP.TabStop = False
        '
        'TXT_DISTNCE
        '
        Me.TXT_DISTNCE.EditValue = "0"
        Me.TXT_DISTNCE.EnterMoveNextControl = True
        Me.TXT_DISTNCE.Location = New System.Drawing.Point(522, 27)
        Me.TXT_DISTNCE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_DISTNCE.Name = "TXT_DISTNCE"
        Me.TXT_DISTNCE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DISTNCE.Properties.Appearance.Options.UseFont = True
        Me.TXT_DISTNCE.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DISTNCE.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_DISTNCE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DISTNCE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DISTNCE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DISTNCE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DISTNCE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_DISTNCE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DISTNCE.Properties.Mask.EditMask = "f0"
        Me.TXT_DISTNCE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_DISTNCE.Size = New System.Drawing.Size(78, 24)
        Me.TXT_DISTNCE.TabIndex = 1
        '
        'CMB_MODE
        '
        Me.CMB_MODE.EnterMoveNextControl = True
        Me.CMB_MODE.Location = New System.Drawing.Point(175, 27)
        Me.CMB_MODE.Name = "CMB_MODE"
        Me.CMB_MODE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_MODE.Properties.Appearance.Options.UseFont = True
        Me.CMB_MODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MODE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MODE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MODE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MODE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_MODE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MODE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_MODE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MODE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_MODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_MODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MODE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MODE.Properties.Items.AddRange(New Object() {"Road", "Rail", "Air", "Ship"})
        Me.CMB_MODE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_MODE.Size = New System.Drawing.Size(234, 24)
        Me.CMB_MODE.TabIndex = 0
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl11.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Appearance.Options.UseForeColor = True
        Me.LabelControl11.Location = New System.Drawing.Point(6, 107)
        Me.LabelControl11.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(115, 17)
        Me.LabelControl11.TabIndex = 10
        Me.LabelControl11.Text = "Transporter GSTIN:"
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Appearance.Options.UseForeColor = True
        Me.LabelControl10.Location = New System.Drawing.Point(414, 107)
        Me.LabelControl10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(90, 17)
        Me.LabelControl10.TabIndex = 9
        Me.LabelControl10.Text = "Doc/RR/.. Date:"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(6, 81)
        Me.LabelControl9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(163, 17)
        Me.LabelControl9.TabIndex = 8
        Me.LabelControl9.Text = "Doc/Lading/RR/Airway No.:"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Appearance.Options.UseForeColor = True
        Me.LabelControl8.Location = New System.Drawing.Point(414, 55)
        Me.LabelControl8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(105, 17)
        Me.LabelControl8.TabIndex = 7
        Me.LabelControl8.Text = "Vechicle Number:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(6, 54)
        Me.LabelControl7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(74, 17)
        Me.LabelControl7.TabIndex = 6
        Me.LabelControl7.Text = "Transporter:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Appearance.Options.UseForeColor = True
        Me.LabelControl5.Location = New System.Drawing.Point(414, 30)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(102, 17)
        Me.LabelControl5.TabIndex = 5
        Me.LabelControl5.Text = "Distance (In KM):"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Appearance.Options.UseForeColor = True
        Me.LabelControl6.Location = New System.Drawing.Point(6, 30)
        Me.LabelControl6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(101, 17)
        Me.LabelControl6.TabIndex = 4
        Me.LabelControl6.Text = "Transport Mode:"
        '
        'GroupControl3
        '
        Me.GroupControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl3.Appearance.Options.UseFont = True
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.Controls.Add(Me.BTN_SRC_PIN)
        Me.GroupControl3.Controls.Add(Me.TXT_GSTIN)
        Me.GroupControl3.Controls.Add(Me.TXT_PINCODE)
        Me.GroupControl3.Controls.Add(Me.TXT_STATE)
        Me.GroupControl3.Controls.Add(Me.TXT_CITY)
        Me.GroupControl3.Controls.Add(Me.TXT_ADDRESS)
        Me.GroupControl3.Controls.Add(Me.TXT_PARTY)
        Me.GroupControl3.Controls.Add(Me.LabelControl17)
        Me.GroupControl3.Controls.Add(Me.LabelControl15)
        Me.GroupControl3.Controls.Add(Me.LabelControl13)
        Me.GroupControl3.Controls.Add(Me.LabelControl12)
        Me.GroupControl3.Controls.Add(Me.LabelControl14)
        Me.GroupControl3.Controls.Add(Me.LabelControl16)
        Me.GroupControl3.Location = New System.Drawing.Point(10, 275)
        Me.GroupControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(695, 133)
        Me.GroupControl3.TabIndex = 2
        Me.GroupControl3.Text = "Consignee Details (Bill to)"
        '
        'BTN_SRC_PIN
        '
        Me.BTN_SRC_PIN.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SRC_PIN.Appearance.Options.UseFont = True
        Me.BTN_SRC_PIN.Location = New System.Drawing.Point(553, 102)
        Me.BTN_SRC_PIN.Name = "BTN_SRC_PIN"
        Me.BTN_SRC_PIN.Size = New System.Drawing.Size(137, 23)
        Me.BTN_SRC_PIN.TabIndex = 13
        Me.BTN_SRC_PIN.TabStop = False
        Me.BTN_SRC_PIN.Text = "Search [Ctrl+I]"
        '
        'TXT_GSTIN
        '
        Me.TXT_GSTIN.EnterMoveNextControl = True
        Me.TXT_GSTIN.Location = New System.Drawing.Point(87, 102)
        Me.TXT_GSTIN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_GSTIN.Name = "TXT_GSTIN"
        Me.TXT_GSTIN.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_GSTIN.Properties.Appearance.Options.UseFont = True
        Me.TXT_GSTIN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GSTIN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_GSTIN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GSTIN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_GSTIN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_GSTIN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_GSTIN.Properties.ReadOnly = True
        Me.TXT_GSTIN.Size = New System.Drawing.Size(252, 24)
        Me.TXT_GSTIN.TabIndex = 5
        Me.TXT_GSTIN.TabStop = False
        '
        'TXT_PINCODE
        '
        Me.TXT_PINCODE.EditValue = "0"
        Me.TXT_PINCODE.EnterMoveNextControl = True
        Me.TXT_PINCODE.Location = New System.Drawing.Point(430, 102)
        Me.TXT_PINCODE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_PINCODE.Name = "TXT_PINCODE"
        Me.TXT_PINCODE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCODE.Properties.Appearance.Options.UseFont = True
        Me.TXT_PINCODE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCODE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PINCODE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCODE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PINCODE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PINCODE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PINCODE.Properties.Mask.EditMask = "f0"
        Me.TXT_PINCODE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PINCODE.Properties.MaxLength = 6
        Me.TXT_PINCODE.Size = New System.Drawing.Size(117, 24)
        Me.TXT_PINCODE.TabIndex = 4
        '
        'TXT_STATE
        '
        Me.TXT_STATE.EnterMoveNextControl = True
        Me.TXT_STATE.Location = New System.Drawing.Point(430, 77)
        Me.TXT_STATE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_STATE.Name = "TXT_STATE"
        Me.TXT_STATE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_STATE.Properties.Appearance.Options.UseFont = True
        Me.TXT_STATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_STATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_STATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_STATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_STATE.Properties.ReadOnly = True
        Me.TXT_STATE.Size = New System.Drawing.Size(260, 24)
        Me.TXT_STATE.TabIndex = 3
        Me.TXT_STATE.TabStop = False
        '
        'TXT_CITY
        '
        Me.TXT_CITY.EnterMoveNextControl = True
        Me.TXT_CITY.Location = New System.Drawing.Point(87, 77)
        Me.TXT_CITY.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_CITY.Name = "TXT_CITY"
        Me.TXT_CITY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_CITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_CITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_CITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_CITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_CITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_CITY.Properties.ReadOnly = True
        Me.TXT_CITY.Size = New System.Drawing.Size(252, 24)
        Me.TXT_CITY.TabIndex = 2
        Me.TXT_CITY.TabStop = False
        '
        'TXT_ADDRESS
        '
        Me.TXT_ADDRESS.EnterMoveNextControl = True
        Me.TXT_ADDRESS.Location = New System.Drawing.Point(87, 52)
        Me.TXT_ADDRESS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_ADDRESS.Name = "TXT_ADDRESS"
        Me.TXT_ADDRESS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ADDRESS.Properties.Appearance.Options.UseFont = True
        Me.TXT_ADDRESS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADDRESS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ADDRESS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADDRESS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ADDRESS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_ADDRESS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ADDRESS.Properties.ReadOnly = True
        Me.TXT_ADDRESS.Size = New System.Drawing.Size(603, 24)
        Me.TXT_ADDRESS.TabIndex = 1
        Me.TXT_ADDRESS.TabStop = False
        '
        'TXT_PARTY
        '
        Me.TXT_PARTY.EnterMoveNextControl = True
        Me.TXT_PARTY.Location = New System.Drawing.Point(87, 27)
        Me.TXT_PARTY.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_PARTY.Name = "TXT_PARTY"
        Me.TXT_PARTY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PARTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PARTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PARTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_PARTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PARTY.Properties.ReadOnly = True
        Me.TXT_PARTY.Size = New System.Drawing.Size(603, 24)
        Me.TXT_PARTY.TabIndex = 0
        Me.TXT_PARTY.TabStop = False
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl17.Appearance.Options.UseFont = True
        Me.LabelControl17.Location = New System.Drawing.Point(6, 105)
        Me.LabelControl17.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(40, 17)
        Me.LabelControl17.TabIndex = 12
        Me.LabelControl17.Text = "GSTIN:"
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl15.Appearance.Options.UseFont = True
        Me.LabelControl15.Location = New System.Drawing.Point(345, 105)
        Me.LabelControl15.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(60, 17)
        Me.LabelControl15.TabIndex = 11
        Me.LabelControl15.Text = "PIN Code:"
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl13.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Appearance.Options.UseForeColor = True
        Me.LabelControl13.Location = New System.Drawing.Point(345, 80)
        Me.LabelControl13.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(34, 17)
        Me.LabelControl13.TabIndex = 10
        Me.LabelControl13.Text = "State:"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(6, 80)
        Me.LabelControl12.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(72, 17)
        Me.LabelControl12.TabIndex = 9
        Me.LabelControl12.Text = "Destination:"
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Location = New System.Drawing.Point(6, 55)
        Me.LabelControl14.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(52, 17)
        Me.LabelControl14.TabIndex = 8
        Me.LabelControl14.Text = "Address:"
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Location = New System.Drawing.Point(6, 30)
        Me.LabelControl16.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(66, 17)
        Me.LabelControl16.TabIndex = 6
        Me.LabelControl16.Text = "Consignee:"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(494, 437)
        Me.BTN_SAVE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(100, 28)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Esc]"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Red
        Me.PanelControl1.Appearance.BackColor2 = System.Drawing.Color.Red
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PanelControl1.Location = New System.Drawing.Point(3, 434)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(19, 17)
        Me.PanelControl1.TabIndex = 5
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Location = New System.Drawing.Point(35, 434)
        Me.LabelControl19.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(160, 17)
        Me.LabelControl19.TabIndex = 10
        Me.LabelControl19.Text = "Indicates mandatory fields"
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl20.Appearance.Options.UseFont = True
        Me.LabelControl20.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl20.Location = New System.Drawing.Point(35, 412)
        Me.LabelControl20.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(670, 17)
        Me.LabelControl20.TabIndex = 12
        Me.LabelControl20.Text = "If road is the mode of transport, either transporter ID and date or vechicle numb" &
    "er is mandatory."
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.Blue
        Me.PanelControl2.Appearance.BackColor2 = System.Drawing.Color.Blue
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PanelControl2.Location = New System.Drawing.Point(3, 411)
        Me.PanelControl2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControl2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl2.LookAndFeel.UseWindowsXPTheme = True
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(19, 17)
        Me.PanelControl2.TabIndex = 11
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(600, 437)
        Me.BTN_CANCEL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(100, 28)
        Me.BTN_CANCEL.TabIndex = 4
        Me.BTN_CANCEL.Text = "Cancel [F9]"
        '
        'xtraEwayDetails
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(716, 486)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.LabelControl20)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.LabelControl19)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraEwayDetails.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraEwayDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xtraAddEway"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.CMB_TRANS_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUPPLYTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DOCTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SUBTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EWAYDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EWAYBNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.TXT_HSN_CODES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_VHCLTYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TRANP_GSTIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AIRWAY_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ARWAYNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_VHCLENO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TRANSP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DISTNCE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_MODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.TXT_GSTIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PINCODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADDRESS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_EWAYBNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CMB_SUBTYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_EWAYDT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents CMB_DOCTYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CMB_MODE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CMB_SUPPLYTYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DISTNCE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_TRANSP As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_VHCLENO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_ARWAYNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_AIRWAY_DT As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_TRANP_GSTIN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PARTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_ADDRESS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_PINCODE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_STATE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_CITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_GSTIN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_DISTANCE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_SRC_PIN As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CMB_VHCLTYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_TRANS_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_HSN_CODES As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
End Class
