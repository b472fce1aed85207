<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xfrmtransfer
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
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTransfer = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_STRT_DT = New C1.Win.C1Input.C1DateEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.pbarGarretraAg = New DevExpress.XtraEditors.ProgressBarControl()
        Me.lblMsgSASag = New DevExpress.XtraEditors.LabelControl()
        Me.pbarrecdtrans = New DevExpress.XtraEditors.ProgressBarControl()
        Me.lblMsgrectrns = New DevExpress.XtraEditors.LabelControl()
        Me.pbarBills = New DevExpress.XtraEditors.ProgressBarControl()
        Me.lblMsgBills = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_DATA = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.TXT_STRT_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarGarretraAg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarrecdtrans.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarBills.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(364, 215)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(105, 25)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close [F9]"
        '
        'btnTransfer
        '
        Me.btnTransfer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransfer.Appearance.Options.UseFont = True
        Me.btnTransfer.Location = New System.Drawing.Point(253, 215)
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.Size = New System.Drawing.Size(105, 25)
        Me.btnTransfer.TabIndex = 2
        Me.btnTransfer.Text = "Transfer [F8]"
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.Appearance.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Options.UseTextOptions = True
        Me.GroupControl1.AppearanceCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GroupControl1.Controls.Add(Me.TXT_STRT_DT)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.pbarGarretraAg)
        Me.GroupControl1.Controls.Add(Me.lblMsgSASag)
        Me.GroupControl1.Controls.Add(Me.pbarrecdtrans)
        Me.GroupControl1.Controls.Add(Me.lblMsgrectrns)
        Me.GroupControl1.Controls.Add(Me.pbarBills)
        Me.GroupControl1.Controls.Add(Me.lblMsgBills)
        Me.GroupControl1.Controls.Add(Me.LBL_DATA)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 3)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(465, 206)
        Me.GroupControl1.TabIndex = 1
        Me.GroupControl1.Text = "TRANSFER PENDING BILLS"
        '
        'TXT_STRT_DT
        '
        Me.TXT_STRT_DT.AllowSpinLoop = False
        Me.TXT_STRT_DT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        '
        '
        Me.TXT_STRT_DT.Calendar.DayNameLength = 1
        Me.TXT_STRT_DT.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_STRT_DT.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_STRT_DT.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_STRT_DT.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_STRT_DT.ImagePadding = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.TXT_STRT_DT.Location = New System.Drawing.Point(342, 32)
        Me.TXT_STRT_DT.Name = "TXT_STRT_DT"
        Me.TXT_STRT_DT.Size = New System.Drawing.Size(116, 20)
        Me.TXT_STRT_DT.TabIndex = 1
        Me.TXT_STRT_DT.Tag = Nothing
        Me.TXT_STRT_DT.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_STRT_DT.VisibleButtons = CType(2, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(214, 34)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(125, 14)
        Me.LabelControl3.TabIndex = 9
        Me.LabelControl3.Text = "New entry starts from:"
        '
        'pbarGarretraAg
        '
        Me.pbarGarretraAg.Location = New System.Drawing.Point(8, 174)
        Me.pbarGarretraAg.Name = "pbarGarretraAg"
        Me.pbarGarretraAg.Properties.ProgressViewStyle = CType(0, DevExpress.XtraEditors.Controls.ProgressViewStyle)
        Me.pbarGarretraAg.Properties.ShowTitle = True
        Me.pbarGarretraAg.Properties.Step = 1
        Me.pbarGarretraAg.Size = New System.Drawing.Size(450, 18)
        Me.pbarGarretraAg.TabIndex = 8
        '
        'lblMsgSASag
        '
        Me.lblMsgSASag.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgSASag.Appearance.Options.UseFont = True
        Me.lblMsgSASag.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblMsgSASag.Location = New System.Drawing.Point(8, 154)
        Me.lblMsgSASag.Name = "lblMsgSASag"
        Me.lblMsgSASag.Size = New System.Drawing.Size(9, 14)
        Me.lblMsgSASag.TabIndex = 7
        Me.lblMsgSASag.Text = "#"
        '
        'pbarrecdtrans
        '
        Me.pbarrecdtrans.Location = New System.Drawing.Point(8, 127)
        Me.pbarrecdtrans.Name = "pbarrecdtrans"
        Me.pbarrecdtrans.Properties.ProgressViewStyle = CType(0, DevExpress.XtraEditors.Controls.ProgressViewStyle)
        Me.pbarrecdtrans.Properties.ShowTitle = True
        Me.pbarrecdtrans.Properties.Step = 1
        Me.pbarrecdtrans.Size = New System.Drawing.Size(450, 18)
        Me.pbarrecdtrans.TabIndex = 6
        '
        'lblMsgrectrns
        '
        Me.lblMsgrectrns.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgrectrns.Appearance.Options.UseFont = True
        Me.lblMsgrectrns.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblMsgrectrns.Location = New System.Drawing.Point(8, 107)
        Me.lblMsgrectrns.Name = "lblMsgrectrns"
        Me.lblMsgrectrns.Size = New System.Drawing.Size(9, 14)
        Me.lblMsgrectrns.TabIndex = 5
        Me.lblMsgrectrns.Text = "#"
        '
        'pbarBills
        '
        Me.pbarBills.EditValue = "0"
        Me.pbarBills.Location = New System.Drawing.Point(8, 82)
        Me.pbarBills.Name = "pbarBills"
        Me.pbarBills.Properties.ProgressViewStyle = CType(0, DevExpress.XtraEditors.Controls.ProgressViewStyle)
        Me.pbarBills.Properties.ShowTitle = True
        Me.pbarBills.Properties.Step = 1
        Me.pbarBills.Size = New System.Drawing.Size(450, 18)
        Me.pbarBills.TabIndex = 4
        '
        'lblMsgBills
        '
        Me.lblMsgBills.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBills.Appearance.Options.UseFont = True
        Me.lblMsgBills.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblMsgBills.Location = New System.Drawing.Point(8, 62)
        Me.lblMsgBills.Name = "lblMsgBills"
        Me.lblMsgBills.Size = New System.Drawing.Size(9, 14)
        Me.lblMsgBills.TabIndex = 3
        Me.lblMsgBills.Text = "#"
        '
        'LBL_DATA
        '
        Me.LBL_DATA.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DATA.Appearance.Options.UseFont = True
        Me.LBL_DATA.Location = New System.Drawing.Point(43, 34)
        Me.LBL_DATA.Name = "LBL_DATA"
        Me.LBL_DATA.Size = New System.Drawing.Size(10, 14)
        Me.LBL_DATA.TabIndex = 2
        Me.LBL_DATA.Text = "#"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(8, 34)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(29, 14)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Data:"
        '
        'xfrmtransfer
        '
        Me.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 246)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.btnTransfer)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xfrmtransfer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xfrmtransfer"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.TXT_STRT_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarGarretraAg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarrecdtrans.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarBills.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTransfer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_DATA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbarBills As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents pbarrecdtrans As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblMsgrectrns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbarGarretraAg As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblMsgSASag As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMsgBills As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_STRT_DT As C1.Win.C1Input.C1DateEdit
End Class
