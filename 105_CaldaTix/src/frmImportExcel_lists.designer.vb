<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportExcel_lists
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportExcel_lists))
        Me.pnl_cosel = New Infragistics.Win.Misc.UltraPanel()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.flx_Import_Excel_List = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnl_cosel.ClientArea.SuspendLayout()
        Me.pnl_cosel.SuspendLayout()
        CType(Me.flx_Import_Excel_List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_cosel
        '
        Me.pnl_cosel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance.BackColor = System.Drawing.Color.Transparent
        Appearance.BorderColor = System.Drawing.Color.White
        Me.pnl_cosel.Appearance = Appearance
        Me.pnl_cosel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        '
        'pnl_cosel.ClientArea
        '
        Me.pnl_cosel.ClientArea.Controls.Add(Me.btnAdd)
        Me.pnl_cosel.ClientArea.Controls.Add(Me.flx_Import_Excel_List)
        Me.pnl_cosel.Location = New System.Drawing.Point(12, 12)
        Me.pnl_cosel.Name = "pnl_cosel"
        Me.pnl_cosel.Size = New System.Drawing.Size(693, 514)
        Me.pnl_cosel.TabIndex = 42
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(648, 1)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'flx_Import_Excel_List
        '
        Me.flx_Import_Excel_List.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_Import_Excel_List.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_Import_Excel_List.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_Import_Excel_List.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flx_Import_Excel_List.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.flx_Import_Excel_List.AutoSearchDelay = 2.0R
        Me.flx_Import_Excel_List.BackColor = System.Drawing.Color.White
        Me.flx_Import_Excel_List.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flx_Import_Excel_List.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.flx_Import_Excel_List.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.flx_Import_Excel_List.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.flx_Import_Excel_List.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.flx_Import_Excel_List.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Import_Excel_List.Location = New System.Drawing.Point(-1, 24)
        Me.flx_Import_Excel_List.Name = "flx_Import_Excel_List"
        Me.flx_Import_Excel_List.Rows.DefaultSize = 19
        Me.flx_Import_Excel_List.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_Import_Excel_List.Size = New System.Drawing.Size(687, 471)
        Me.flx_Import_Excel_List.StyleInfo = resources.GetString("flx_Import_Excel_List.StyleInfo")
        Me.flx_Import_Excel_List.TabIndex = 1
        Me.flx_Import_Excel_List.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Black
        '
        'frmImportExcel_list
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(717, 509)
        Me.Controls.Add(Me.pnl_cosel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportExcel_list"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Excel  List"
        Me.pnl_cosel.ClientArea.ResumeLayout(False)
        Me.pnl_cosel.ResumeLayout(False)
        CType(Me.flx_Import_Excel_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_cosel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents flx_Import_Excel_List As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnAdd As System.Windows.Forms.Button


End Class
