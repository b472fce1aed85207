<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class xtraSTCode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraSTCode))
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TXT_ST_SRC = New DevExpress.XtraEditors.TextEdit()
        Me.FLX_ST = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_ST_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_ST_MRG = New DevExpress.XtraEditors.SimpleButton()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TP_STCODE = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TP_GSTIN = New DevExpress.XtraTab.XtraTabPage()
        Me.CMB_GST_AC = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_GST_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_GST = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SERCH = New DevExpress.XtraEditors.TextEdit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_ST_SRC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_ST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TP_STCODE.SuspendLayout()
        Me.TP_GSTIN.SuspendLayout()
        CType(Me.CMB_GST_AC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_GST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SERCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PBAR
        '
        Me.PBAR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PBAR.EditValue = "50"
        Me.PBAR.EnterMoveNextControl = True
        Me.PBAR.Location = New System.Drawing.Point(0, 0)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.DodgerBlue
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(844, 7)
        Me.PBAR.TabIndex = 9
        '
        'TXT_ST_SRC
        '
        Me.TXT_ST_SRC.EnterMoveNextControl = True
        Me.TXT_ST_SRC.Location = New System.Drawing.Point(58, 6)
        Me.TXT_ST_SRC.Name = "TXT_ST_SRC"
        Me.TXT_ST_SRC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ST_SRC.Properties.Appearance.Options.UseFont = True
        Me.TXT_ST_SRC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ST_SRC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_ST_SRC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ST_SRC.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_ST_SRC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_ST_SRC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_ST_SRC.Size = New System.Drawing.Size(209, 22)
        Me.TXT_ST_SRC.TabIndex = 0
        '
        'FLX_ST
        '
        Me.FLX_ST.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_ST.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_ST.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_ST.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_ST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_ST.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_ST.Location = New System.Drawing.Point(6, 32)
        Me.FLX_ST.Name = "FLX_ST"
        Me.FLX_ST.Rows.DefaultSize = 22
        Me.FLX_ST.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_ST.Size = New System.Drawing.Size(819, 355)
        Me.FLX_ST.StyleInfo = resources.GetString("FLX_ST.StyleInfo")
        Me.FLX_ST.TabIndex = 1
        Me.FLX_ST.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'BTN_ST_SAVE
        '
        Me.BTN_ST_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_ST_SAVE.Appearance.Options.UseFont = True
        Me.BTN_ST_SAVE.Location = New System.Drawing.Point(723, 391)
        Me.BTN_ST_SAVE.Name = "BTN_ST_SAVE"
        Me.BTN_ST_SAVE.Size = New System.Drawing.Size(102, 23)
        Me.BTN_ST_SAVE.TabIndex = 3
        Me.BTN_ST_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(738, 463)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(102, 23)
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_ST_MRG
        '
        Me.BTN_ST_MRG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_ST_MRG.Appearance.Options.UseFont = True
        Me.BTN_ST_MRG.Location = New System.Drawing.Point(616, 391)
        Me.BTN_ST_MRG.Name = "BTN_ST_MRG"
        Me.BTN_ST_MRG.Size = New System.Drawing.Size(102, 23)
        Me.BTN_ST_MRG.TabIndex = 2
        Me.BTN_ST_MRG.Text = "Merge [Ctrl+G]"
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TAB_CTRL.Appearance.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.Header.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.PageClient.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.PageClient.Options.UseFont = True
        Me.TAB_CTRL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.Location = New System.Drawing.Point(4, 12)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TP_STCODE
        Me.TAB_CTRL.Size = New System.Drawing.Size(836, 448)
        Me.TAB_CTRL.TabIndex = 0
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TP_STCODE, Me.TP_GSTIN})
        '
        'TP_STCODE
        '
        Me.TP_STCODE.Controls.Add(Me.LabelControl1)
        Me.TP_STCODE.Controls.Add(Me.TXT_ST_SRC)
        Me.TP_STCODE.Controls.Add(Me.BTN_ST_MRG)
        Me.TP_STCODE.Controls.Add(Me.BTN_ST_SAVE)
        Me.TP_STCODE.Controls.Add(Me.FLX_ST)
        Me.TP_STCODE.Name = "TP_STCODE"
        Me.TP_STCODE.Size = New System.Drawing.Size(830, 417)
        Me.TP_STCODE.Text = "Update State Codes"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(6, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(45, 16)
        Me.LabelControl1.TabIndex = 8
        Me.LabelControl1.Text = "Search:"
        '
        'TP_GSTIN
        '
        Me.TP_GSTIN.Controls.Add(Me.TXT_SERCH)
        Me.TP_GSTIN.Controls.Add(Me.LabelControl2)
        Me.TP_GSTIN.Controls.Add(Me.CMB_GST_AC)
        Me.TP_GSTIN.Controls.Add(Me.LabelControl3)
        Me.TP_GSTIN.Controls.Add(Me.BTN_GST_SAVE)
        Me.TP_GSTIN.Controls.Add(Me.FLX_GST)
        Me.TP_GSTIN.Name = "TP_GSTIN"
        Me.TP_GSTIN.Size = New System.Drawing.Size(830, 417)
        Me.TP_GSTIN.Text = "Update GSTIN"
        '
        'CMB_GST_AC
        '
        Me.CMB_GST_AC.Location = New System.Drawing.Point(100, 6)
        Me.CMB_GST_AC.Name = "CMB_GST_AC"
        Me.CMB_GST_AC.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_GST_AC.Properties.Appearance.Options.UseFont = True
        Me.CMB_GST_AC.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GST_AC.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_GST_AC.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GST_AC.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_GST_AC.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GST_AC.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_GST_AC.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_GST_AC.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_GST_AC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_GST_AC.Size = New System.Drawing.Size(282, 22)
        Me.CMB_GST_AC.TabIndex = 14
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Location = New System.Drawing.Point(6, 9)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(88, 16)
        Me.LabelControl3.TabIndex = 13
        Me.LabelControl3.Text = "Account Group:"
        '
        'BTN_GST_SAVE
        '
        Me.BTN_GST_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_GST_SAVE.Appearance.Options.UseFont = True
        Me.BTN_GST_SAVE.Location = New System.Drawing.Point(723, 391)
        Me.BTN_GST_SAVE.Name = "BTN_GST_SAVE"
        Me.BTN_GST_SAVE.Size = New System.Drawing.Size(102, 23)
        Me.BTN_GST_SAVE.TabIndex = 12
        Me.BTN_GST_SAVE.Text = "Save [Ctrl+S]"
        '
        'FLX_GST
        '
        Me.FLX_GST.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_GST.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_GST.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_GST.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_GST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_GST.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_GST.Location = New System.Drawing.Point(6, 32)
        Me.FLX_GST.Name = "FLX_GST"
        Me.FLX_GST.Rows.DefaultSize = 22
        Me.FLX_GST.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_GST.Size = New System.Drawing.Size(819, 355)
        Me.FLX_GST.StyleInfo = resources.GetString("FLX_GST.StyleInfo")
        Me.FLX_GST.TabIndex = 2
        Me.FLX_GST.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(388, 9)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(94, 16)
        Me.LabelControl2.TabIndex = 15
        Me.LabelControl2.Text = "Search Account:"
        '
        'TXT_SERCH
        '
        Me.TXT_SERCH.EnterMoveNextControl = True
        Me.TXT_SERCH.Location = New System.Drawing.Point(488, 6)
        Me.TXT_SERCH.Name = "TXT_SERCH"
        Me.TXT_SERCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SERCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SERCH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SERCH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SERCH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SERCH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SERCH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SERCH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SERCH.Size = New System.Drawing.Size(337, 22)
        Me.TXT_SERCH.TabIndex = 16
        '
        'xtraSTCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 491)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraSTCode"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraSTCode"
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ST_SRC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_ST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TP_STCODE.ResumeLayout(False)
        Me.TP_STCODE.PerformLayout()
        Me.TP_GSTIN.ResumeLayout(False)
        Me.TP_GSTIN.PerformLayout()
        CType(Me.CMB_GST_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_GST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SERCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FLX_ST As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_ST_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_ST_SRC As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_ST_MRG As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TP_STCODE As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents TP_GSTIN As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BTN_GST_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX_GST As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_GST_AC As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SERCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
