<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class delRetailData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(delRetailData))
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_START = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_COMPANY = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DT_FROM = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_DT_TO = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_STOCK = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_STOCK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(12, 121)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Size = New System.Drawing.Size(432, 18)
        Me.PBAR.TabIndex = 0
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(322, 147)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(122, 27)
        Me.BTN_CANCEL.TabIndex = 4
        Me.BTN_CANCEL.Text = "Close [F9]"
        '
        'BTN_START
        '
        Me.BTN_START.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_START.Appearance.Options.UseFont = True
        Me.BTN_START.Location = New System.Drawing.Point(194, 147)
        Me.BTN_START.Name = "BTN_START"
        Me.BTN_START.Size = New System.Drawing.Size(122, 27)
        Me.BTN_START.TabIndex = 3
        Me.BTN_START.Text = "Start [F8]"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LBL_MSG.Location = New System.Drawing.Point(12, 102)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG.TabIndex = 3
        Me.LBL_MSG.Text = "#"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(12, 19)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(58, 16)
        Me.LabelControl1.TabIndex = 4
        Me.LabelControl1.Text = "Company:"
        '
        'CMB_COMPANY
        '
        Me.CMB_COMPANY.EnterMoveNextControl = True
        Me.CMB_COMPANY.Location = New System.Drawing.Point(91, 16)
        Me.CMB_COMPANY.Name = "CMB_COMPANY"
        Me.CMB_COMPANY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_COMPANY.Properties.Appearance.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_COMPANY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_COMPANY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CMB_COMPANY.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_COMPANY.Size = New System.Drawing.Size(353, 22)
        Me.CMB_COMPANY.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(12, 44)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(62, 16)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Date from:"
        '
        'TXT_DT_FROM
        '
        Me.TXT_DT_FROM.Calendar.DayNameLength = 1
        Me.TXT_DT_FROM.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_FROM.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_FROM.Location = New System.Drawing.Point(91, 41)
        Me.TXT_DT_FROM.Name = "TXT_DT_FROM"
        Me.TXT_DT_FROM.Size = New System.Drawing.Size(137, 23)
        Me.TXT_DT_FROM.TabIndex = 1
        Me.TXT_DT_FROM.Tag = Nothing
        Me.TXT_DT_FROM.VisibleButtons = CType(2, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'TXT_DT_TO
        '
        Me.TXT_DT_TO.Calendar.DayNameLength = 1
        Me.TXT_DT_TO.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_DT_TO.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_DT_TO.Location = New System.Drawing.Point(292, 41)
        Me.TXT_DT_TO.Name = "TXT_DT_TO"
        Me.TXT_DT_TO.Size = New System.Drawing.Size(152, 23)
        Me.TXT_DT_TO.TabIndex = 2
        Me.TXT_DT_TO.Tag = Nothing
        Me.TXT_DT_TO.VisibleButtons = CType(2, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(266, 44)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(20, 16)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "To:"
        '
        'CHK_STOCK
        '
        Me.CHK_STOCK.EditValue = True
        Me.CHK_STOCK.Location = New System.Drawing.Point(89, 72)
        Me.CHK_STOCK.Name = "CHK_STOCK"
        Me.CHK_STOCK.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_STOCK.Properties.Appearance.Options.UseFont = True
        Me.CHK_STOCK.Properties.Caption = "&Check NILL Stock Items only"
        Me.CHK_STOCK.Size = New System.Drawing.Size(188, 21)
        Me.CHK_STOCK.TabIndex = 8
        '
        'delRetailData
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 183)
        Me.Controls.Add(Me.CHK_STOCK)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.TXT_DT_TO)
        Me.Controls.Add(Me.TXT_DT_FROM)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.CMB_COMPANY)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LBL_MSG)
        Me.Controls.Add(Me.BTN_START)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.PBAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "delRetailData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtraForm1"
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_FROM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DT_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_STOCK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_START As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_COMPANY As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DT_FROM As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_DT_TO As C1.Win.C1Input.C1DateEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CHK_STOCK As DevExpress.XtraEditors.CheckEdit
End Class
