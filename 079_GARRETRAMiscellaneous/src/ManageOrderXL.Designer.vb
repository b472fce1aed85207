<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageOrderXL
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageOrderXL))
        Me.Btn_Close = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnEdit_Sales = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Btn_LoadData = New DevExpress.XtraEditors.SimpleButton()
        Me.DEditSaveDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.DEditLoadDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.RadioGrp = New DevExpress.XtraEditors.RadioGroup()
        Me.GridCtrl = New DevExpress.XtraGrid.GridControl()
        Me.GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PBar_Pay = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnEdit_Pay = New DevExpress.XtraEditors.ButtonEdit()
        Me.PBar_SR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnEdit_SR = New DevExpress.XtraEditors.ButtonEdit()
        Me.PBar_Sales = New DevExpress.XtraEditors.ProgressBarControl()
        Me.Btn_SaveData = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn_Print = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.BtnEdit_Sales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.DEditSaveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEditSaveDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEditLoadDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DEditLoadDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGrp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBar_Pay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnEdit_Pay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBar_SR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnEdit_SR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBar_Sales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Close
        '
        Me.Btn_Close.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Close.Appearance.Options.UseFont = True
        Me.Btn_Close.Location = New System.Drawing.Point(941, 551)
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_Close.Size = New System.Drawing.Size(110, 26)
        Me.Btn_Close.TabIndex = 3
        Me.Btn_Close.Text = "&Close"
        '
        'BtnEdit_Sales
        '
        Me.BtnEdit_Sales.EnterMoveNextControl = True
        Me.BtnEdit_Sales.Location = New System.Drawing.Point(179, 32)
        Me.BtnEdit_Sales.Name = "BtnEdit_Sales"
        Me.BtnEdit_Sales.Properties.AllowMouseWheel = False
        Me.BtnEdit_Sales.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEdit_Sales.Properties.Appearance.Options.UseFont = True
        Me.BtnEdit_Sales.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_Sales.Properties.AppearanceDisabled.Options.UseFont = True
        Me.BtnEdit_Sales.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_Sales.Properties.AppearanceFocused.Options.UseFont = True
        Me.BtnEdit_Sales.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_Sales.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.BtnEdit_Sales.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.BtnEdit_Sales.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.BtnEdit_Sales.Size = New System.Drawing.Size(726, 24)
        Me.BtnEdit_Sales.TabIndex = 2
        Me.BtnEdit_Sales.Tag = "0"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 35)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(126, 17)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Select sales excel file:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.Btn_LoadData)
        Me.PanelControl1.Controls.Add(Me.DEditSaveDate)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.DEditLoadDate)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.RadioGrp)
        Me.PanelControl1.Controls.Add(Me.GridCtrl)
        Me.PanelControl1.Controls.Add(Me.PBar_Pay)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.BtnEdit_Pay)
        Me.PanelControl1.Controls.Add(Me.PBar_SR)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.BtnEdit_SR)
        Me.PanelControl1.Controls.Add(Me.PBar_Sales)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.BtnEdit_Sales)
        Me.PanelControl1.Location = New System.Drawing.Point(12, 12)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1039, 533)
        Me.PanelControl1.TabIndex = 0
        '
        'Btn_LoadData
        '
        Me.Btn_LoadData.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_LoadData.Appearance.Options.UseFont = True
        Me.Btn_LoadData.Location = New System.Drawing.Point(499, 114)
        Me.Btn_LoadData.Name = "Btn_LoadData"
        Me.Btn_LoadData.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_LoadData.Size = New System.Drawing.Size(110, 26)
        Me.Btn_LoadData.TabIndex = 7
        Me.Btn_LoadData.Text = "&Load Data"
        '
        'DEditSaveDate
        '
        Me.DEditSaveDate.EditValue = New Date(2020, 12, 11, 19, 12, 46, 34)
        Me.DEditSaveDate.EnterMoveNextControl = True
        Me.DEditSaveDate.Location = New System.Drawing.Point(179, 5)
        Me.DEditSaveDate.Name = "DEditSaveDate"
        Me.DEditSaveDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DEditSaveDate.Properties.Appearance.Options.UseFont = True
        Me.DEditSaveDate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditSaveDate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.DEditSaveDate.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditSaveDate.Properties.AppearanceDropDown.Options.UseFont = True
        Me.DEditSaveDate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditSaveDate.Properties.AppearanceFocused.Options.UseFont = True
        Me.DEditSaveDate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditSaveDate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.DEditSaveDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DEditSaveDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DEditSaveDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DEditSaveDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DEditSaveDate.Properties.NullDate = New Date(2020, 12, 11, 19, 12, 17, 648)
        Me.DEditSaveDate.Size = New System.Drawing.Size(108, 24)
        Me.DEditSaveDate.TabIndex = 1
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(105, 17)
        Me.LabelControl5.TabIndex = 14
        Me.LabelControl5.Text = "Data saving date:"
        '
        'DEditLoadDate
        '
        Me.DEditLoadDate.EditValue = New Date(2020, 12, 11, 19, 12, 46, 34)
        Me.DEditLoadDate.EnterMoveNextControl = True
        Me.DEditLoadDate.Location = New System.Drawing.Point(370, 115)
        Me.DEditLoadDate.Name = "DEditLoadDate"
        Me.DEditLoadDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DEditLoadDate.Properties.Appearance.Options.UseFont = True
        Me.DEditLoadDate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditLoadDate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.DEditLoadDate.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditLoadDate.Properties.AppearanceDropDown.Options.UseFont = True
        Me.DEditLoadDate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditLoadDate.Properties.AppearanceFocused.Options.UseFont = True
        Me.DEditLoadDate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DEditLoadDate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.DEditLoadDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DEditLoadDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DEditLoadDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DEditLoadDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DEditLoadDate.Properties.NullDate = New Date(2020, 12, 11, 19, 12, 17, 648)
        Me.DEditLoadDate.Size = New System.Drawing.Size(124, 24)
        Me.DEditLoadDate.TabIndex = 6
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(5, 118)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(157, 17)
        Me.LabelControl4.TabIndex = 12
        Me.LabelControl4.Text = "Existed data loading filter:"
        '
        'RadioGrp
        '
        Me.RadioGrp.EditValue = True
        Me.RadioGrp.EnterMoveNextControl = True
        Me.RadioGrp.Location = New System.Drawing.Point(179, 113)
        Me.RadioGrp.Name = "RadioGrp"
        Me.RadioGrp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGrp.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioGrp.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGrp.Properties.Appearance.Options.UseFont = True
        Me.RadioGrp.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RadioGrp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "&All"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "As on &date")})
        Me.RadioGrp.Size = New System.Drawing.Size(185, 26)
        Me.RadioGrp.TabIndex = 5
        '
        'GridCtrl
        '
        Me.GridCtrl.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridCtrl.Location = New System.Drawing.Point(5, 142)
        Me.GridCtrl.MainView = Me.GridView
        Me.GridCtrl.Name = "GridCtrl"
        Me.GridCtrl.Size = New System.Drawing.Size(1029, 386)
        Me.GridCtrl.TabIndex = 8
        Me.GridCtrl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView})
        '
        'GridView
        '
        Me.GridView.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView.Appearance.FocusedCell.Options.UseFont = True
        Me.GridView.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView.Appearance.FocusedRow.Options.UseFont = True
        Me.GridView.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView.Appearance.HideSelectionRow.Options.UseFont = True
        Me.GridView.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView.Appearance.Row.Options.UseFont = True
        Me.GridView.Appearance.SelectedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView.Appearance.SelectedRow.Options.UseFont = True
        Me.GridView.Appearance.ViewCaption.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView.Appearance.ViewCaption.Options.UseFont = True
        Me.GridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridView.GridControl = Me.GridCtrl
        Me.GridView.Name = "GridView"
        Me.GridView.OptionsView.ShowGroupPanel = False
        '
        'PBar_Pay
        '
        Me.PBar_Pay.EditValue = 60
        Me.PBar_Pay.Location = New System.Drawing.Point(911, 95)
        Me.PBar_Pay.Name = "PBar_Pay"
        Me.PBar_Pay.Properties.Appearance.BackColor = System.Drawing.Color.Gainsboro
        Me.PBar_Pay.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBar_Pay.Properties.EndColor = System.Drawing.Color.Red
        Me.PBar_Pay.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBar_Pay.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBar_Pay.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBar_Pay.Properties.StartColor = System.Drawing.Color.Red
        Me.PBar_Pay.Properties.Step = 1
        Me.PBar_Pay.Size = New System.Drawing.Size(123, 6)
        Me.PBar_Pay.TabIndex = 9
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(5, 89)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(151, 17)
        Me.LabelControl3.TabIndex = 8
        Me.LabelControl3.Text = "Select payment excel file:"
        '
        'BtnEdit_Pay
        '
        Me.BtnEdit_Pay.EnterMoveNextControl = True
        Me.BtnEdit_Pay.Location = New System.Drawing.Point(179, 86)
        Me.BtnEdit_Pay.Name = "BtnEdit_Pay"
        Me.BtnEdit_Pay.Properties.AllowMouseWheel = False
        Me.BtnEdit_Pay.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEdit_Pay.Properties.Appearance.Options.UseFont = True
        Me.BtnEdit_Pay.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_Pay.Properties.AppearanceDisabled.Options.UseFont = True
        Me.BtnEdit_Pay.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_Pay.Properties.AppearanceFocused.Options.UseFont = True
        Me.BtnEdit_Pay.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_Pay.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.BtnEdit_Pay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.BtnEdit_Pay.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.BtnEdit_Pay.Size = New System.Drawing.Size(726, 24)
        Me.BtnEdit_Pay.TabIndex = 4
        Me.BtnEdit_Pay.Tag = "2"
        '
        'PBar_SR
        '
        Me.PBar_SR.EditValue = 60
        Me.PBar_SR.Location = New System.Drawing.Point(911, 68)
        Me.PBar_SR.Name = "PBar_SR"
        Me.PBar_SR.Properties.Appearance.BackColor = System.Drawing.Color.Gainsboro
        Me.PBar_SR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBar_SR.Properties.EndColor = System.Drawing.Color.Red
        Me.PBar_SR.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBar_SR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBar_SR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBar_SR.Properties.StartColor = System.Drawing.Color.Red
        Me.PBar_SR.Properties.Step = 1
        Me.PBar_SR.Size = New System.Drawing.Size(123, 6)
        Me.PBar_SR.TabIndex = 6
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 62)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(168, 17)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Select sales return excel file:"
        '
        'BtnEdit_SR
        '
        Me.BtnEdit_SR.EnterMoveNextControl = True
        Me.BtnEdit_SR.Location = New System.Drawing.Point(179, 59)
        Me.BtnEdit_SR.Name = "BtnEdit_SR"
        Me.BtnEdit_SR.Properties.AllowMouseWheel = False
        Me.BtnEdit_SR.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEdit_SR.Properties.Appearance.Options.UseFont = True
        Me.BtnEdit_SR.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_SR.Properties.AppearanceDisabled.Options.UseFont = True
        Me.BtnEdit_SR.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_SR.Properties.AppearanceFocused.Options.UseFont = True
        Me.BtnEdit_SR.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BtnEdit_SR.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.BtnEdit_SR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.BtnEdit_SR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.BtnEdit_SR.Size = New System.Drawing.Size(726, 24)
        Me.BtnEdit_SR.TabIndex = 3
        Me.BtnEdit_SR.Tag = "1"
        '
        'PBar_Sales
        '
        Me.PBar_Sales.EditValue = 60
        Me.PBar_Sales.Location = New System.Drawing.Point(911, 41)
        Me.PBar_Sales.Name = "PBar_Sales"
        Me.PBar_Sales.Properties.Appearance.BackColor = System.Drawing.Color.Gainsboro
        Me.PBar_Sales.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBar_Sales.Properties.EndColor = System.Drawing.Color.Red
        Me.PBar_Sales.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBar_Sales.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBar_Sales.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBar_Sales.Properties.StartColor = System.Drawing.Color.Red
        Me.PBar_Sales.Properties.Step = 1
        Me.PBar_Sales.Size = New System.Drawing.Size(123, 6)
        Me.PBar_Sales.TabIndex = 3
        '
        'Btn_SaveData
        '
        Me.Btn_SaveData.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_SaveData.Appearance.Options.UseFont = True
        Me.Btn_SaveData.Location = New System.Drawing.Point(709, 551)
        Me.Btn_SaveData.Name = "Btn_SaveData"
        Me.Btn_SaveData.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_SaveData.Size = New System.Drawing.Size(110, 26)
        Me.Btn_SaveData.TabIndex = 1
        Me.Btn_SaveData.Text = "&Save Data"
        '
        'Btn_Print
        '
        Me.Btn_Print.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Print.Appearance.Options.UseFont = True
        Me.Btn_Print.Location = New System.Drawing.Point(825, 551)
        Me.Btn_Print.Name = "Btn_Print"
        Me.Btn_Print.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_Print.Size = New System.Drawing.Size(110, 26)
        Me.Btn_Print.TabIndex = 2
        Me.Btn_Print.Text = "&Print Preview"
        '
        'ManageOrderXL
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1063, 583)
        Me.Controls.Add(Me.Btn_Print)
        Me.Controls.Add(Me.Btn_SaveData)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.Btn_Close)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("ManageOrderXL.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManageOrderXL"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ManageOrderXL"
        CType(Me.BtnEdit_Sales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.DEditSaveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEditSaveDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEditLoadDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DEditLoadDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGrp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBar_Pay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnEdit_Pay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBar_SR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnEdit_SR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBar_Sales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_Close As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnEdit_Sales As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PBar_Sales As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents PBar_SR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnEdit_SR As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents PBar_Pay As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnEdit_Pay As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents GridCtrl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioGrp As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents DEditLoadDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DEditSaveDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn_LoadData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn_SaveData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn_Print As DevExpress.XtraEditors.SimpleButton
End Class
