<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraBank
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraBank))
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_DELETE = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.TextEdit()
        Me.BTN_GENERATE = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TAB_CTRL = New DevExpress.XtraTab.XtraTabControl()
        Me.xPageMaster = New DevExpress.XtraTab.XtraTabPage()
        Me.xPageMerge = New DevExpress.XtraTab.XtraTabPage()
        Me.TXT_BANK_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_MERGE = New DevExpress.XtraEditors.SimpleButton()
        Me.FLX_MER_GRD = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_CTRL.SuspendLayout()
        Me.xPageMaster.SuspendLayout()
        Me.xPageMerge.SuspendLayout()
        CType(Me.TXT_BANK_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_MER_GRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FLX
        '
        Me.FLX.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(12, 31)
        Me.FLX.Name = "FLX"
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.Size = New System.Drawing.Size(472, 301)
        Me.FLX.StyleInfo = resources.GetString("FLX.StyleInfo")
        Me.FLX.TabIndex = 1
        Me.FLX.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(382, 413)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(377, 343)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_DELETE
        '
        Me.BTN_DELETE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DELETE.Appearance.Options.UseFont = True
        Me.BTN_DELETE.Location = New System.Drawing.Point(264, 343)
        Me.BTN_DELETE.Name = "BTN_DELETE"
        Me.BTN_DELETE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_DELETE.TabIndex = 2
        Me.BTN_DELETE.TabStop = False
        Me.BTN_DELETE.Text = "Delete [Ctrl+Del]"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(12, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(98, 16)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "Search [Ctrl+F] :"
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.Location = New System.Drawing.Point(117, 6)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEARCH.Size = New System.Drawing.Size(367, 22)
        Me.TXT_SEARCH.TabIndex = 0
        Me.TXT_SEARCH.TabStop = False
        '
        'BTN_GENERATE
        '
        Me.BTN_GENERATE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_GENERATE.Appearance.Options.UseFont = True
        Me.BTN_GENERATE.Location = New System.Drawing.Point(269, 413)
        Me.BTN_GENERATE.Name = "BTN_GENERATE"
        Me.BTN_GENERATE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_GENERATE.TabIndex = 1
        Me.BTN_GENERATE.TabStop = False
        Me.BTN_GENERATE.Text = "Generate Master"
        '
        'PBAR
        '
        Me.PBAR.Location = New System.Drawing.Point(12, 334)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Size = New System.Drawing.Size(472, 7)
        Me.PBAR.TabIndex = 8
        '
        'TAB_CTRL
        '
        Me.TAB_CTRL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.Appearance.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TAB_CTRL.AppearancePage.Header.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderActive.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.TAB_CTRL.AppearancePage.PageClient.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAB_CTRL.AppearancePage.PageClient.Options.UseFont = True
        Me.TAB_CTRL.Location = New System.Drawing.Point(4, 2)
        Me.TAB_CTRL.Name = "TAB_CTRL"
        Me.TAB_CTRL.SelectedTabPage = Me.xPageMaster
        Me.TAB_CTRL.Size = New System.Drawing.Size(499, 405)
        Me.TAB_CTRL.TabIndex = 0
        Me.TAB_CTRL.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.xPageMaster, Me.xPageMerge})
        '
        'xPageMaster
        '
        Me.xPageMaster.Controls.Add(Me.FLX)
        Me.xPageMaster.Controls.Add(Me.PBAR)
        Me.xPageMaster.Controls.Add(Me.BTN_SAVE)
        Me.xPageMaster.Controls.Add(Me.TXT_SEARCH)
        Me.xPageMaster.Controls.Add(Me.BTN_DELETE)
        Me.xPageMaster.Controls.Add(Me.LabelControl1)
        Me.xPageMaster.Name = "xPageMaster"
        Me.xPageMaster.Size = New System.Drawing.Size(493, 374)
        Me.xPageMaster.Text = "Master"
        '
        'xPageMerge
        '
        Me.xPageMerge.Controls.Add(Me.TXT_BANK_NAME)
        Me.xPageMerge.Controls.Add(Me.LabelControl2)
        Me.xPageMerge.Controls.Add(Me.BTN_MERGE)
        Me.xPageMerge.Controls.Add(Me.FLX_MER_GRD)
        Me.xPageMerge.Name = "xPageMerge"
        Me.xPageMerge.Size = New System.Drawing.Size(493, 374)
        Me.xPageMerge.Text = "Merge Bank"
        '
        'TXT_BANK_NAME
        '
        Me.TXT_BANK_NAME.Location = New System.Drawing.Point(80, 5)
        Me.TXT_BANK_NAME.Name = "TXT_BANK_NAME"
        Me.TXT_BANK_NAME.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BANK_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_BANK_NAME.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_BANK_NAME.Size = New System.Drawing.Size(407, 22)
        Me.TXT_BANK_NAME.TabIndex = 6
        Me.TXT_BANK_NAME.TabStop = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(69, 16)
        Me.LabelControl2.TabIndex = 7
        Me.LabelControl2.Text = "Bank Name:"
        '
        'BTN_MERGE
        '
        Me.BTN_MERGE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_MERGE.Appearance.Options.UseFont = True
        Me.BTN_MERGE.Location = New System.Drawing.Point(380, 343)
        Me.BTN_MERGE.Name = "BTN_MERGE"
        Me.BTN_MERGE.Size = New System.Drawing.Size(107, 23)
        Me.BTN_MERGE.TabIndex = 4
        Me.BTN_MERGE.Text = "Merge [Ctrl+M]"
        '
        'FLX_MER_GRD
        '
        Me.FLX_MER_GRD.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FLX_MER_GRD.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_MER_GRD.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_MER_GRD.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_MER_GRD.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_MER_GRD.Location = New System.Drawing.Point(5, 31)
        Me.FLX_MER_GRD.Name = "FLX_MER_GRD"
        Me.FLX_MER_GRD.Rows.DefaultSize = 22
        Me.FLX_MER_GRD.Size = New System.Drawing.Size(482, 306)
        Me.FLX_MER_GRD.StyleInfo = resources.GetString("FLX_MER_GRD.StyleInfo")
        Me.FLX_MER_GRD.TabIndex = 2
        Me.FLX_MER_GRD.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        '
        'xtraBank
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 443)
        Me.Controls.Add(Me.TAB_CTRL)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_GENERATE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraBank"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmBank"
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CTRL.ResumeLayout(False)
        Me.xPageMaster.ResumeLayout(False)
        Me.xPageMaster.PerformLayout()
        Me.xPageMerge.ResumeLayout(False)
        Me.xPageMerge.PerformLayout()
        CType(Me.TXT_BANK_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_MER_GRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_DELETE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SEARCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_GENERATE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TAB_CTRL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents xPageMaster As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xPageMerge As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents FLX_MER_GRD As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_MERGE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_BANK_NAME As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
