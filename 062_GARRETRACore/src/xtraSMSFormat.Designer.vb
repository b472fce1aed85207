<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraSMSFormat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraSMSFormat))
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_PUR = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.TPAGE_PUR = New DevExpress.XtraTab.XtraTabPage()
        Me.BTN_SAVE_PUR = New DevExpress.XtraEditors.SimpleButton()
        Me.TPAGE_PAY = New DevExpress.XtraTab.XtraTabPage()
        Me.BTN_SAVE_PAY = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_PAY = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.FLX_PUR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.TPAGE_PUR.SuspendLayout()
        Me.TPAGE_PAY.SuspendLayout()
        CType(Me.FLX_PAY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(466, 279)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(111, 23)
        Me.BTN_CLOSE.TabIndex = 0
        Me.BTN_CLOSE.Text = "Cancel [F9]"
        '
        'FLX_PUR
        '
        Me.FLX_PUR.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_PUR.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_PUR.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_PUR.ColumnInfo = "5,1,0,0,0,110,Columns:"
        Me.FLX_PUR.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_PUR.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_PUR.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_PUR.Location = New System.Drawing.Point(8, 4)
        Me.FLX_PUR.Name = "FLX_PUR"
        Me.FLX_PUR.Rows.Count = 1
        Me.FLX_PUR.Rows.DefaultSize = 22
        Me.FLX_PUR.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.FLX_PUR.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.FLX_PUR.ShowCellLabels = True
        Me.FLX_PUR.ShowCursor = True
        Me.FLX_PUR.ShowErrors = True
        Me.FLX_PUR.Size = New System.Drawing.Size(565, 207)
        Me.FLX_PUR.StyleInfo = resources.GetString("FLX_PUR.StyleInfo")
        Me.FLX_PUR.TabIndex = 8
        Me.FLX_PUR.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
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
        Me.TAB_CTRL.Location = New System.Drawing.Point(3, 3)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.TPAGE_PUR
        Me.TAB_CTRL.Size = New System.Drawing.Size(582, 274)
        Me.TAB_CTRL.TabIndex = 9
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TPAGE_PUR, Me.TPAGE_PAY})
        '
        'TPAGE_PUR
        '
        Me.TPAGE_PUR.Controls.Add(Me.BTN_SAVE_PUR)
        Me.TPAGE_PUR.Controls.Add(Me.FLX_PUR)
        Me.TPAGE_PUR.Name = "TPAGE_PUR"
        Me.TPAGE_PUR.Size = New System.Drawing.Size(580, 246)
        Me.TPAGE_PUR.Text = "Purchase SMS"
        '
        'BTN_SAVE_PUR
        '
        Me.BTN_SAVE_PUR.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE_PUR.Appearance.Options.UseFont = True
        Me.BTN_SAVE_PUR.Location = New System.Drawing.Point(462, 217)
        Me.BTN_SAVE_PUR.Name = "BTN_SAVE_PUR"
        Me.BTN_SAVE_PUR.Size = New System.Drawing.Size(111, 23)
        Me.BTN_SAVE_PUR.TabIndex = 9
        Me.BTN_SAVE_PUR.Text = "Save [Ctrl+S]"
        '
        'TPAGE_PAY
        '
        Me.TPAGE_PAY.Controls.Add(Me.BTN_SAVE_PAY)
        Me.TPAGE_PAY.Controls.Add(Me.FLX_PAY)
        Me.TPAGE_PAY.Name = "TPAGE_PAY"
        Me.TPAGE_PAY.Size = New System.Drawing.Size(580, 246)
        Me.TPAGE_PAY.Text = "Payment SMS"
        '
        'BTN_SAVE_PAY
        '
        Me.BTN_SAVE_PAY.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE_PAY.Appearance.Options.UseFont = True
        Me.BTN_SAVE_PAY.Location = New System.Drawing.Point(462, 217)
        Me.BTN_SAVE_PAY.Name = "BTN_SAVE_PAY"
        Me.BTN_SAVE_PAY.Size = New System.Drawing.Size(111, 23)
        Me.BTN_SAVE_PAY.TabIndex = 10
        Me.BTN_SAVE_PAY.Text = "Save [Ctrl+S]"
        '
        'FLX_PAY
        '
        Me.FLX_PAY.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_PAY.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_PAY.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_PAY.ColumnInfo = "5,1,0,0,0,110,Columns:"
        Me.FLX_PAY.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_PAY.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_PAY.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_PAY.Location = New System.Drawing.Point(3, 3)
        Me.FLX_PAY.Name = "FLX_PAY"
        Me.FLX_PAY.Rows.Count = 1
        Me.FLX_PAY.Rows.DefaultSize = 22
        Me.FLX_PAY.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.FLX_PAY.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.FLX_PAY.ShowCellLabels = True
        Me.FLX_PAY.ShowCursor = True
        Me.FLX_PAY.ShowErrors = True
        Me.FLX_PAY.Size = New System.Drawing.Size(570, 210)
        Me.FLX_PAY.StyleInfo = resources.GetString("FLX_PAY.StyleInfo")
        Me.FLX_PAY.TabIndex = 9
        Me.FLX_PAY.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(3, 283)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(281, 14)
        Me.LabelControl1.TabIndex = 10
        Me.LabelControl1.Text = "Insert Row : Ctrl+Ins | Delete Row : Ctrl+Del"
        '
        'xtraSMSFormat
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 306)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraSMSFormat.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraSMSFormat"
        Me.ShowInTaskbar = False
        Me.Text = "xtraSMSFormat"
        CType(Me.FLX_PUR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.TPAGE_PUR.ResumeLayout(False)
        Me.TPAGE_PAY.ResumeLayout(False)
        CType(Me.FLX_PAY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX_PUR As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TPAGE_PUR As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BTN_SAVE_PUR As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TPAGE_PAY As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BTN_SAVE_PAY As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FLX_PAY As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
