<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraMangeSChallan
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMangeSChallan))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.CMB_MENU = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_DEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.CMB_MENU)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.BTN_LOAD)
        Me.PanelControl1.Controls.Add(Me.TXT_DT_TO)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.TXT_DT_FROM)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(893, 44)
        Me.PanelControl1.TabIndex = 0
        '
        'CMB_MENU
        '
        Me.CMB_MENU.EnterMoveNextControl = True
        Me.CMB_MENU.Location = New System.Drawing.Point(506, 10)
        Me.CMB_MENU.Name = "CMB_MENU"
        Me.CMB_MENU.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_MENU.Properties.Appearance.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_MENU.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_MENU.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_MENU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_MENU.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_MENU.Size = New System.Drawing.Size(257, 22)
        Me.CMB_MENU.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(412, 11)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(88, 16)
        Me.LabelControl3.TabIndex = 26
        Me.LabelControl3.Text = "Challan Menus:"
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(769, 9)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(117, 23)
        Me.BTN_LOAD.TabIndex = 4
        Me.BTN_LOAD.Text = "Load [F5]"
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT_TO.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT_TO.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT_TO.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_TO.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT_TO.Location = New System.Drawing.Point(281, 9)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(125, 21)
        Me.TXT_DT_TO.TabIndex = 2
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_TO.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(210, 11)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(65, 16)
        Me.LabelControl2.TabIndex = 23
        Me.LabelControl2.Text = "From Date:"
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DT_FROM.Calendar.DayNameLength = 1
        Me.TXT_DT_FROM.Calendar.DayNamesFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT_FROM.Calendar.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT_FROM.Calendar.TitleFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DT_FROM.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.CustomFormat Or C1.Win.C1Input.FormatInfoInheritFlags.NullText) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
            Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(79, 9)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(125, 21)
        Me.TXT_DT_FROM.TabIndex = 1
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_DT_FROM.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(8, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(65, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "From Date:"
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.AllowEditing = False
        Me.FLX.AutoSearchDelay = 3.0R
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX.Location = New System.Drawing.Point(4, 54)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.Size = New System.Drawing.Size(893, 404)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 5
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DEL.Appearance.Options.UseFont = True
        Me.BTN_DEL.Location = New System.Drawing.Point(657, 464)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.Size = New System.Drawing.Size(117, 23)
        Me.BTN_DEL.TabIndex = 6
        Me.BTN_DEL.Text = "Delete [Ctrl+Del]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(780, 464)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(117, 23)
        Me.BTN_CLOSE.TabIndex = 7
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl4.Location = New System.Drawing.Point(4, 468)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(378, 16)
        Me.LabelControl4.TabIndex = 8
        Me.LabelControl4.Text = "Sale Challan status is Sales bill generated or not from the challan."
        '
        'xtraMangeSChallan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 493)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_DEL)
        Me.Controls.Add(Me.FLX)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraMangeSChallan"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraDelChallan"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.CMB_MENU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_DEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_MENU As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
End Class
