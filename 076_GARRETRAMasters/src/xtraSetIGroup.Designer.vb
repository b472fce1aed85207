<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraSetIGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraSetIGroup))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.CHK_NO_GRP = New DevExpress.XtraEditors.CheckEdit()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CHANGE = New DevExpress.XtraEditors.SimpleButton()
        Me.CMB_GROUP = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.CHK_NO_GRP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_GROUP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LBL_MSG)
        Me.PanelControl1.Controls.Add(Me.CHK_NO_GRP)
        Me.PanelControl1.Controls.Add(Me.PBAR)
        Me.PanelControl1.Controls.Add(Me.BTN_CLOSE)
        Me.PanelControl1.Controls.Add(Me.BTN_CHANGE)
        Me.PanelControl1.Controls.Add(Me.CMB_GROUP)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.FLX)
        Me.PanelControl1.Controls.Add(Me.TXT_SEARCH)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(565, 406)
        Me.PanelControl1.TabIndex = 0
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Appearance.Options.UseForeColor = True
        Me.LBL_MSG.Location = New System.Drawing.Point(409, 9)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(9, 13)
        Me.LBL_MSG.TabIndex = 9
        Me.LBL_MSG.Text = "#"
        '
        'CHK_NO_GRP
        '
        Me.CHK_NO_GRP.Location = New System.Drawing.Point(254, 6)
        Me.CHK_NO_GRP.Name = "CHK_NO_GRP"
        Me.CHK_NO_GRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_NO_GRP.Properties.Appearance.Options.UseFont = True
        Me.CHK_NO_GRP.Properties.Caption = "&Load NO GROUP only"
        Me.CHK_NO_GRP.Size = New System.Drawing.Size(154, 20)
        Me.CHK_NO_GRP.TabIndex = 8
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(8, 349)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.ShowTitle = True
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(552, 18)
        Me.PBAR.TabIndex = 7
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(464, 372)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(96, 23)
        Me.BTN_CLOSE.TabIndex = 6
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_CHANGE
        '
        Me.BTN_CHANGE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CHANGE.Appearance.Options.UseFont = True
        Me.BTN_CHANGE.Location = New System.Drawing.Point(363, 372)
        Me.BTN_CHANGE.Name = "BTN_CHANGE"
        Me.BTN_CHANGE.Size = New System.Drawing.Size(96, 23)
        Me.BTN_CHANGE.TabIndex = 5
        Me.BTN_CHANGE.Text = "Change [F8]"
        '
        'CMB_GROUP
        '
        Me.CMB_GROUP.EnterMoveNextControl = True
        Me.CMB_GROUP.Location = New System.Drawing.Point(90, 373)
        Me.CMB_GROUP.Name = "CMB_GROUP"
        Me.CMB_GROUP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GROUP.Properties.Appearance.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GROUP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GROUP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GROUP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_GROUP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GROUP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_GROUP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GROUP.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CMB_GROUP.Size = New System.Drawing.Size(267, 22)
        Me.CMB_GROUP.TabIndex = 4
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(8, 376)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(76, 16)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Group Name:"
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(5, 31)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.Size = New System.Drawing.Size(555, 311)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 2
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.EditValue = ""
        Me.TXT_SEARCH.Location = New System.Drawing.Point(59, 6)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SEARCH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SEARCH.Size = New System.Drawing.Size(189, 22)
        Me.TXT_SEARCH.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(8, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(45, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Search:"
        '
        'xtraSetIGroup
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 415)
        Me.Controls.Add(Me.PanelControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraSetIGroup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraSetIGroup"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.CHK_NO_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_GROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_SEARCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CMB_GROUP As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CHANGE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents CHK_NO_GRP As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
End Class
