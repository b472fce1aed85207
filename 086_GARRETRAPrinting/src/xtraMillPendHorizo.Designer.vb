<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraMillPendHorizo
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
        Dim SideBySideBarSeriesLabel27 As DevExpress.XtraCharts.SideBySideBarSeriesLabel = New DevExpress.XtraCharts.SideBySideBarSeriesLabel()
        Dim PointOptions27 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions()
        Me.PivotGridControl1 = New DevExpress.XtraPivotGrid.PivotGridControl()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.CMB_HO_FIELD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_DTA_FLD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ChartControl1 = New DevExpress.XtraCharts.ChartControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.CMB_HO_FIELD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_DTA_FLD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SideBySideBarSeriesLabel27, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PivotGridControl1
        '
        Me.PivotGridControl1.Location = New System.Drawing.Point(3, 50)
        Me.PivotGridControl1.Name = "PivotGridControl1"
        Me.PivotGridControl1.Size = New System.Drawing.Size(1042, 267)
        Me.PivotGridControl1.TabIndex = 0
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Location = New System.Drawing.Point(896, 435)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(137, 23)
        Me.BTN_LOAD.TabIndex = 1
        Me.BTN_LOAD.Text = "Load"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.CMB_DTA_FLD)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.CMB_HO_FIELD)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1045, 48)
        Me.PanelControl1.TabIndex = 2
        '
        'CMB_HO_FIELD
        '
        Me.CMB_HO_FIELD.EnterMoveNextControl = True
        Me.CMB_HO_FIELD.Location = New System.Drawing.Point(111, 11)
        Me.CMB_HO_FIELD.Name = "CMB_HO_FIELD"
        Me.CMB_HO_FIELD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_HO_FIELD.Properties.Appearance.Options.UseFont = True
        Me.CMB_HO_FIELD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_HO_FIELD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_HO_FIELD.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_HO_FIELD.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_HO_FIELD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_HO_FIELD.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_HO_FIELD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_HO_FIELD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_HO_FIELD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_HO_FIELD.Properties.Items.AddRange(New Object() {"Quality", "Party"})
        Me.CMB_HO_FIELD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_HO_FIELD.Size = New System.Drawing.Size(186, 22)
        Me.CMB_HO_FIELD.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(93, 16)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Horizontal Field:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(312, 12)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(62, 16)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Data Field:"
        '
        'CMB_DTA_FLD
        '
        Me.CMB_DTA_FLD.EnterMoveNextControl = True
        Me.CMB_DTA_FLD.Location = New System.Drawing.Point(380, 11)
        Me.CMB_DTA_FLD.Name = "CMB_DTA_FLD"
        Me.CMB_DTA_FLD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DTA_FLD.Properties.Appearance.Options.UseFont = True
        Me.CMB_DTA_FLD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DTA_FLD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DTA_FLD.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DTA_FLD.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DTA_FLD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DTA_FLD.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DTA_FLD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_DTA_FLD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DTA_FLD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DTA_FLD.Properties.Items.AddRange(New Object() {"Meters", "Pieces", "Both"})
        Me.CMB_DTA_FLD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_DTA_FLD.Size = New System.Drawing.Size(186, 22)
        Me.CMB_DTA_FLD.TabIndex = 3
        '
        'ChartControl1
        '
        Me.ChartControl1.CrosshairOptions.ArgumentLineColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.ChartControl1.CrosshairOptions.ValueLineColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.ChartControl1.Location = New System.Drawing.Point(3, 323)
        Me.ChartControl1.Name = "ChartControl1"
        Me.ChartControl1.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        SideBySideBarSeriesLabel27.LineVisible = True
        PointOptions27.ArgumentNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
        PointOptions27.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
        SideBySideBarSeriesLabel27.PointOptions = PointOptions27
        Me.ChartControl1.SeriesTemplate.Label = SideBySideBarSeriesLabel27
        Me.ChartControl1.Size = New System.Drawing.Size(1042, 106)
        Me.ChartControl1.TabIndex = 3
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(753, 435)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(137, 23)
        Me.SimpleButton1.TabIndex = 4
        Me.SimpleButton1.Text = "Print"
        '
        'xtraMillPendHorizo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1045, 465)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.ChartControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.BTN_LOAD)
        Me.Controls.Add(Me.PivotGridControl1)
        Me.Name = "xtraMillPendHorizo"
        Me.Text = "xtraMillPendHorizo"
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.CMB_HO_FIELD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DTA_FLD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SideBySideBarSeriesLabel27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PivotGridControl1 As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents CMB_DTA_FLD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_HO_FIELD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
End Class
