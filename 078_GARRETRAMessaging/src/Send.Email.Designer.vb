<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendEmail
    Inherits System.Windows.Forms.Form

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Send Email messages", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendEmail))
        Me.tp_send = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gp_statusbar = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btn_close = New Infragistics.Win.Misc.UltraButton()
        Me.btn_send = New Infragistics.Win.Misc.UltraButton()
        Me.gp_text_msg = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txt_msg = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gp_sending = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lbl_from = New System.Windows.Forms.Label()
        Me.txt_from = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lbl_bcc = New System.Windows.Forms.Label()
        Me.txt_bcc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lbl_subj = New System.Windows.Forms.Label()
        Me.txt_Sub = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lbl_cc = New System.Windows.Forms.Label()
        Me.txt_cc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txt_To = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btn_To = New Infragistics.Win.Misc.UltraButton()
        Me.gp_attchments = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lstAttachment = New System.Windows.Forms.CheckedListBox()
        Me.btn_remove = New Infragistics.Win.Misc.UltraButton()
        Me.btn_attch_add = New Infragistics.Win.Misc.UltraButton()
        Me.gp_options = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmb_format = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chk_sfrom = New System.Windows.Forms.CheckBox()
        Me.chk_sbcc = New System.Windows.Forms.CheckBox()
        Me.tbc = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager()
        Me.tp_send.SuspendLayout()
        CType(Me.gp_statusbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_statusbar.SuspendLayout()
        CType(Me.gp_text_msg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_text_msg.SuspendLayout()
        CType(Me.txt_msg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_sending, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_sending.SuspendLayout()
        CType(Me.txt_from, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_bcc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Sub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_cc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gp_attchments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_attchments.SuspendLayout()
        CType(Me.gp_options, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gp_options.SuspendLayout()
        CType(Me.tbc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbc.SuspendLayout()
        Me.SuspendLayout()
        '
        'tp_send
        '
        Me.tp_send.Controls.Add(Me.gp_statusbar)
        Me.tp_send.Controls.Add(Me.gp_text_msg)
        Me.tp_send.Controls.Add(Me.gp_sending)
        Me.tp_send.Controls.Add(Me.gp_attchments)
        Me.tp_send.Controls.Add(Me.gp_options)
        Me.tp_send.Location = New System.Drawing.Point(1, 22)
        Me.tp_send.Name = "tp_send"
        Me.tp_send.Size = New System.Drawing.Size(915, 483)
        '
        'gp_statusbar
        '
        Me.gp_statusbar.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Me.gp_statusbar.Controls.Add(Me.btn_close)
        Me.gp_statusbar.Controls.Add(Me.btn_send)
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gp_statusbar.HeaderAppearance = Appearance1
        Me.gp_statusbar.Location = New System.Drawing.Point(170, 390)
        Me.gp_statusbar.Name = "gp_statusbar"
        Me.gp_statusbar.Size = New System.Drawing.Size(404, 49)
        Me.gp_statusbar.TabIndex = 4
        Me.gp_statusbar.UseMnemonic = False
        Me.gp_statusbar.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'btn_close
        '
        Me.btn_close.ButtonStyle = CType(17, Infragistics.Win.UIElementButtonStyle)
        Me.btn_close.Location = New System.Drawing.Point(219, 9)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(111, 33)
        Me.btn_close.TabIndex = 1
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btn_send
        '
        Me.btn_send.ButtonStyle = CType(17, Infragistics.Win.UIElementButtonStyle)
        Me.btn_send.Location = New System.Drawing.Point(106, 9)
        Me.btn_send.Name = "btn_send"
        Me.btn_send.Size = New System.Drawing.Size(111, 33)
        Me.btn_send.TabIndex = 0
        Me.btn_send.Text = "&Send [Ctrl+S]"
        Me.btn_send.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'gp_text_msg
        '
        Me.gp_text_msg.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Me.gp_text_msg.Controls.Add(Me.txt_msg)
        Me.gp_text_msg.Location = New System.Drawing.Point(98, 253)
        Me.gp_text_msg.Name = "gp_text_msg"
        Me.gp_text_msg.Size = New System.Drawing.Size(242, 99)
        Me.gp_text_msg.TabIndex = 3
        Me.gp_text_msg.Text = "Message"
        Me.gp_text_msg.UseMnemonic = False
        Me.gp_text_msg.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'txt_msg
        '
        Me.txt_msg.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.txt_msg.DisplayStyle = CType(6, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.txt_msg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_msg.Location = New System.Drawing.Point(3, 18)
        Me.txt_msg.Multiline = True
        Me.txt_msg.Name = "txt_msg"
        Me.txt_msg.Nullable = False
        Me.txt_msg.NullText = " "
        Me.txt_msg.Scrollbars = System.Windows.Forms.ScrollBars.Both
        Me.txt_msg.Size = New System.Drawing.Size(236, 78)
        Me.txt_msg.TabIndex = 0
        '
        'gp_sending
        '
        Me.gp_sending.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Me.gp_sending.Controls.Add(Me.lbl_from)
        Me.gp_sending.Controls.Add(Me.txt_from)
        Me.gp_sending.Controls.Add(Me.lbl_bcc)
        Me.gp_sending.Controls.Add(Me.txt_bcc)
        Me.gp_sending.Controls.Add(Me.lbl_subj)
        Me.gp_sending.Controls.Add(Me.txt_Sub)
        Me.gp_sending.Controls.Add(Me.lbl_cc)
        Me.gp_sending.Controls.Add(Me.txt_cc)
        Me.gp_sending.Controls.Add(Me.txt_To)
        Me.gp_sending.Controls.Add(Me.btn_To)
        Me.gp_sending.HeaderPosition = CType(8, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.gp_sending.Location = New System.Drawing.Point(299, 23)
        Me.gp_sending.Name = "gp_sending"
        Me.gp_sending.Size = New System.Drawing.Size(468, 151)
        Me.gp_sending.TabIndex = 2
        Me.gp_sending.Text = "Send e-mail"
        Me.gp_sending.UseMnemonic = False
        Me.gp_sending.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'lbl_from
        '
        Me.lbl_from.AutoSize = True
        Me.lbl_from.BackColor = System.Drawing.Color.Transparent
        Me.lbl_from.Location = New System.Drawing.Point(5, 9)
        Me.lbl_from.Name = "lbl_from"
        Me.lbl_from.Size = New System.Drawing.Size(38, 14)
        Me.lbl_from.TabIndex = 14
        Me.lbl_from.Text = "From:"
        '
        'txt_from
        '
        Me.txt_from.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.txt_from.DisplayStyle = CType(6, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.txt_from.Location = New System.Drawing.Point(62, 5)
        Me.txt_from.Name = "txt_from"
        Me.txt_from.Nullable = False
        Me.txt_from.NullText = " "
        Me.txt_from.ReadOnly = True
        Me.txt_from.Size = New System.Drawing.Size(400, 23)
        Me.txt_from.TabIndex = 0
        '
        'lbl_bcc
        '
        Me.lbl_bcc.AutoSize = True
        Me.lbl_bcc.BackColor = System.Drawing.Color.Transparent
        Me.lbl_bcc.Location = New System.Drawing.Point(5, 85)
        Me.lbl_bcc.Name = "lbl_bcc"
        Me.lbl_bcc.Size = New System.Drawing.Size(30, 14)
        Me.lbl_bcc.TabIndex = 12
        Me.lbl_bcc.Text = "Bcc:"
        '
        'txt_bcc
        '
        Me.txt_bcc.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.txt_bcc.DisplayStyle = CType(6, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.txt_bcc.Location = New System.Drawing.Point(62, 81)
        Me.txt_bcc.Name = "txt_bcc"
        Me.txt_bcc.Nullable = False
        Me.txt_bcc.NullText = " "
        Me.txt_bcc.Size = New System.Drawing.Size(400, 23)
        Me.txt_bcc.TabIndex = 4
        '
        'lbl_subj
        '
        Me.lbl_subj.AutoSize = True
        Me.lbl_subj.BackColor = System.Drawing.Color.Transparent
        Me.lbl_subj.Location = New System.Drawing.Point(5, 111)
        Me.lbl_subj.Name = "lbl_subj"
        Me.lbl_subj.Size = New System.Drawing.Size(53, 14)
        Me.lbl_subj.TabIndex = 10
        Me.lbl_subj.Text = "Subject:"
        '
        'txt_Sub
        '
        Me.txt_Sub.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.txt_Sub.DisplayStyle = CType(6, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.txt_Sub.Location = New System.Drawing.Point(62, 107)
        Me.txt_Sub.Name = "txt_Sub"
        Me.txt_Sub.Nullable = False
        Me.txt_Sub.NullText = " "
        Me.txt_Sub.Size = New System.Drawing.Size(400, 23)
        Me.txt_Sub.TabIndex = 5
        '
        'lbl_cc
        '
        Me.lbl_cc.AutoSize = True
        Me.lbl_cc.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cc.Location = New System.Drawing.Point(3, 59)
        Me.lbl_cc.Name = "lbl_cc"
        Me.lbl_cc.Size = New System.Drawing.Size(24, 14)
        Me.lbl_cc.TabIndex = 8
        Me.lbl_cc.Text = "Cc:"
        '
        'txt_cc
        '
        Me.txt_cc.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.txt_cc.DisplayStyle = CType(6, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.txt_cc.Location = New System.Drawing.Point(62, 55)
        Me.txt_cc.Name = "txt_cc"
        Me.txt_cc.Nullable = False
        Me.txt_cc.NullText = " "
        Me.txt_cc.Size = New System.Drawing.Size(400, 23)
        Me.txt_cc.TabIndex = 3
        '
        'txt_To
        '
        Me.txt_To.BorderStyle = CType(16, Infragistics.Win.UIElementBorderStyle)
        Me.txt_To.DisplayStyle = CType(6, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.txt_To.Location = New System.Drawing.Point(62, 30)
        Me.txt_To.Name = "txt_To"
        Me.txt_To.Nullable = False
        Me.txt_To.NullText = " "
        Me.txt_To.Size = New System.Drawing.Size(400, 23)
        Me.txt_To.TabIndex = 2
        '
        'btn_To
        '
        Me.btn_To.ButtonStyle = CType(17, Infragistics.Win.UIElementButtonStyle)
        Me.btn_To.Location = New System.Drawing.Point(6, 29)
        Me.btn_To.Name = "btn_To"
        Me.btn_To.Size = New System.Drawing.Size(42, 23)
        Me.btn_To.TabIndex = 1
        Me.btn_To.TabStop = False
        Me.btn_To.Text = "&To .."
        Me.btn_To.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'gp_attchments
        '
        Me.gp_attchments.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Me.gp_attchments.Controls.Add(Me.lstAttachment)
        Me.gp_attchments.Controls.Add(Me.btn_remove)
        Me.gp_attchments.Controls.Add(Me.btn_attch_add)
        Me.gp_attchments.HeaderPosition = CType(8, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.gp_attchments.Location = New System.Drawing.Point(37, 119)
        Me.gp_attchments.Name = "gp_attchments"
        Me.gp_attchments.Size = New System.Drawing.Size(242, 99)
        Me.gp_attchments.TabIndex = 1
        Me.gp_attchments.Text = "Attachments"
        Me.gp_attchments.UseMnemonic = False
        Me.gp_attchments.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'lstAttachment
        '
        Me.lstAttachment.FormattingEnabled = True
        Me.lstAttachment.Location = New System.Drawing.Point(77, 6)
        Me.lstAttachment.Name = "lstAttachment"
        Me.lstAttachment.Size = New System.Drawing.Size(159, 72)
        Me.lstAttachment.TabIndex = 1
        Me.lstAttachment.ThreeDCheckBoxes = True
        '
        'btn_remove
        '
        Me.btn_remove.ButtonStyle = CType(17, Infragistics.Win.UIElementButtonStyle)
        Me.btn_remove.Location = New System.Drawing.Point(6, 35)
        Me.btn_remove.Name = "btn_remove"
        Me.btn_remove.Size = New System.Drawing.Size(65, 23)
        Me.btn_remove.TabIndex = 2
        Me.btn_remove.Text = "&Remove"
        Me.btn_remove.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btn_attch_add
        '
        Me.btn_attch_add.ButtonStyle = CType(17, Infragistics.Win.UIElementButtonStyle)
        Me.btn_attch_add.Location = New System.Drawing.Point(6, 6)
        Me.btn_attch_add.Name = "btn_attch_add"
        Me.btn_attch_add.Size = New System.Drawing.Size(65, 23)
        Me.btn_attch_add.TabIndex = 0
        Me.btn_attch_add.Text = "&Add"
        Me.btn_attch_add.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'gp_options
        '
        Me.gp_options.CaptionAlignment = CType(1, Infragistics.Win.Misc.GroupBoxCaptionAlignment)
        Me.gp_options.Controls.Add(Me.cmb_format)
        Me.gp_options.Controls.Add(Me.Label3)
        Me.gp_options.Controls.Add(Me.chk_sfrom)
        Me.gp_options.Controls.Add(Me.chk_sbcc)
        Me.gp_options.HeaderPosition = CType(8, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.gp_options.Location = New System.Drawing.Point(0, 3)
        Me.gp_options.Name = "gp_options"
        Me.gp_options.Size = New System.Drawing.Size(179, 99)
        Me.gp_options.TabIndex = 0
        Me.gp_options.Text = "Options"
        Me.gp_options.UseMnemonic = False
        Me.gp_options.ViewStyle = CType(3, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'cmb_format
        '
        Me.cmb_format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_format.FormattingEnabled = True
        Me.cmb_format.Items.AddRange(New Object() {"Plain Text", "HTML"})
        Me.cmb_format.Location = New System.Drawing.Point(59, 49)
        Me.cmb_format.Name = "cmb_format"
        Me.cmb_format.Size = New System.Drawing.Size(114, 22)
        Me.cmb_format.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 14)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Format:"
        '
        'chk_sfrom
        '
        Me.chk_sfrom.AutoSize = True
        Me.chk_sfrom.BackColor = System.Drawing.Color.Transparent
        Me.chk_sfrom.Location = New System.Drawing.Point(6, 6)
        Me.chk_sfrom.Name = "chk_sfrom"
        Me.chk_sfrom.Size = New System.Drawing.Size(88, 18)
        Me.chk_sfrom.TabIndex = 0
        Me.chk_sfrom.Text = "Show From"
        Me.chk_sfrom.UseVisualStyleBackColor = False
        '
        'chk_sbcc
        '
        Me.chk_sbcc.AutoSize = True
        Me.chk_sbcc.BackColor = System.Drawing.Color.Transparent
        Me.chk_sbcc.Location = New System.Drawing.Point(6, 25)
        Me.chk_sbcc.Name = "chk_sbcc"
        Me.chk_sbcc.Size = New System.Drawing.Size(80, 18)
        Me.chk_sbcc.TabIndex = 1
        Me.chk_sbcc.Text = "Show Bcc"
        Me.chk_sbcc.UseVisualStyleBackColor = False
        '
        'tbc
        '
        Me.tbc.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tbc.Controls.Add(Me.tp_send)
        Me.tbc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbc.Location = New System.Drawing.Point(0, 0)
        Me.tbc.Name = "tbc"
        Me.tbc.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tbc.Size = New System.Drawing.Size(917, 506)
        Me.tbc.Style = CType(13, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tbc.TabButtonStyle = CType(17, Infragistics.Win.UIElementButtonStyle)
        Me.tbc.TabIndex = 1
        UltraTab2.Key = "TB_SEND_MSG"
        UltraTab2.TabPage = Me.tp_send
        UltraTab2.Text = "New Message"
        Me.tbc.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2})
        ToolTipInfo1.ToolTipText = "Send Email messages"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.tbc, ToolTipInfo1)
        Me.tbc.UseMnemonics = Infragistics.Win.DefaultableBoolean.[True]
        Me.tbc.ViewStyle = CType(4, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(915, 483)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = CType(3, Infragistics.Win.ToolTipDisplayStyle)
        '
        'SendEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(917, 506)
        Me.Controls.Add(Me.tbc)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SendEmail"
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        Me.tp_send.ResumeLayout(False)
        CType(Me.gp_statusbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_statusbar.ResumeLayout(False)
        CType(Me.gp_text_msg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_text_msg.ResumeLayout(False)
        Me.gp_text_msg.PerformLayout()
        CType(Me.txt_msg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_sending, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_sending.ResumeLayout(False)
        Me.gp_sending.PerformLayout()
        CType(Me.txt_from, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_bcc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Sub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_cc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gp_attchments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_attchments.ResumeLayout(False)
        CType(Me.gp_options, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gp_options.ResumeLayout(False)
        Me.gp_options.PerformLayout()
        CType(Me.tbc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gp_options As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tbc As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tp_send As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents gp_attchments As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gp_sending As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txt_msg As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gp_text_msg As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_To As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txt_To As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txt_cc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lbl_cc As System.Windows.Forms.Label
    Friend WithEvents lbl_subj As System.Windows.Forms.Label
    Friend WithEvents txt_Sub As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gp_statusbar As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btn_close As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btn_send As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btn_remove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btn_attch_add As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lstAttachment As System.Windows.Forms.CheckedListBox
    Friend WithEvents chk_sbcc As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_format As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chk_sfrom As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_bcc As System.Windows.Forms.Label
    Friend WithEvents txt_bcc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lbl_from As System.Windows.Forms.Label
    Friend WithEvents txt_from As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
