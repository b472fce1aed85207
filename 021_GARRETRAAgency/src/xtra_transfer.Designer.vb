<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtra_transfer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtra_transfer))
        Me.Lbl_Data = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PBar_Process = New DevExpress.XtraEditors.ProgressBarControl()
        Me.Lbl_ProcessMsgs = New DevExpress.XtraEditors.LabelControl()
        Me.Btn_Transfer = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn_Cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.Lbl_Counter = New DevExpress.XtraEditors.LabelControl()
        Me.Rgroup = New DevExpress.XtraEditors.RadioGroup()
        Me.DtFromDate = New DevExpress.XtraEditors.DateEdit()
        Me.DtToDate = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.chkFullPengOnly = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.PBar_Process.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Rgroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtFromDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtFromDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtToDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtToDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFullPengOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lbl_Data
        '
        Me.Lbl_Data.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Data.Appearance.Options.UseFont = True
        Me.Lbl_Data.Location = New System.Drawing.Point(140, 12)
        Me.Lbl_Data.Name = "Lbl_Data"
        Me.Lbl_Data.Size = New System.Drawing.Size(8, 17)
        Me.Lbl_Data.TabIndex = 12
        Me.Lbl_Data.Text = "#"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(129, 17)
        Me.LabelControl1.TabIndex = 10
        Me.LabelControl1.Text = "Data importing from "
        '
        'PBar_Process
        '
        Me.PBar_Process.EditValue = 60
        Me.PBar_Process.Location = New System.Drawing.Point(12, 226)
        Me.PBar_Process.Name = "PBar_Process"
        Me.PBar_Process.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBar_Process.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBar_Process.Properties.EndColor = System.Drawing.Color.Red
        Me.PBar_Process.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PBar_Process.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PBar_Process.Properties.PercentView = False
        Me.PBar_Process.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBar_Process.Properties.StartColor = System.Drawing.Color.Red
        Me.PBar_Process.Properties.Step = 1
        Me.PBar_Process.Size = New System.Drawing.Size(437, 5)
        Me.PBar_Process.TabIndex = 5
        '
        'Lbl_ProcessMsgs
        '
        Me.Lbl_ProcessMsgs.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_ProcessMsgs.Appearance.Options.UseFont = True
        Me.Lbl_ProcessMsgs.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Lbl_ProcessMsgs.Location = New System.Drawing.Point(12, 203)
        Me.Lbl_ProcessMsgs.Name = "Lbl_ProcessMsgs"
        Me.Lbl_ProcessMsgs.Size = New System.Drawing.Size(8, 17)
        Me.Lbl_ProcessMsgs.TabIndex = 14
        Me.Lbl_ProcessMsgs.Text = "#"
        '
        'Btn_Transfer
        '
        Me.Btn_Transfer.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Transfer.Appearance.Options.UseFont = True
        Me.Btn_Transfer.Location = New System.Drawing.Point(259, 244)
        Me.Btn_Transfer.Name = "Btn_Transfer"
        Me.Btn_Transfer.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_Transfer.Size = New System.Drawing.Size(92, 25)
        Me.Btn_Transfer.TabIndex = 6
        Me.Btn_Transfer.Text = "&Import"
        '
        'Btn_Cancel
        '
        Me.Btn_Cancel.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Cancel.Appearance.Options.UseFont = True
        Me.Btn_Cancel.Location = New System.Drawing.Point(357, 244)
        Me.Btn_Cancel.Name = "Btn_Cancel"
        Me.Btn_Cancel.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.Btn_Cancel.Size = New System.Drawing.Size(92, 25)
        Me.Btn_Cancel.TabIndex = 7
        Me.Btn_Cancel.Text = "&Cancel"
        '
        'Lbl_Counter
        '
        Me.Lbl_Counter.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Counter.Appearance.Options.UseFont = True
        Me.Lbl_Counter.Appearance.Options.UseTextOptions = True
        Me.Lbl_Counter.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Lbl_Counter.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.Lbl_Counter.Location = New System.Drawing.Point(357, 203)
        Me.Lbl_Counter.Name = "Lbl_Counter"
        Me.Lbl_Counter.Size = New System.Drawing.Size(92, 17)
        Me.Lbl_Counter.TabIndex = 16
        Me.Lbl_Counter.Text = "#"
        '
        'Rgroup
        '
        Me.Rgroup.EditValue = True
        Me.Rgroup.Location = New System.Drawing.Point(12, 35)
        Me.Rgroup.Name = "Rgroup"
        Me.Rgroup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Rgroup.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Rgroup.Properties.Appearance.Options.UseBackColor = True
        Me.Rgroup.Properties.Appearance.Options.UseFont = True
        Me.Rgroup.Properties.Columns = 1
        Me.Rgroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "&Purchase invoices"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Purchase &order vouchers"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "&Challans of commission invoices", True, False), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Repair &ledger posting of purchase invoices of current year ")})
        Me.Rgroup.Size = New System.Drawing.Size(437, 92)
        Me.Rgroup.TabIndex = 1
        '
        'DtFromDate
        '
        Me.DtFromDate.EditValue = New Date(2020, 7, 7, 19, 14, 37, 883)
        Me.DtFromDate.EnterMoveNextControl = True
        Me.DtFromDate.Location = New System.Drawing.Point(147, 165)
        Me.DtFromDate.Name = "DtFromDate"
        Me.DtFromDate.Properties.AllowMouseWheel = False
        Me.DtFromDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtFromDate.Properties.Appearance.Options.UseFont = True
        Me.DtFromDate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtFromDate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.DtFromDate.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtFromDate.Properties.AppearanceDropDown.Options.UseFont = True
        Me.DtFromDate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtFromDate.Properties.AppearanceFocused.Options.UseFont = True
        Me.DtFromDate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtFromDate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.DtFromDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DtFromDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DtFromDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DtFromDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DtFromDate.Properties.TodayDate = New Date(2020, 7, 7, 19, 7, 43, 0)
        Me.DtFromDate.Size = New System.Drawing.Size(103, 24)
        Me.DtFromDate.TabIndex = 3
        '
        'DtToDate
        '
        Me.DtToDate.EditValue = New Date(2020, 7, 7, 19, 14, 37, 883)
        Me.DtToDate.EnterMoveNextControl = True
        Me.DtToDate.Location = New System.Drawing.Point(275, 165)
        Me.DtToDate.Name = "DtToDate"
        Me.DtToDate.Properties.AllowMouseWheel = False
        Me.DtToDate.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtToDate.Properties.Appearance.Options.UseFont = True
        Me.DtToDate.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtToDate.Properties.AppearanceDisabled.Options.UseFont = True
        Me.DtToDate.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtToDate.Properties.AppearanceDropDown.Options.UseFont = True
        Me.DtToDate.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtToDate.Properties.AppearanceFocused.Options.UseFont = True
        Me.DtToDate.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.DtToDate.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.DtToDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DtToDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DtToDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.DtToDate.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DtToDate.Properties.TodayDate = New Date(2020, 7, 7, 19, 7, 43, 0)
        Me.DtToDate.Size = New System.Drawing.Size(103, 24)
        Me.DtToDate.TabIndex = 4
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(12, 168)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(130, 17)
        Me.LabelControl2.TabIndex = 20
        Me.LabelControl2.Text = "Import challans from:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(256, 168)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(13, 17)
        Me.LabelControl3.TabIndex = 21
        Me.LabelControl3.Text = "to"
        '
        'chkFullPengOnly
        '
        Me.chkFullPengOnly.EnterMoveNextControl = True
        Me.chkFullPengOnly.Location = New System.Drawing.Point(12, 137)
        Me.chkFullPengOnly.Name = "chkFullPengOnly"
        Me.chkFullPengOnly.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFullPengOnly.Properties.Appearance.Options.UseFont = True
        Me.chkFullPengOnly.Properties.Caption = "Import full pending invoices only"
        Me.chkFullPengOnly.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.CheckBox1
        Me.chkFullPengOnly.Size = New System.Drawing.Size(230, 22)
        Me.chkFullPengOnly.TabIndex = 2
        '
        'xtra_transfer
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(462, 280)
        Me.Controls.Add(Me.chkFullPengOnly)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.DtToDate)
        Me.Controls.Add(Me.DtFromDate)
        Me.Controls.Add(Me.Rgroup)
        Me.Controls.Add(Me.Lbl_Counter)
        Me.Controls.Add(Me.Btn_Cancel)
        Me.Controls.Add(Me.Btn_Transfer)
        Me.Controls.Add(Me.PBar_Process)
        Me.Controls.Add(Me.Lbl_ProcessMsgs)
        Me.Controls.Add(Me.Lbl_Data)
        Me.Controls.Add(Me.LabelControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtra_transfer.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtra_transfer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtra_transfer"
        CType(Me.PBar_Process.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Rgroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtFromDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtFromDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtToDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtToDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFullPengOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Lbl_Data As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PBar_Process As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Lbl_ProcessMsgs As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn_Transfer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn_Cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Lbl_Counter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Rgroup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents DtFromDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DtToDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkFullPengOnly As DevExpress.XtraEditors.CheckEdit
End Class
