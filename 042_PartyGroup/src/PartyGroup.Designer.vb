<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PartyGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PartyGroup))
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.gpBox_1 = New System.Windows.Forms.GroupBox()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.pnl_MainProcess = New System.Windows.Forms.Panel()
        Me.lbl_ProText = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cmb_GpAccount = New System.Windows.Forms.ComboBox()
        Me.hlpProvdr = New System.Windows.Forms.HelpProvider()
        Me.btn_Restore = New System.Windows.Forms.Button()
        Me.tmr_Save = New System.Windows.Forms.Timer()
        Me.gpBox_1.SuspendLayout()
        CType(Me.flx_Entry,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnl_MainProcess.SuspendLayout
        CType(Me.PictureBox2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.hlpProvdr.SetHelpNavigator(Me.btn_Close,System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.btn_Close,"Press Ctrl+Q to Close")
        Me.btn_Close.Location = New System.Drawing.Point(843, 494)
        Me.btn_Close.Name = "btn_Close"
        Me.hlpProvdr.SetShowHelp(Me.btn_Close,true)
        Me.btn_Close.Size = New System.Drawing.Size(82, 28)
        Me.btn_Close.TabIndex = 2
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = true
        '
        'gpBox_1
        '
        Me.gpBox_1.Controls.Add(Me.flx_Entry)
        Me.gpBox_1.Location = New System.Drawing.Point(12, 12)
        Me.gpBox_1.Name = "gpBox_1"
        Me.gpBox_1.Size = New System.Drawing.Size(916, 376)
        Me.gpBox_1.TabIndex = 0
        Me.gpBox_1.TabStop = false
        Me.gpBox_1.Text = "Party Account"
        '
        'flx_Entry
        '
        Me.flx_Entry.AllowEditing = false
        Me.flx_Entry.BackColor = System.Drawing.Color.White
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Entry.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_Entry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_Entry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.flx_Entry.ForeColor = System.Drawing.Color.Black
        Me.hlpProvdr.SetHelpNavigator(Me.flx_Entry,System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.flx_Entry,"Press F5 to Refresh Accounts ")
        Me.flx_Entry.Location = New System.Drawing.Point(3, 17)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 18
        Me.hlpProvdr.SetShowHelp(Me.flx_Entry,true)
        Me.flx_Entry.Size = New System.Drawing.Size(910, 356)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 0
        Me.flx_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'btn_Save
        '
        Me.hlpProvdr.SetHelpNavigator(Me.btn_Save,System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.btn_Save,"Press Ctrl+S to Save without Close")
        Me.btn_Save.Location = New System.Drawing.Point(755, 494)
        Me.btn_Save.Name = "btn_Save"
        Me.hlpProvdr.SetShowHelp(Me.btn_Save,true)
        Me.btn_Save.Size = New System.Drawing.Size(82, 28)
        Me.btn_Save.TabIndex = 1
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.UseVisualStyleBackColor = true
        '
        'pnl_MainProcess
        '
        Me.pnl_MainProcess.Controls.Add(Me.lbl_ProText)
        Me.pnl_MainProcess.Controls.Add(Me.PictureBox2)
        Me.pnl_MainProcess.Location = New System.Drawing.Point(12, 479)
        Me.pnl_MainProcess.Name = "pnl_MainProcess"
        Me.pnl_MainProcess.Size = New System.Drawing.Size(434, 43)
        Me.pnl_MainProcess.TabIndex = 33
        '
        'lbl_ProText
        '
        Me.lbl_ProText.AutoSize = true
        Me.lbl_ProText.Location = New System.Drawing.Point(41, 15)
        Me.lbl_ProText.Name = "lbl_ProText"
        Me.lbl_ProText.Size = New System.Drawing.Size(38, 13)
        Me.lbl_ProText.TabIndex = 1
        Me.lbl_ProText.Text = "Label8"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.PartyGroup.My.Resources.Resources.i_animated_loading_32_2
        Me.PictureBox2.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = false
        '
        'cmb_GpAccount
        '
        Me.cmb_GpAccount.FormattingEnabled = true
        Me.cmb_GpAccount.Location = New System.Drawing.Point(461, 491)
        Me.cmb_GpAccount.Name = "cmb_GpAccount"
        Me.cmb_GpAccount.Size = New System.Drawing.Size(121, 21)
        Me.cmb_GpAccount.TabIndex = 34
        Me.cmb_GpAccount.Visible = false
        '
        'btn_Restore
        '
        Me.hlpProvdr.SetHelpNavigator(Me.btn_Restore,System.Windows.Forms.HelpNavigator.Topic)
        Me.hlpProvdr.SetHelpString(Me.btn_Restore,"")
        Me.btn_Restore.Location = New System.Drawing.Point(667, 494)
        Me.btn_Restore.Name = "btn_Restore"
        Me.hlpProvdr.SetShowHelp(Me.btn_Restore,true)
        Me.btn_Restore.Size = New System.Drawing.Size(82, 28)
        Me.btn_Restore.TabIndex = 3
        Me.btn_Restore.Text = "&Restore"
        Me.btn_Restore.UseVisualStyleBackColor = true
        '
        'tmr_Save
        '
        Me.tmr_Save.Interval = 1500
        '
        'PartyGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 534)
        Me.Controls.Add(Me.btn_Restore)
        Me.Controls.Add(Me.cmb_GpAccount)
        Me.Controls.Add(Me.gpBox_1)
        Me.Controls.Add(Me.pnl_MainProcess)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.btn_Close)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = true
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "PartyGroup"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PartyGroup"
        Me.gpBox_1.ResumeLayout(false)
        CType(Me.flx_Entry,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnl_MainProcess.ResumeLayout(false)
        Me.pnl_MainProcess.PerformLayout
        CType(Me.PictureBox2,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents btn_Close As Button
    Friend WithEvents gpBox_1 As GroupBox
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_Save As Button
    Friend WithEvents pnl_MainProcess As Panel
    Friend WithEvents lbl_ProText As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents cmb_GpAccount As ComboBox
    Friend WithEvents hlpProvdr As HelpProvider
    Friend WithEvents tmr_Save As Timer
    Friend WithEvents btn_Restore As Button
End Class
