<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraItemSub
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraItemSub))
        Me.FLX_SITMS = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BTN_OK = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_CANCEL = New DevExpress.XtraEditors.SimpleButton()
        Me.TXT_TOT_PCS = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_TOT_QTY = New DevExpress.XtraEditors.TextEdit()
        CType(Me.FLX_SITMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_PCS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_TOT_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FLX_SITMS
        '
        Me.FLX_SITMS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FLX_SITMS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FLX_SITMS.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.FLX_SITMS.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.FLX_SITMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FLX_SITMS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.FLX_SITMS.Location = New System.Drawing.Point(3, 3)
        Me.FLX_SITMS.Name = "FLX_SITMS"
        Me.FLX_SITMS.Rows.DefaultSize = 22
        Me.FLX_SITMS.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.FLX_SITMS.ShowCellLabels = True
        Me.FLX_SITMS.ShowCursor = True
        Me.FLX_SITMS.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.FLX_SITMS.Size = New System.Drawing.Size(402, 285)
        Me.FLX_SITMS.StyleInfo = resources.GetString("FLX_SITMS.StyleInfo")
        Me.FLX_SITMS.TabIndex = 0
        Me.FLX_SITMS.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'BTN_OK
        '
        Me.BTN_OK.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_OK.Appearance.Options.UseFont = True
        Me.BTN_OK.Location = New System.Drawing.Point(217, 323)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(91, 23)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "OK"
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CANCEL.Appearance.Options.UseFont = True
        Me.BTN_CANCEL.Location = New System.Drawing.Point(314, 323)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(91, 23)
        Me.BTN_CANCEL.TabIndex = 2
        Me.BTN_CANCEL.Text = "Cancel [Esc]"
        '
        'TXT_TOT_PCS
        '
        Me.TXT_TOT_PCS.EditValue = "0"
        Me.TXT_TOT_PCS.Location = New System.Drawing.Point(12, 294)
        Me.TXT_TOT_PCS.Name = "TXT_TOT_PCS"
        Me.TXT_TOT_PCS.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_PCS.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_PCS.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_PCS.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_PCS.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TXT_TOT_PCS.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_PCS.Properties.ReadOnly = True
        Me.TXT_TOT_PCS.Size = New System.Drawing.Size(73, 22)
        Me.TXT_TOT_PCS.TabIndex = 3
        Me.TXT_TOT_PCS.TabStop = False
        '
        'TXT_TOT_QTY
        '
        Me.TXT_TOT_QTY.EditValue = "0.000"
        Me.TXT_TOT_QTY.Location = New System.Drawing.Point(91, 294)
        Me.TXT_TOT_QTY.Name = "TXT_TOT_QTY"
        Me.TXT_TOT_QTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_QTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_TOT_QTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_TOT_QTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_TOT_QTY.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.TXT_TOT_QTY.Properties.AppearanceReadOnly.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_TOT_QTY.Properties.ReadOnly = True
        Me.TXT_TOT_QTY.Size = New System.Drawing.Size(73, 22)
        Me.TXT_TOT_QTY.TabIndex = 4
        Me.TXT_TOT_QTY.TabStop = False
        '
        'xtraItemSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 351)
        Me.Controls.Add(Me.TXT_TOT_QTY)
        Me.Controls.Add(Me.TXT_TOT_PCS)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.FLX_SITMS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraItemSub"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraItemSub"
        CType(Me.FLX_SITMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_PCS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TOT_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FLX_SITMS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents BTN_OK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_CANCEL As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TXT_TOT_PCS As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_TOT_QTY As DevExpress.XtraEditors.TextEdit
End Class
