<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wappmobfillter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wappmobfillter))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_SEND_TO = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_MSG_2 = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_SENDS = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_MSG_1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_WAPPNO = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_SKIP = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.tmr = New System.Windows.Forms.Timer(Me.components)
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.TXT_WAPPNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.LBL_SEND_TO)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.LBL_MSG_2)
        Me.GroupControl1.Controls.Add(Me.LBL_SENDS)
        Me.GroupControl1.Controls.Add(Me.LBL_MSG_1)
        Me.GroupControl1.Controls.Add(Me.TXT_WAPPNO)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(3, 3)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(378, 101)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(249, 66)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(95, 17)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "E.g: 9876543210"
        '
        'LBL_SEND_TO
        '
        Me.LBL_SEND_TO.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_SEND_TO.Appearance.Options.UseFont = True
        Me.LBL_SEND_TO.Location = New System.Drawing.Point(84, 29)
        Me.LBL_SEND_TO.Name = "LBL_SEND_TO"
        Me.LBL_SEND_TO.Size = New System.Drawing.Size(8, 17)
        Me.LBL_SEND_TO.TabIndex = 6
        Me.LBL_SEND_TO.Text = "#"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(9, 29)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(69, 17)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Sending to:"
        '
        'LBL_MSG_2
        '
        Me.LBL_MSG_2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG_2.Appearance.Options.UseFont = True
        Me.LBL_MSG_2.Location = New System.Drawing.Point(212, 5)
        Me.LBL_MSG_2.Name = "LBL_MSG_2"
        Me.LBL_MSG_2.Size = New System.Drawing.Size(57, 17)
        Me.LBL_MSG_2.TabIndex = 4
        Me.LBL_MSG_2.Text = "second(s)"
        '
        'LBL_SENDS
        '
        Me.LBL_SENDS.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_SENDS.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_SENDS.Appearance.Options.UseFont = True
        Me.LBL_SENDS.Appearance.Options.UseForeColor = True
        Me.LBL_SENDS.Location = New System.Drawing.Point(192, 5)
        Me.LBL_SENDS.Name = "LBL_SENDS"
        Me.LBL_SENDS.Size = New System.Drawing.Size(14, 17)
        Me.LBL_SENDS.TabIndex = 3
        Me.LBL_SENDS.Text = "00"
        '
        'LBL_MSG_1
        '
        Me.LBL_MSG_1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG_1.Appearance.Options.UseFont = True
        Me.LBL_MSG_1.Location = New System.Drawing.Point(9, 5)
        Me.LBL_MSG_1.Name = "LBL_MSG_1"
        Me.LBL_MSG_1.Size = New System.Drawing.Size(177, 17)
        Me.LBL_MSG_1.TabIndex = 2
        Me.LBL_MSG_1.Text = "It will automatically skip after"
        '
        'TXT_WAPPNO
        '
        Me.TXT_WAPPNO.EditValue = "0"
        Me.TXT_WAPPNO.EnterMoveNextControl = True
        Me.TXT_WAPPNO.Location = New System.Drawing.Point(136, 63)
        Me.TXT_WAPPNO.Name = "TXT_WAPPNO"
        Me.TXT_WAPPNO.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_WAPPNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_WAPPNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WAPPNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_WAPPNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WAPPNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_WAPPNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_WAPPNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_WAPPNO.Properties.Mask.EditMask = "f0"
        Me.TXT_WAPPNO.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_WAPPNO.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_WAPPNO.Properties.MaxLength = 10
        Me.TXT_WAPPNO.Size = New System.Drawing.Size(107, 24)
        Me.TXT_WAPPNO.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(9, 66)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(121, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "WhatsApp Number:"
        '
        'BTN_SKIP
        '
        Me.BTN_SKIP.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SKIP.Appearance.Options.UseFont = True
        Me.BTN_SKIP.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SKIP.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SKIP.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SKIP.AppearanceHovered.Options.UseFont = True
        Me.BTN_SKIP.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SKIP.AppearancePressed.Options.UseFont = True
        Me.BTN_SKIP.Location = New System.Drawing.Point(288, 110)
        Me.BTN_SKIP.Name = "BTN_SKIP"
        Me.BTN_SKIP.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SKIP.Size = New System.Drawing.Size(93, 23)
        Me.BTN_SKIP.TabIndex = 1
        Me.BTN_SKIP.Text = "Skip [Esc]"
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.AppearanceDisabled.Options.UseFont = True
        Me.BTN_OK.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.AppearanceHovered.Options.UseFont = True
        Me.BTN_OK.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_OK.AppearancePressed.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(189, 110)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_OK.Size = New System.Drawing.Size(93, 23)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "OK [Enter]"
        '
        'tmr
        '
        Me.tmr.Interval = 1000
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CANCEL.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearanceHovered.Options.UseFont = True
        Me.BTN_CANCEL.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearancePressed.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(90, 110)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CANCEL.Size = New System.Drawing.Size(93, 23)
        Me.BTN_CANCEL.TabIndex = 2
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel [F9]"
        '
        'wappmobfillter
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(385, 140)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_SKIP)
        Me.Controls.Add(Me.GroupControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("wappmobfillter.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "wappmobfillter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fill WhatsApp Number"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.TXT_WAPPNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_WAPPNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_SKIP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_MSG_1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_MSG_2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_SENDS As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tmr As System.Windows.Forms.Timer
    Friend WithEvents LBL_SEND_TO As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
End Class
