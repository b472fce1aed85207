<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xtrainvdetails
	Inherits DevExpress.XtraEditors.XtraForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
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
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtrainvdetails))
        Me.TXT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_TOTAL = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_BILLS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_TOTAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_BILLS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXT_DATE
        '
        Me.TXT_DATE.Calendar.DayNameLength = 1
        Me.TXT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DATE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DATE.InitialSelection = CType(1, C1.Win.C1Input.InitialSelectionEnum)
        Me.TXT_DATE.Location = New System.Drawing.Point(42, 6)
        Me.TXT_DATE.Name = "TXT_DATE"
        Me.TXT_DATE.Size = New System.Drawing.Size(138, 23)
        Me.TXT_DATE.TabIndex = 2
        Me.TXT_DATE.Tag = Nothing
        Me.TXT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LabelControl1.Location = New System.Drawing.Point(5, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(31, 16)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Date:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TXT_TOTAL)
        Me.PanelControl1.Controls.Add(Me.FLX_BILLS)
        Me.PanelControl1.Controls.Add(Me.BTN_LOAD)
        Me.PanelControl1.Controls.Add(Me.TXT_DATE)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 3)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(403, 417)
        Me.PanelControl1.TabIndex = 4
        '
        'TXT_TOTAL
        '
        Me.TXT_TOTAL.EditValue = "0.00"
        Me.TXT_TOTAL.Location = New System.Drawing.Point(238, 388)
        Me.TXT_TOTAL.Name = "TXT_TOTAL"
        Me.TXT_TOTAL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOTAL.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOTAL.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOTAL.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TOTAL.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_TOTAL.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TOTAL.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOTAL.Properties.AppearanceReadOnly.ForeColor = System.Drawing.Color.Red
        Me.TXT_TOTAL.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOTAL.Properties.AppearanceReadOnly.Options.UseForeColor = True
        Me.TXT_TOTAL.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TXT_TOTAL.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOTAL.Properties.ReadOnly = True
        Me.TXT_TOTAL.Size = New System.Drawing.Size(100, 24)
        Me.TXT_TOTAL.TabIndex = 6
        Me.TXT_TOTAL.TabStop = False
        '
        'FLX_BILLS
        '
        Me.FLX_BILLS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_BILLS.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_BILLS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_BILLS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_BILLS.Location = New System.Drawing.Point(5, 34)
        Me.FLX_BILLS.Name = "FLX_BILLS"
        Me.FLX_BILLS.Rows.DefaultSize = 22
        Me.FLX_BILLS.Size = New System.Drawing.Size(394, 350)
        Me.FLX_BILLS.StyleInfo = resources.GetString("FLX_BILLS.StyleInfo")
        Me.FLX_BILLS.TabIndex = 5
        Me.FLX_BILLS.VisualStyle = CType(7, C1.Win.C1FlexGrid.VisualStyle)
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(280, 6)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(119, 23)
        Me.BTN_LOAD.TabIndex = 4
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(283, 425)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(119, 23)
        Me.BTN_CLOSE.TabIndex = 5
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'xtrainvdetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 453)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtrainvdetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtrainvdetails"
        CType(Me.TXT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_TOTAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_BILLS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub

    Friend WithEvents TXT_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX_BILLS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_TOTAL As DevExpress.XtraEditors.TextEdit
End Class
