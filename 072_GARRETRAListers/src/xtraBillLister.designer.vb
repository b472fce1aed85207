<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraBillLister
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
        Me.TXT_SUM = New DevExpress.XtraEditors.TextEdit()
        Me.LBL_SUM = New DevExpress.XtraEditors.LabelControl()
        Me.FLX = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.LBL_MSG = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_SELECT = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TXT_SUM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXT_SUM
        '
        Me.TXT_SUM.EditValue = "0.00"
        Me.TXT_SUM.EnterMoveNextControl = True
        Me.TXT_SUM.Location = New System.Drawing.Point(733, 11)
        Me.TXT_SUM.Name = "TXT_SUM"
        Me.TXT_SUM.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_SUM.Properties.Appearance.Options.UseFont = True
        Me.TXT_SUM.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_SUM.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_SUM.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TXT_SUM.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_SUM.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TXT_SUM.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_SUM.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TXT_SUM.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_SUM.Properties.ReadOnly = True
        Me.TXT_SUM.Size = New System.Drawing.Size(120, 20)
        Me.TXT_SUM.TabIndex = 0
        Me.TXT_SUM.TabStop = False
        '
        'LBL_SUM
        '
        Me.LBL_SUM.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_SUM.Appearance.Options.UseFont = True
        Me.LBL_SUM.Location = New System.Drawing.Point(572, 13)
        Me.LBL_SUM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LBL_SUM.Name = "LBL_SUM"
        Me.LBL_SUM.Size = New System.Drawing.Size(155, 16)
        Me.LBL_SUM.TabIndex = 5
        Me.LBL_SUM.Text = "Total Selected Bill Balance:"
        '
        'FLX
        '
        Me.FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.FLX.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FLX.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX.Location = New System.Drawing.Point(7, 37)
        Me.FLX.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FLX.Name = "FLX"
        Me.FLX.NewRowWatermark = ""
        Me.FLX.Rows.DefaultSize = 22
        Me.FLX.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX.ShowCellLabels = True
        Me.FLX.ShowCursor = True
        Me.FLX.Size = New System.Drawing.Size(846, 324)
        Me.FLX.TabIndex = 1
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(749, 368)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(104, 23)
        Me.BTN_OK.TabIndex = 3
        Me.BTN_OK.Text = "Cancel [Esc]"
        '
        'LBL_MSG
        '
        Me.LBL_MSG.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MSG.Appearance.Options.UseFont = True
        Me.LBL_MSG.Location = New System.Drawing.Point(7, 15)
        Me.LBL_MSG.Name = "LBL_MSG"
        Me.LBL_MSG.Size = New System.Drawing.Size(10, 16)
        Me.LBL_MSG.TabIndex = 7
        Me.LBL_MSG.Text = "#"
        '
        'BTN_SELECT
        '
        Me.BTN_SELECT.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SELECT.Appearance.Options.UseFont = True
        Me.BTN_SELECT.Location = New System.Drawing.Point(639, 368)
        Me.BTN_SELECT.Name = "BTN_SELECT"
        Me.BTN_SELECT.Size = New System.Drawing.Size(104, 23)
        Me.BTN_SELECT.TabIndex = 8
        Me.BTN_SELECT.Text = "OK [Enter]"
        '
        'xtraBillLister
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(859, 397)
        Me.Controls.Add(Me.BTN_SELECT)
        Me.Controls.Add(Me.LBL_MSG)
        Me.Controls.Add(Me.TXT_SUM)
        Me.Controls.Add(Me.LBL_SUM)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.FLX)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "xtraBillLister"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraBillLister"
        CType(Me.TXT_SUM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FLX As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TXT_SUM As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LBL_SUM As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LBL_MSG As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_SELECT As DevExpress.XtraEditors.SimpleButton
End Class
