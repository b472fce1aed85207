<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtrabilllist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtrabilllist))
        Me.grpCtrl = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_SEARCH = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.flxbills = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnLoad = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCtrl.SuspendLayout()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxbills, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpCtrl
        '
        Me.grpCtrl.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCtrl.AppearanceCaption.Options.UseFont = True
        Me.grpCtrl.Controls.Add(Me.TXT_SEARCH)
        Me.grpCtrl.Controls.Add(Me.LabelControl1)
        Me.grpCtrl.Controls.Add(Me.flxbills)
        Me.grpCtrl.Controls.Add(Me.btnLoad)
        Me.grpCtrl.Controls.Add(Me.btnClose)
        Me.grpCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCtrl.Location = New System.Drawing.Point(0, 0)
        Me.grpCtrl.Name = "grpCtrl"
        Me.grpCtrl.Size = New System.Drawing.Size(871, 422)
        Me.grpCtrl.TabIndex = 7
        Me.grpCtrl.Text = "GroupControl1"
        '
        'TXT_SEARCH
        '
        Me.TXT_SEARCH.Location = New System.Drawing.Point(76, 27)
        Me.TXT_SEARCH.Name = "TXT_SEARCH"
        Me.TXT_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_SEARCH.Size = New System.Drawing.Size(141, 22)
        Me.TXT_SEARCH.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(5, 30)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(65, 16)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Search Bill:"
        '
        'flxbills
        '
        Me.flxbills.AllowEditing = False
        Me.flxbills.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxbills.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flxbills.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxbills.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flxbills.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxbills.Location = New System.Drawing.Point(5, 55)
        Me.flxbills.Name = "flxbills"
        Me.flxbills.Rows.DefaultSize = 21
        Me.flxbills.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxbills.ShowCellLabels = True
        Me.flxbills.ShowCursor = True
        Me.flxbills.ShowErrors = True
        Me.flxbills.Size = New System.Drawing.Size(861, 333)
        Me.flxbills.StyleInfo = resources.GetString("flxbills.StyleInfo")
        Me.flxbills.TabIndex = 1
        Me.flxbills.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Black
        '
        'btnLoad
        '
        Me.btnLoad.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoad.Appearance.Options.UseFont = True
        Me.btnLoad.Location = New System.Drawing.Point(650, 394)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(106, 23)
        Me.btnLoad.TabIndex = 2
        Me.btnLoad.Text = "Open [Enter]"
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(762, 394)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(106, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Cancel [Esc]"
        '
        'xtrabilllist
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(871, 422)
        Me.Controls.Add(Me.grpCtrl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtrabilllist"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "xtraLister"
        CType(Me.grpCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCtrl.ResumeLayout(False)
        Me.grpCtrl.PerformLayout()
        CType(Me.TXT_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxbills, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCtrl As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnLoad As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents flxbills As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TXT_SEARCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
