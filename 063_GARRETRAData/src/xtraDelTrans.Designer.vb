<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraDelTrans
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraDelTrans))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.styleCtrl = New DevExpress.XtraEditors.StyleController()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.flxEntries = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnlContainer = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.frmDate = New System.Windows.Forms.MaskedTextBox()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.toDate = New System.Windows.Forms.MaskedTextBox()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.txtFromVh = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtToVh = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.pbar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.chkAutoEntry = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.rbGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.chkCmbMenus = New DevExpress.XtraEditors.ComboBoxEdit()
        CType(Me.styleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.flxEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainer.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.txtFromVh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToVh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoEntry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCmbMenus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(5, 15)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(68, 16)
        Me.LabelControl1.StyleController = Me.styleCtrl
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Menu/Book:"
        '
        'styleCtrl
        '
        Me.styleCtrl.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.Appearance.Options.UseFont = True
        Me.styleCtrl.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDisabled.Options.UseFont = True
        Me.styleCtrl.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDropDown.Options.UseFont = True
        Me.styleCtrl.AppearanceDropDownHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceDropDownHeader.Options.UseFont = True
        Me.styleCtrl.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceFocused.Options.UseFont = True
        Me.styleCtrl.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.styleCtrl.AppearanceReadOnly.Options.UseFont = True
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.flxEntries)
        Me.GroupControl1.Controls.Add(Me.pnlContainer)
        Me.GroupControl1.Controls.Add(Me.chkAutoEntry)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.rbGroup)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.chkCmbMenus)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 5)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(460, 378)
        Me.GroupControl1.TabIndex = 2
        Me.GroupControl1.Text = "GroupControl1"
        '
        'flxEntries
        '
        Me.flxEntries.AllowEditing = False
        Me.flxEntries.AutoSearchDelay = 3.0R
        Me.flxEntries.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxEntries.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.flxEntries.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxEntries.Location = New System.Drawing.Point(5, 70)
        Me.flxEntries.Name = "flxEntries"
        Me.flxEntries.Rows.DefaultSize = 22
        Me.flxEntries.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxEntries.ShowCellLabels = True
        Me.flxEntries.Size = New System.Drawing.Size(448, 161)
        Me.flxEntries.StyleInfo = resources.GetString("flxEntries.StyleInfo")
        Me.flxEntries.TabIndex = 16
        Me.flxEntries.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'pnlContainer
        '
        Me.pnlContainer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlContainer.Controls.Add(Me.PanelControl1)
        Me.pnlContainer.Controls.Add(Me.btnDelete)
        Me.pnlContainer.Controls.Add(Me.PanelControl2)
        Me.pnlContainer.Controls.Add(Me.btnClose)
        Me.pnlContainer.Controls.Add(Me.pbar)
        Me.pnlContainer.Location = New System.Drawing.Point(5, 237)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(448, 136)
        Me.pnlContainer.TabIndex = 3
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.frmDate)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.toDate)
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(448, 33)
        Me.PanelControl1.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(3, 8)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(65, 16)
        Me.LabelControl3.StyleController = Me.styleCtrl
        Me.LabelControl3.TabIndex = 5
        Me.LabelControl3.Text = "From Date:"
        '
        'frmDate
        '
        Me.frmDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.frmDate.Location = New System.Drawing.Point(95, 5)
        Me.frmDate.Mask = "00/00/0000"
        Me.frmDate.Name = "frmDate"
        Me.frmDate.Size = New System.Drawing.Size(100, 23)
        Me.frmDate.TabIndex = 0
        Me.frmDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.frmDate.ValidatingType = GetType(Date)
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Location = New System.Drawing.Point(220, 8)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(50, 16)
        Me.LabelControl4.StyleController = Me.styleCtrl
        Me.LabelControl4.TabIndex = 6
        Me.LabelControl4.Text = "To Date:"
        '
        'toDate
        '
        Me.toDate.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.toDate.Location = New System.Drawing.Point(297, 5)
        Me.toDate.Mask = "00/00/0000"
        Me.toDate.Name = "toDate"
        Me.toDate.Size = New System.Drawing.Size(100, 23)
        Me.toDate.TabIndex = 1
        Me.toDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.toDate.ValidatingType = GetType(Date)
        '
        'btnDelete
        '
        Me.btnDelete.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Appearance.Options.UseFont = True
        Me.btnDelete.Location = New System.Drawing.Point(206, 102)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(118, 29)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "Remove [Ctrl+Del]"
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.txtFromVh)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.txtToVh)
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        Me.PanelControl2.Location = New System.Drawing.Point(0, 34)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(448, 32)
        Me.PanelControl2.TabIndex = 4
        '
        'txtFromVh
        '
        Me.txtFromVh.EditValue = "0"
        Me.txtFromVh.EnterMoveNextControl = True
        Me.txtFromVh.Location = New System.Drawing.Point(95, 5)
        Me.txtFromVh.Name = "txtFromVh"
        Me.txtFromVh.Properties.Appearance.Options.UseTextOptions = True
        Me.txtFromVh.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtFromVh.Properties.Mask.EditMask = "d"
        Me.txtFromVh.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtFromVh.Properties.NullText = "0"
        Me.txtFromVh.Size = New System.Drawing.Size(100, 22)
        Me.txtFromVh.StyleController = Me.styleCtrl
        Me.txtFromVh.TabIndex = 0
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Location = New System.Drawing.Point(1, 6)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(86, 16)
        Me.LabelControl5.StyleController = Me.styleCtrl
        Me.LabelControl5.TabIndex = 10
        Me.LabelControl5.Text = "From Voucher:"
        '
        'txtToVh
        '
        Me.txtToVh.EditValue = "0"
        Me.txtToVh.EnterMoveNextControl = True
        Me.txtToVh.Location = New System.Drawing.Point(297, 5)
        Me.txtToVh.Name = "txtToVh"
        Me.txtToVh.Properties.Appearance.Options.UseTextOptions = True
        Me.txtToVh.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtToVh.Properties.Mask.EditMask = "d"
        Me.txtToVh.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtToVh.Properties.NullText = "0"
        Me.txtToVh.Size = New System.Drawing.Size(100, 22)
        Me.txtToVh.StyleController = Me.styleCtrl
        Me.txtToVh.TabIndex = 1
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Location = New System.Drawing.Point(218, 6)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(71, 16)
        Me.LabelControl6.StyleController = Me.styleCtrl
        Me.LabelControl6.TabIndex = 11
        Me.LabelControl6.Text = "To Voucher:"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Location = New System.Drawing.Point(330, 102)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(118, 29)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close [F9]"
        '
        'pbar
        '
        Me.pbar.EditValue = 1
        Me.pbar.Location = New System.Drawing.Point(0, 72)
        Me.pbar.Name = "pbar"
        Me.pbar.Properties.Minimum = 1
        Me.pbar.Properties.ShowTitle = True
        Me.pbar.Properties.Step = 1
        Me.pbar.Size = New System.Drawing.Size(448, 24)
        Me.pbar.TabIndex = 15
        '
        'chkAutoEntry
        '
        Me.chkAutoEntry.EnterMoveNextControl = True
        Me.chkAutoEntry.Location = New System.Drawing.Point(295, 42)
        Me.chkAutoEntry.Name = "chkAutoEntry"
        Me.chkAutoEntry.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoEntry.Properties.Appearance.Options.UseFont = True
        Me.chkAutoEntry.Properties.Caption = "Check &Auto entries only"
        Me.chkAutoEntry.Size = New System.Drawing.Size(158, 21)
        Me.chkAutoEntry.TabIndex = 2
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(5, 43)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(80, 16)
        Me.LabelControl2.StyleController = Me.styleCtrl
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Search Mode:"
        '
        'rbGroup
        '
        Me.rbGroup.EditValue = True
        Me.rbGroup.EnterMoveNextControl = True
        Me.rbGroup.Location = New System.Drawing.Point(94, 40)
        Me.rbGroup.Name = "rbGroup"
        Me.rbGroup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbGroup.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbGroup.Properties.Appearance.Options.UseBackColor = True
        Me.rbGroup.Properties.Appearance.Options.UseFont = True
        Me.rbGroup.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbGroup.Properties.Columns = 2
        Me.rbGroup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Datewise"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Voucherwise")})
        Me.rbGroup.Size = New System.Drawing.Size(195, 24)
        Me.rbGroup.TabIndex = 1
        '
        'chkCmbMenus
        '
        Me.chkCmbMenus.Location = New System.Drawing.Point(94, 12)
        Me.chkCmbMenus.Name = "chkCmbMenus"
        Me.chkCmbMenus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.chkCmbMenus.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.chkCmbMenus.Size = New System.Drawing.Size(359, 20)
        Me.chkCmbMenus.TabIndex = 0
        '
        'xtraDelTrans
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(468, 387)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraDelTrans"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraDelTrans"
        CType(Me.styleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.flxEntries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainer.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.txtFromVh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToVh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoEntry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCmbMenus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents styleCtrl As DevExpress.XtraEditors.StyleController
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rbGroup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtToVh As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFromVh As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkAutoEntry As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pbar As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents flxEntries As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents frmDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents toDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents pnlContainer As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkCmbMenus As DevExpress.XtraEditors.ComboBoxEdit
End Class
