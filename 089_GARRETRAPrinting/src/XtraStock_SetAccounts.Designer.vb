<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XtraStock_SetAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    'XtraForm overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraStock_SetAccounts))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_STOCK_TYPE = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GRD_CTRL = New DevExpress.XtraGrid.GridControl()
        Me.GRD_VIEW = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_AC_COUNTER = New DevExpress.XtraEditors.LabelControl()
        CType(Me.CMB_STOCK_TYPE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_CTRL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_VIEW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(75, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Stock Types:"
        '
        'CMB_STOCK_TYPE
        '
        Me.CMB_STOCK_TYPE.EnterMoveNextControl = True
        Me.CMB_STOCK_TYPE.Location = New System.Drawing.Point(93, 9)
        Me.CMB_STOCK_TYPE.Name = "CMB_STOCK_TYPE"
        Me.CMB_STOCK_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.AppearanceItemDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.AppearanceItemDisabled.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.AppearanceItemHighlight.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.AppearanceItemHighlight.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.AppearanceItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.AppearanceItemSelected.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CMB_STOCK_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STOCK_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STOCK_TYPE.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CMB_STOCK_TYPE.Size = New System.Drawing.Size(242, 24)
        Me.CMB_STOCK_TYPE.TabIndex = 1
        '
        'GRD_CTRL
        '
        Me.GRD_CTRL.Location = New System.Drawing.Point(12, 39)
        Me.GRD_CTRL.MainView = Me.GRD_VIEW
        Me.GRD_CTRL.Name = "GRD_CTRL"
        Me.GRD_CTRL.Size = New System.Drawing.Size(527, 361)
        Me.GRD_CTRL.TabIndex = 2
        Me.GRD_CTRL.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GRD_VIEW})
        '
        'GRD_VIEW
        '
        Me.GRD_VIEW.Appearance.FocusedCell.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRD_VIEW.Appearance.FocusedCell.Options.UseFont = True
        Me.GRD_VIEW.Appearance.FocusedRow.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRD_VIEW.Appearance.FocusedRow.Options.UseFont = True
        Me.GRD_VIEW.Appearance.HeaderPanel.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRD_VIEW.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.Black
        Me.GRD_VIEW.Appearance.HeaderPanel.Options.UseFont = True
        Me.GRD_VIEW.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.GRD_VIEW.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GRD_VIEW.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GRD_VIEW.Appearance.Row.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GRD_VIEW.Appearance.Row.Options.UseFont = True
        Me.GRD_VIEW.GridControl = Me.GRD_CTRL
        Me.GRD_VIEW.Name = "GRD_VIEW"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(299, 408)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(117, 26)
        Me.BTN_SAVE.TabIndex = 3
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(422, 408)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(117, 26)
        Me.BTN_CLOSE.TabIndex = 4
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'LBL_AC_COUNTER
        '
        Me.LBL_AC_COUNTER.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_AC_COUNTER.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.LBL_AC_COUNTER.Appearance.Options.UseFont = True
        Me.LBL_AC_COUNTER.Appearance.Options.UseForeColor = True
        Me.LBL_AC_COUNTER.Location = New System.Drawing.Point(341, 12)
        Me.LBL_AC_COUNTER.Name = "LBL_AC_COUNTER"
        Me.LBL_AC_COUNTER.Size = New System.Drawing.Size(118, 17)
        Me.LBL_AC_COUNTER.TabIndex = 5
        Me.LBL_AC_COUNTER.Text = "#Selected Accounts"
        '
        'XtraStock_SetAccounts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(551, 444)
        Me.Controls.Add(Me.LBL_AC_COUNTER)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.GRD_CTRL)
        Me.Controls.Add(Me.CMB_STOCK_TYPE)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("XtraStock_SetAccounts.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XtraStock_SetAccounts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraStockReportSettings"
        CType(Me.CMB_STOCK_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_VIEW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_STOCK_TYPE As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GRD_CTRL As DevExpress.XtraGrid.GridControl
    Friend WithEvents GRD_VIEW As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_AC_COUNTER As DevExpress.XtraEditors.LabelControl
End Class
