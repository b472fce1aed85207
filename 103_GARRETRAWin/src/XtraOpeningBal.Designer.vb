<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraOpeningBal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraOpeningBal))
        Me.lblPeriod = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCompanyFrm = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCompanyTo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.lnkLblMessage = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBalance = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.TSImpAcGrps = New DevExpress.XtraEditors.ToggleSwitch()
        Me.CmbAcGroup = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pBarCtrl = New DevExpress.XtraEditors.ProgressBarControl()
        Me.btnImport = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLoad = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.cmbCompanyFrm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCompanyTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TSImpAcGrps.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbAcGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pBarCtrl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPeriod
        '
        Me.lblPeriod.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Appearance.Options.UseFont = True
        Me.lblPeriod.Location = New System.Drawing.Point(5, 5)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(81, 17)
        Me.lblPeriod.TabIndex = 0
        Me.lblPeriod.Text = "LabelControl1"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 35)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(35, 17)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "From:"
        '
        'cmbCompanyFrm
        '
        Me.cmbCompanyFrm.EnterMoveNextControl = True
        Me.cmbCompanyFrm.Location = New System.Drawing.Point(55, 32)
        Me.cmbCompanyFrm.Name = "cmbCompanyFrm"
        Me.cmbCompanyFrm.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompanyFrm.Properties.Appearance.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyFrm.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyFrm.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyFrm.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyFrm.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyFrm.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyFrm.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyFrm.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbCompanyFrm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCompanyFrm.Size = New System.Drawing.Size(323, 24)
        Me.cmbCompanyFrm.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(5, 63)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(18, 17)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "To:"
        '
        'cmbCompanyTo
        '
        Me.cmbCompanyTo.EnterMoveNextControl = True
        Me.cmbCompanyTo.Location = New System.Drawing.Point(55, 60)
        Me.cmbCompanyTo.Name = "cmbCompanyTo"
        Me.cmbCompanyTo.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompanyTo.Properties.Appearance.Options.UseFont = True
        Me.cmbCompanyTo.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyTo.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbCompanyTo.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyTo.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbCompanyTo.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyTo.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbCompanyTo.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyTo.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.cmbCompanyTo.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyTo.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.cmbCompanyTo.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyTo.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.cmbCompanyTo.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmbCompanyTo.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbCompanyTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCompanyTo.Size = New System.Drawing.Size(323, 24)
        Me.cmbCompanyTo.TabIndex = 1
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.lnkLblMessage)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.txtBalance)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.TSImpAcGrps)
        Me.PanelControl1.Controls.Add(Me.CmbAcGroup)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.lblPeriod)
        Me.PanelControl1.Controls.Add(Me.cmbCompanyTo)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.cmbCompanyFrm)
        Me.PanelControl1.Location = New System.Drawing.Point(12, 6)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(965, 97)
        Me.PanelControl1.TabIndex = 5
        '
        'lnkLblMessage
        '
        Me.lnkLblMessage.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLblMessage.Appearance.LinkColor = System.Drawing.Color.Red
        Me.lnkLblMessage.Appearance.Options.UseFont = True
        Me.lnkLblMessage.Appearance.Options.UseLinkColor = True
        Me.lnkLblMessage.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lnkLblMessage.AppearanceDisabled.Options.UseFont = True
        Me.lnkLblMessage.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lnkLblMessage.AppearanceHovered.Options.UseFont = True
        Me.lnkLblMessage.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lnkLblMessage.AppearancePressed.Options.UseFont = True
        Me.lnkLblMessage.Location = New System.Drawing.Point(735, 32)
        Me.lnkLblMessage.Name = "lnkLblMessage"
        Me.lnkLblMessage.Size = New System.Drawing.Size(8, 17)
        Me.lnkLblMessage.TabIndex = 13
        Me.lnkLblMessage.Text = "#"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(735, 63)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(49, 17)
        Me.LabelControl5.TabIndex = 11
        Me.LabelControl5.Text = "Balance:"
        '
        'txtBalance
        '
        Me.txtBalance.EditValue = "0.00"
        Me.txtBalance.Location = New System.Drawing.Point(790, 60)
        Me.txtBalance.Name = "txtBalance"
        Me.txtBalance.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalance.Properties.Appearance.Options.UseFont = True
        Me.txtBalance.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalance.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtBalance.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.txtBalance.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtBalance.Properties.Mask.EditMask = "f2"
        Me.txtBalance.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtBalance.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtBalance.Properties.ReadOnly = True
        Me.txtBalance.Size = New System.Drawing.Size(157, 24)
        Me.txtBalance.TabIndex = 10
        Me.txtBalance.TabStop = False
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(384, 63)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(251, 17)
        Me.LabelControl4.TabIndex = 8
        Me.LabelControl4.Text = "Import group master from previous year:"
        '
        'TSImpAcGrps
        '
        Me.TSImpAcGrps.EnterMoveNextControl = True
        Me.TSImpAcGrps.Location = New System.Drawing.Point(636, 61)
        Me.TSImpAcGrps.Name = "TSImpAcGrps"
        Me.TSImpAcGrps.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TSImpAcGrps.Properties.Appearance.Options.UseFont = True
        Me.TSImpAcGrps.Properties.FullFocusRect = True
        Me.TSImpAcGrps.Properties.OffText = "No"
        Me.TSImpAcGrps.Properties.OnText = "Yes"
        Me.TSImpAcGrps.Size = New System.Drawing.Size(95, 22)
        Me.TSImpAcGrps.TabIndex = 3
        '
        'CmbAcGroup
        '
        Me.CmbAcGroup.EnterMoveNextControl = True
        Me.CmbAcGroup.Location = New System.Drawing.Point(462, 32)
        Me.CmbAcGroup.Name = "CmbAcGroup"
        Me.CmbAcGroup.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAcGroup.Properties.Appearance.Options.UseFont = True
        Me.CmbAcGroup.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbAcGroup.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CmbAcGroup.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbAcGroup.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CmbAcGroup.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbAcGroup.Properties.AppearanceFocused.Options.UseFont = True
        Me.CmbAcGroup.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CmbAcGroup.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CmbAcGroup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbAcGroup.Size = New System.Drawing.Size(253, 24)
        Me.CmbAcGroup.TabIndex = 2
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(384, 35)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(67, 17)
        Me.LabelControl3.TabIndex = 5
        Me.LabelControl3.Text = "A/C Group:"
        '
        'FLX
        '
        Me.FLX.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.FLX.Location = New System.Drawing.Point(12, 110)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 19
        Me.FLX.Size = New System.Drawing.Size(965, 352)
        Me.FLX.TabIndex = 4
        '
        'pBarCtrl
        '
        Me.pBarCtrl.EditValue = 80
        Me.pBarCtrl.Location = New System.Drawing.Point(12, 105)
        Me.pBarCtrl.Name = "pBarCtrl"
        Me.pBarCtrl.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pBarCtrl.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pBarCtrl.Properties.EndColor = System.Drawing.Color.Red
        Me.pBarCtrl.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pBarCtrl.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pBarCtrl.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.pBarCtrl.Properties.StartColor = System.Drawing.Color.Red
        Me.pBarCtrl.Properties.Step = 1
        Me.pBarCtrl.Size = New System.Drawing.Size(965, 3)
        Me.pBarCtrl.TabIndex = 7
        '
        'btnImport
        '
        Me.btnImport.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImport.Appearance.Options.UseFont = True
        Me.btnImport.Location = New System.Drawing.Point(761, 470)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnImport.Size = New System.Drawing.Size(105, 23)
        Me.btnImport.TabIndex = 6
        Me.btnImport.Text = "Import [F8]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(872, 470)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(105, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close [F9]"
        '
        'btnLoad
        '
        Me.btnLoad.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoad.Appearance.Options.UseFont = True
        Me.btnLoad.Location = New System.Drawing.Point(650, 470)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnLoad.Size = New System.Drawing.Size(105, 23)
        Me.btnLoad.TabIndex = 5
        Me.btnLoad.Text = "Load [F5]"
        '
        'XtraOpeningBal
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(989, 505)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.pBarCtrl)
        Me.Controls.Add(Me.FLX)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraOpeningBal.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraOpeningBal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraOpeningBal"
        CType(Me.cmbCompanyFrm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCompanyTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.txtBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TSImpAcGrps.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbAcGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBarCtrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPeriod As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbCompanyFrm As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbCompanyTo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pBarCtrl As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents btnImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CmbAcGroup As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents TSImpAcGrps As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBalance As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnLoad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lnkLblMessage As DevExpress.XtraEditors.HyperlinkLabelControl
End Class
