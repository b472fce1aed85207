<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XtrafrmInvWoff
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtrafrmInvWoff))
        Me.flxGridInvoices = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtRGNoteAmt = New DevExpress.XtraEditors.TextEdit()
        Me.txtTotalAdjAmt = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.txtParty = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtBalance = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.flxGridInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRGNoteAmt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalAdjAmt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flxGridInvoices
        '
        Me.flxGridInvoices.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flxGridInvoices.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxGridInvoices.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flxGridInvoices.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxGridInvoices.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.flxGridInvoices.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxGridInvoices.Location = New System.Drawing.Point(4, 33)
        Me.flxGridInvoices.Name = "flxGridInvoices"
        Me.flxGridInvoices.Rows.DefaultSize = 22
        Me.flxGridInvoices.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxGridInvoices.ShowCellLabels = True
        Me.flxGridInvoices.ShowCursor = True
        Me.flxGridInvoices.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.flxGridInvoices.Size = New System.Drawing.Size(721, 217)
        Me.flxGridInvoices.TabIndex = 1
        Me.flxGridInvoices.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'btnSave
        '
        Me.btnSave.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Appearance.Options.UseFont = True
        Me.btnSave.Location = New System.Drawing.Point(537, 323)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnSave.Size = New System.Drawing.Size(91, 26)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save [Ctrl+S]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(634, 323)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnClose.Size = New System.Drawing.Size(91, 26)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close [Esc]"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(509, 6)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(109, 17)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "RG/Note Amount:"
        '
        'txtRGNoteAmt
        '
        Me.txtRGNoteAmt.EditValue = "0"
        Me.txtRGNoteAmt.EnterMoveNextControl = True
        Me.txtRGNoteAmt.Location = New System.Drawing.Point(625, 3)
        Me.txtRGNoteAmt.Name = "txtRGNoteAmt"
        Me.txtRGNoteAmt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRGNoteAmt.Properties.Appearance.Options.UseFont = True
        Me.txtRGNoteAmt.Properties.Appearance.Options.UseTextOptions = True
        Me.txtRGNoteAmt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtRGNoteAmt.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRGNoteAmt.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtRGNoteAmt.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRGNoteAmt.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtRGNoteAmt.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtRGNoteAmt.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtRGNoteAmt.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtRGNoteAmt.Properties.Mask.EditMask = "f2"
        Me.txtRGNoteAmt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtRGNoteAmt.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtRGNoteAmt.Properties.ReadOnly = True
        Me.txtRGNoteAmt.Size = New System.Drawing.Size(100, 24)
        Me.txtRGNoteAmt.TabIndex = 2
        Me.txtRGNoteAmt.TabStop = False
        '
        'txtTotalAdjAmt
        '
        Me.txtTotalAdjAmt.EditValue = "0"
        Me.txtTotalAdjAmt.EnterMoveNextControl = True
        Me.txtTotalAdjAmt.Location = New System.Drawing.Point(625, 255)
        Me.txtTotalAdjAmt.Name = "txtTotalAdjAmt"
        Me.txtTotalAdjAmt.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAdjAmt.Properties.Appearance.Options.UseFont = True
        Me.txtTotalAdjAmt.Properties.Appearance.Options.UseTextOptions = True
        Me.txtTotalAdjAmt.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtTotalAdjAmt.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalAdjAmt.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtTotalAdjAmt.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalAdjAmt.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtTotalAdjAmt.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalAdjAmt.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtTotalAdjAmt.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtTotalAdjAmt.Properties.Mask.EditMask = "f2"
        Me.txtTotalAdjAmt.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtTotalAdjAmt.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtTotalAdjAmt.Properties.ReadOnly = True
        Me.txtTotalAdjAmt.Size = New System.Drawing.Size(100, 24)
        Me.txtTotalAdjAmt.TabIndex = 3
        Me.txtTotalAdjAmt.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(504, 258)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(114, 17)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Total Adj. Amount:"
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseForeColor = True
        Me.lblMessage.Location = New System.Drawing.Point(4, 286)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(8, 17)
        Me.lblMessage.TabIndex = 6
        Me.lblMessage.Text = "#"
        '
        'txtParty
        '
        Me.txtParty.EditValue = ""
        Me.txtParty.EnterMoveNextControl = True
        Me.txtParty.Location = New System.Drawing.Point(45, 3)
        Me.txtParty.Name = "txtParty"
        Me.txtParty.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParty.Properties.Appearance.Options.UseFont = True
        Me.txtParty.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtParty.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtParty.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtParty.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtParty.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtParty.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtParty.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtParty.Properties.Mask.EditMask = "f2"
        Me.txtParty.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtParty.Properties.ReadOnly = True
        Me.txtParty.Size = New System.Drawing.Size(458, 24)
        Me.txtParty.TabIndex = 0
        Me.txtParty.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(4, 6)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(35, 17)
        Me.LabelControl3.TabIndex = 8
        Me.LabelControl3.Text = "Party:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl4.LineColor = System.Drawing.Color.DarkGray
        Me.LabelControl4.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl4.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl4.LineVisible = True
        Me.LabelControl4.Location = New System.Drawing.Point(4, 286)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(721, 36)
        Me.LabelControl4.TabIndex = 9
        '
        'txtBalance
        '
        Me.txtBalance.EditValue = "0"
        Me.txtBalance.EnterMoveNextControl = True
        Me.txtBalance.Location = New System.Drawing.Point(625, 283)
        Me.txtBalance.Name = "txtBalance"
        Me.txtBalance.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBalance.Properties.Appearance.ForeColor = System.Drawing.Color.Red
        Me.txtBalance.Properties.Appearance.Options.UseFont = True
        Me.txtBalance.Properties.Appearance.Options.UseForeColor = True
        Me.txtBalance.Properties.Appearance.Options.UseTextOptions = True
        Me.txtBalance.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtBalance.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBalance.Properties.AppearanceDisabled.Options.UseFont = True
        Me.txtBalance.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBalance.Properties.AppearanceFocused.Options.UseFont = True
        Me.txtBalance.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtBalance.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.txtBalance.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtBalance.Properties.Mask.EditMask = "f2"
        Me.txtBalance.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtBalance.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtBalance.Properties.ReadOnly = True
        Me.txtBalance.Size = New System.Drawing.Size(100, 24)
        Me.txtBalance.TabIndex = 4
        Me.txtBalance.TabStop = False
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(515, 286)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(103, 17)
        Me.LabelControl5.TabIndex = 11
        Me.LabelControl5.Text = "Balance Amount:"
        '
        'XtrafrmInvWoff
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(729, 358)
        Me.Controls.Add(Me.txtBalance)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.txtParty)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtTotalAdjAmt)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.txtRGNoteAmt)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.flxGridInvoices)
        Me.Controls.Add(Me.LabelControl4)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtrafrmInvWoff.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtrafrmInvWoff"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XtrafrmInvWoff"
        CType(Me.flxGridInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRGNoteAmt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalAdjAmt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flxGridInvoices As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRGNoteAmt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTotalAdjAmt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtParty As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBalance As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
End Class
