<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraagddlister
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraagddlister))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_SELECT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_DD_SEARCH = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.flxLister = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.TXT_DD_SEARCH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.lblMessage)
        Me.GroupControl1.Controls.Add(Me.BTN_SELECT)
        Me.GroupControl1.Controls.Add(Me.BTN_CANCEL)
        Me.GroupControl1.Controls.Add(Me.TXT_DD_SEARCH)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.flxLister)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(975, 426)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "DD Search"
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lblMessage.Location = New System.Drawing.Point(257, 28)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(9, 16)
        Me.lblMessage.TabIndex = 4
        Me.lblMessage.Text = "#"
        '
        'BTN_SELECT
        '
        Me.BTN_SELECT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SELECT.Appearance.Options.UseFont = True
        Me.BTN_SELECT.Location = New System.Drawing.Point(736, 398)
        Me.BTN_SELECT.Name = "BTN_SELECT"
        Me.BTN_SELECT.Size = New System.Drawing.Size(114, 23)
        Me.BTN_SELECT.TabIndex = 2
        Me.BTN_SELECT.Text = "Select [Enter]"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(856, 398)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(114, 23)
        Me.BTN_CANCEL.TabIndex = 3
        Me.BTN_CANCEL.Text = "Cancel [F9]"
        '
        'TXT_DD_SEARCH
        '
        Me.TXT_DD_SEARCH.Location = New System.Drawing.Point(76, 25)
        Me.TXT_DD_SEARCH.Name = "TXT_DD_SEARCH"
        Me.TXT_DD_SEARCH.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DD_SEARCH.Properties.Appearance.Options.UseFont = True
        Me.TXT_DD_SEARCH.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_SEARCH.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DD_SEARCH.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_SEARCH.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DD_SEARCH.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DD_SEARCH.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DD_SEARCH.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_DD_SEARCH.Size = New System.Drawing.Size(175, 22)
        Me.TXT_DD_SEARCH.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Location = New System.Drawing.Point(5, 28)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(65, 16)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Search DD:"
        '
        'flxLister
        '
        Me.flxLister.AllowEditing = False
        Me.flxLister.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flxLister.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.flxLister.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flxLister.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flxLister.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flxLister.Location = New System.Drawing.Point(5, 50)
        Me.flxLister.Name = "flxLister"
        Me.flxLister.Rows.DefaultSize = 21
        Me.flxLister.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flxLister.ShowCellLabels = True
        Me.flxLister.ShowCursor = True
        Me.flxLister.Size = New System.Drawing.Size(965, 342)
        Me.flxLister.StyleInfo = resources.GetString("flxlister.StyleInfo")
        Me.flxLister.TabIndex = 1
        Me.flxLister.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'xtraagddlister
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(975, 426)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraagddlister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraagbillister"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.TXT_DD_SEARCH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxLister, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents flxLister As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DD_SEARCH As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BTN_SELECT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
End Class
