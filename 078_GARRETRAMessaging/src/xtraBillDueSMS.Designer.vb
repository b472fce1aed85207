<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraBillDueSMS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraBillDueSMS))
        Me.BTN_LOAD = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.BTN_UPDATEMSG = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_MSG_LENGTH = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.MEMEDIT = New DevExpress.XtraEditors.MemoEdit()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.TMR = New System.Windows.Forms.Timer(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DUEDAY = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_SENDTO = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CHK_FIXMSG = New DevExpress.XtraEditors.CheckEdit()
        Me.CHK_AC_BAL = New DevExpress.XtraEditors.CheckEdit()
        Me.LBL_ISP = New DevExpress.XtraEditors.LabelControl()
        Me.GRP_INTERNET = New DevExpress.XtraEditors.GroupControl()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.MEMEDIT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DUEDAY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SENDTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FIXMSG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_AC_BAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRP_INTERNET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_INTERNET.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_LOAD
        '
        Me.BTN_LOAD.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LOAD.Appearance.Options.UseFont = True
        Me.BTN_LOAD.Location = New System.Drawing.Point(872, 37)
        Me.BTN_LOAD.Name = "BTN_LOAD"
        Me.BTN_LOAD.Size = New System.Drawing.Size(122, 23)
        Me.BTN_LOAD.TabIndex = 27
        Me.BTN_LOAD.Text = "Load SMS [F5]"
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(3, 78)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Size = New System.Drawing.Size(1000, 4)
        Me.PBAR.TabIndex = 26
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.BTN_UPDATEMSG)
        Me.PanelControl1.Controls.Add(Me.LBL_MSG_LENGTH)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.MEMEDIT)
        Me.PanelControl1.Controls.Add(Me.FLX)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 85)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1000, 316)
        Me.PanelControl1.TabIndex = 2
        '
        'BTN_UPDATEMSG
        '
        Me.BTN_UPDATEMSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_UPDATEMSG.Appearance.Options.UseFont = True
        Me.BTN_UPDATEMSG.Location = New System.Drawing.Point(770, 288)
        Me.BTN_UPDATEMSG.Name = "BTN_UPDATEMSG"
        Me.BTN_UPDATEMSG.Size = New System.Drawing.Size(226, 23)
        Me.BTN_UPDATEMSG.TabIndex = 28
        Me.BTN_UPDATEMSG.Text = "Update Message [F6]"
        '
        'LBL_MSG_LENGTH
        '
        Me.LBL_MSG_LENGTH.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG_LENGTH.Appearance.Options.UseFont = True
        Me.LBL_MSG_LENGTH.Location = New System.Drawing.Point(873, 241)
        Me.LBL_MSG_LENGTH.Name = "LBL_MSG_LENGTH"
        Me.LBL_MSG_LENGTH.Size = New System.Drawing.Size(9, 16)
        Me.LBL_MSG_LENGTH.TabIndex = 4
        Me.LBL_MSG_LENGTH.Text = "#"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(770, 241)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Message Length:"
        '
        'MEMEDIT
        '
        Me.MEMEDIT.Location = New System.Drawing.Point(5, 236)
        Me.MEMEDIT.Name = "MEMEDIT"
        Me.MEMEDIT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MEMEDIT.Properties.Appearance.Options.UseFont = True
        Me.MEMEDIT.Size = New System.Drawing.Size(759, 75)
        Me.MEMEDIT.TabIndex = 3
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(5, 6)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(990, 227)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 2
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(896, 406)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_CLOSE.TabIndex = 3
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(785, 406)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(107, 23)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "Send [F8]"
        '
        'TMR
        '
        Me.TMR.Interval = 1500
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(749, 41)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(52, 16)
        Me.LabelControl1.TabIndex = 29
        Me.LabelControl1.Text = "Due Day:"
        '
        'TXT_DUEDAY
        '
        Me.TXT_DUEDAY.EditValue = "0"
        Me.TXT_DUEDAY.EnterMoveNextControl = True
        Me.TXT_DUEDAY.Location = New System.Drawing.Point(807, 38)
        Me.TXT_DUEDAY.Name = "TXT_DUEDAY"
        Me.TXT_DUEDAY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DUEDAY.Properties.Appearance.Options.UseFont = True
        Me.TXT_DUEDAY.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_DUEDAY.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.[Far]
        Me.TXT_DUEDAY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DUEDAY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DUEDAY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DUEDAY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DUEDAY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DUEDAY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DUEDAY.Size = New System.Drawing.Size(59, 22)
        Me.TXT_DUEDAY.TabIndex = 30
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(749, 16)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(49, 16)
        Me.LabelControl2.TabIndex = 31
        Me.LabelControl2.Text = "Send to:"
        '
        'CMB_SENDTO
        '
        Me.CMB_SENDTO.EnterMoveNextControl = True
        Me.CMB_SENDTO.Location = New System.Drawing.Point(807, 13)
        Me.CMB_SENDTO.Name = "CMB_SENDTO"
        Me.CMB_SENDTO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SENDTO.Properties.Appearance.Options.UseFont = True
        Me.CMB_SENDTO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SENDTO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SENDTO.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SENDTO.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SENDTO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SENDTO.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SENDTO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SENDTO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SENDTO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SENDTO.Properties.Items.AddRange(New Object() {"PARTY", "AGENT", "PARTY & AGENT"})
        Me.CMB_SENDTO.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_SENDTO.Size = New System.Drawing.Size(188, 22)
        Me.CMB_SENDTO.TabIndex = 32
        '
        'CHK_FIXMSG
        '
        Me.CHK_FIXMSG.Location = New System.Drawing.Point(747, 61)
        Me.CHK_FIXMSG.Name = "CHK_FIXMSG"
        Me.CHK_FIXMSG.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_FIXMSG.Properties.Appearance.Options.UseFont = True
        Me.CHK_FIXMSG.Properties.Caption = "&Fix Message"
        Me.CHK_FIXMSG.Size = New System.Drawing.Size(99, 20)
        Me.CHK_FIXMSG.TabIndex = 33
        '
        'CHK_AC_BAL
        '
        Me.CHK_AC_BAL.Location = New System.Drawing.Point(852, 61)
        Me.CHK_AC_BAL.Name = "CHK_AC_BAL"
        Me.CHK_AC_BAL.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_AC_BAL.Properties.Appearance.Options.UseFont = True
        Me.CHK_AC_BAL.Properties.Caption = "&Account Balance Only"
        Me.CHK_AC_BAL.Size = New System.Drawing.Size(142, 20)
        Me.CHK_AC_BAL.TabIndex = 34
        '
        'LBL_ISP
        '
        Me.LBL_ISP.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ISP.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LBL_ISP.Appearance.Options.UseFont = True
        Me.LBL_ISP.Appearance.Options.UseForeColor = True
        Me.LBL_ISP.Location = New System.Drawing.Point(9, 28)
        Me.LBL_ISP.Name = "LBL_ISP"
        Me.LBL_ISP.Size = New System.Drawing.Size(10, 14)
        Me.LBL_ISP.TabIndex = 28
        Me.LBL_ISP.Text = "#"
        '
        'GRP_INTERNET
        '
        Me.GRP_INTERNET.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRP_INTERNET.AppearanceCaption.Options.UseFont = True
        Me.GRP_INTERNET.Controls.Add(Me.LBL_ISP)
        Me.GRP_INTERNET.Location = New System.Drawing.Point(3, 7)
        Me.GRP_INTERNET.Name = "GRP_INTERNET"
        Me.GRP_INTERNET.Size = New System.Drawing.Size(369, 72)
        Me.GRP_INTERNET.TabIndex = 28
        Me.GRP_INTERNET.Text = "Internet"
        '
        'xtraBillDueSMS
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 434)
        Me.Controls.Add(Me.CHK_AC_BAL)
        Me.Controls.Add(Me.CHK_FIXMSG)
        Me.Controls.Add(Me.CMB_SENDTO)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.TXT_DUEDAY)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.GRP_INTERNET)
        Me.Controls.Add(Me.BTN_LOAD)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraBillDueSMS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtra Bill Due SMS"
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.MEMEDIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DUEDAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SENDTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FIXMSG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_AC_BAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRP_INTERNET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_INTERNET.ResumeLayout(False)
        Me.GRP_INTERNET.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents BTN_LOAD As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MEMEDIT As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_MSG_LENGTH As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_UPDATEMSG As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TMR As System.Windows.Forms.Timer
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DUEDAY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_SENDTO As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CHK_FIXMSG As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_AC_BAL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LBL_ISP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GRP_INTERNET As DevExpress.XtraEditors.GroupControl
End Class
