<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraStockLister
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
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_SRCH_CHLAN = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.FLX_MASTER = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FLX_DETAIL = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_SELECT = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.PBAR = New DevExpress.XtraEditors.ProgressBarControl()
        Me.TXT_TPCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TQTY = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_TOTAL = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_SRCH_CHLAN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_MASTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX_DETAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TPCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TQTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'PanelControl1
        Me.PanelControl1.Controls.Add(Me.LBL_MSG)
        Me.PanelControl1.Controls.Add(Me.TXT_SRCH_CHLAN)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 2)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(856, 30)
        Me.PanelControl1.TabIndex = 0
        'LBL_MSG
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LBL_MSG.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Appearance.Options.UseForeColor = True
        Me.LBL_MSG.Location = New System.Drawing.Point(269, 6)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(8, 17)
        Me.LBL_MSG.TabIndex = 2
        Me.LBL_MSG.Text = "#"
        'TXT_SRCH_CHLAN
        Me.TXT_SRCH_CHLAN.Location = New System.Drawing.Point(128, 4)
        Me.TXT_SRCH_CHLAN.Name = "TXT_SRCH_CHLAN"
        Me.TXT_SRCH_CHLAN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_SRCH_CHLAN.Properties.Appearance.Options.UseFont = True
        Me.TXT_SRCH_CHLAN.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SRCH_CHLAN.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SRCH_CHLAN.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SRCH_CHLAN.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SRCH_CHLAN.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_SRCH_CHLAN.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SRCH_CHLAN.Size = New System.Drawing.Size(136, 22)
        Me.TXT_SRCH_CHLAN.TabIndex = 1
        'LabelControl1
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(117, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Search Challan [F3]:"
        'FLX_MASTER
        Me.FLX_MASTER.AllowEditing = False
        Me.FLX_MASTER.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_MASTER.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_MASTER.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_MASTER.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_MASTER.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_MASTER.Location = New System.Drawing.Point(3, 40)
        Me.FLX_MASTER.Name = "FLX_MASTER"
        Me.FLX_MASTER.Rows.DefaultSize = 22
        Me.FLX_MASTER.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_MASTER.ShowCellLabels = True
        Me.FLX_MASTER.Size = New System.Drawing.Size(856, 181)
        Me.FLX_MASTER.TabIndex = 2
        'FLX_DETAIL
        Me.FLX_DETAIL.AllowEditing = False
        Me.FLX_DETAIL.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_DETAIL.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_DETAIL.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_DETAIL.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX_DETAIL.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_DETAIL.Location = New System.Drawing.Point(3, 223)
        Me.FLX_DETAIL.Name = "FLX_DETAIL"
        Me.FLX_DETAIL.Rows.DefaultSize = 22
        Me.FLX_DETAIL.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_DETAIL.ShowCellLabels = True
        Me.FLX_DETAIL.Size = New System.Drawing.Size(856, 235)
        Me.FLX_DETAIL.TabIndex = 3
        'BTN_SELECT
        Me.BTN_SELECT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SELECT.Appearance.Options.UseFont = True
        Me.BTN_SELECT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SELECT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SELECT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SELECT.AppearanceHovered.Options.UseFont = True
        Me.BTN_SELECT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SELECT.AppearancePressed.Options.UseFont = True
        Me.BTN_SELECT.Location = New System.Drawing.Point(615, 464)
        Me.BTN_SELECT.Name = "BTN_SELECT"
        Me.BTN_SELECT.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SELECT.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SELECT.TabIndex = 4
        Me.BTN_SELECT.Text = "Select [Shift+Enter]"
        'BTN_CANCEL
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CANCEL.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearanceHovered.Options.UseFont = True
        Me.BTN_CANCEL.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL.AppearancePressed.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(740, 464)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CANCEL.Size = New System.Drawing.Size(119, 23)
        Me.BTN_CANCEL.TabIndex = 5
        Me.BTN_CANCEL.Text = "Cancel [Esc]"
        'PBAR
        Me.PBAR.EditValue = "50"
        Me.PBAR.EnterMoveNextControl = True
        Me.PBAR.Location = New System.Drawing.Point(3, 35)
        Me.PBAR.Name = "PBAR"
        Me.PBAR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PBAR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PBAR.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.PBAR.Properties.Step = 1
        Me.PBAR.Size = New System.Drawing.Size(856, 3)
        Me.PBAR.TabIndex = 6
        'TXT_TPCS
        Me.TXT_TPCS.EditValue = "0"
        Me.TXT_TPCS.Location = New System.Drawing.Point(319, 462)
        Me.TXT_TPCS.Name = "TXT_TPCS"
        Me.TXT_TPCS.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TPCS.Properties.Appearance.Options.UseFont = True
        Me.TXT_TPCS.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TPCS.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TPCS.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TPCS.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TPCS.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TPCS.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TPCS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TPCS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TPCS.Properties.ReadOnly = True
        Me.TXT_TPCS.Size = New System.Drawing.Size(136, 24)
        Me.TXT_TPCS.TabIndex = 7
        Me.TXT_TPCS.TabStop = False
        'TXT_TQTY
        Me.TXT_TQTY.EditValue = "0.000"
        Me.TXT_TQTY.Location = New System.Drawing.Point(461, 462)
        Me.TXT_TQTY.Name = "TXT_TQTY"
        Me.TXT_TQTY.Properties.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TQTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_TQTY.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_TQTY.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TQTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TQTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_TQTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TQTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_TQTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TXT_TQTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TQTY.Properties.ReadOnly = True
        Me.TXT_TQTY.Size = New System.Drawing.Size(136, 24)
        Me.TXT_TQTY.TabIndex = 8
        Me.TXT_TQTY.TabStop = False
        'LBL_TOTAL
        Me.LBL_TOTAL.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TOTAL.Appearance.Options.UseFont = True
        Me.LBL_TOTAL.Location = New System.Drawing.Point(276, 465)
        Me.LBL_TOTAL.Name = "LBL_TOTAL"
        Me.LBL_TOTAL.Size = New System.Drawing.Size(33, 17)
        Me.LBL_TOTAL.TabIndex = 9
        Me.LBL_TOTAL.Text = "Total:"
        'xtraStockLister
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(862, 491)
        Me.Controls.Add(Me.LBL_TOTAL)
        Me.Controls.Add(Me.TXT_TQTY)
        Me.Controls.Add(Me.TXT_TPCS)
        Me.Controls.Add(Me.PBAR)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.BTN_SELECT)
        Me.Controls.Add(Me.FLX_DETAIL)
        Me.Controls.Add(Me.FLX_MASTER)
        Me.Controls.Add(Me.PanelControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraStockLister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraStockLister"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_SRCH_CHLAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_MASTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX_DETAIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TPCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TQTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FLX_MASTER As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FLX_DETAIL As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_SELECT As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_SRCH_CHLAN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PBAR As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents TXT_TPCS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_TQTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_TOTAL As DevExpress.XtraEditors.LabelControl
End Class
