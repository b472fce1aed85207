<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PriceListPrintfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceListPrintfrm))
        Me.gpbox_filters = New System.Windows.Forms.GroupBox()
        Me.btn_Load = New System.Windows.Forms.Button()
        Me.txt_Selection = New System.Windows.Forms.TextBox()
        Me.lbl_Select = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Print = New System.Windows.Forms.Button()
        Me.flx_Entry = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnl_acLst = New System.Windows.Forms.Panel()
        Me.flx_AccList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.proBar = New System.Windows.Forms.ProgressBar()
        Me.pnl_Process = New System.Windows.Forms.Panel()
        Me.lbl_Process = New System.Windows.Forms.Label()
        Me.flx_Prev = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.gpbox_filters.SuspendLayout()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_acLst.SuspendLayout()
        CType(Me.flx_AccList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Process.SuspendLayout()
        CType(Me.flx_Prev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbox_filters
        '
        Me.gpbox_filters.Controls.Add(Me.btn_Load)
        Me.gpbox_filters.Controls.Add(Me.txt_Selection)
        Me.gpbox_filters.Controls.Add(Me.lbl_Select)
        Me.gpbox_filters.Location = New System.Drawing.Point(4, 1)
        Me.gpbox_filters.Name = "gpbox_filters"
        Me.gpbox_filters.Size = New System.Drawing.Size(733, 46)
        Me.gpbox_filters.TabIndex = 0
        Me.gpbox_filters.TabStop = False
        Me.gpbox_filters.Text = "Filters"
        '
        'btn_Load
        '
        Me.btn_Load.Location = New System.Drawing.Point(390, 14)
        Me.btn_Load.Name = "btn_Load"
        Me.btn_Load.Size = New System.Drawing.Size(47, 25)
        Me.btn_Load.TabIndex = 7
        Me.btn_Load.Text = "&Load"
        Me.btn_Load.UseVisualStyleBackColor = True
        '
        'txt_Selection
        '
        Me.txt_Selection.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Selection.Location = New System.Drawing.Point(46, 17)
        Me.txt_Selection.Name = "txt_Selection"
        Me.txt_Selection.Size = New System.Drawing.Size(338, 21)
        Me.txt_Selection.TabIndex = 6
        '
        'lbl_Select
        '
        Me.lbl_Select.AutoSize = True
        Me.lbl_Select.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Select.ForeColor = System.Drawing.Color.Black
        Me.lbl_Select.Location = New System.Drawing.Point(6, 20)
        Me.lbl_Select.Name = "lbl_Select"
        Me.lbl_Select.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Select.TabIndex = 10
        Me.lbl_Select.Text = "Price:"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(654, 342)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(82, 28)
        Me.btn_Close.TabIndex = 3
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Print
        '
        Me.btn_Print.Location = New System.Drawing.Point(566, 342)
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(82, 28)
        Me.btn_Print.TabIndex = 2
        Me.btn_Print.Text = "&Print"
        Me.btn_Print.UseVisualStyleBackColor = True
        '
        'flx_Entry
        '
        Me.flx_Entry.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flx_Entry.AllowEditing = False
        Me.flx_Entry.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flx_Entry.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flx_Entry.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.flx_Entry.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flx_Entry.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.flx_Entry.Location = New System.Drawing.Point(4, 50)
        Me.flx_Entry.Name = "flx_Entry"
        Me.flx_Entry.Rows.DefaultSize = 18
        Me.flx_Entry.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_Entry.ShowCellLabels = True
        Me.flx_Entry.ShowCursor = True
        Me.flx_Entry.Size = New System.Drawing.Size(733, 147)
        Me.flx_Entry.StyleInfo = resources.GetString("flx_Entry.StyleInfo")
        Me.flx_Entry.TabIndex = 1
        Me.flx_Entry.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Silver
        '
        'pnl_acLst
        '
        Me.pnl_acLst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_acLst.Controls.Add(Me.flx_AccList)
        Me.pnl_acLst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_acLst.Location = New System.Drawing.Point(394, 353)
        Me.pnl_acLst.Name = "pnl_acLst"
        Me.pnl_acLst.Size = New System.Drawing.Size(88, 202)
        Me.pnl_acLst.TabIndex = 4
        Me.pnl_acLst.Visible = False
        '
        'flx_AccList
        '
        Me.flx_AccList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.flx_AccList.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_AccList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flx_AccList.Location = New System.Drawing.Point(0, 0)
        Me.flx_AccList.Name = "flx_AccList"
        Me.flx_AccList.Rows.DefaultSize = 18
        Me.flx_AccList.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flx_AccList.Size = New System.Drawing.Size(86, 200)
        Me.flx_AccList.StyleInfo = resources.GetString("flx_AccList.StyleInfo")
        Me.flx_AccList.TabIndex = 0
        Me.flx_AccList.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.System
        '
        'proBar
        '
        Me.proBar.Location = New System.Drawing.Point(3, 16)
        Me.proBar.Name = "proBar"
        Me.proBar.Size = New System.Drawing.Size(244, 10)
        Me.proBar.TabIndex = 5
        '
        'pnl_Process
        '
        Me.pnl_Process.Controls.Add(Me.lbl_Process)
        Me.pnl_Process.Controls.Add(Me.proBar)
        Me.pnl_Process.Location = New System.Drawing.Point(4, 342)
        Me.pnl_Process.Name = "pnl_Process"
        Me.pnl_Process.Size = New System.Drawing.Size(250, 28)
        Me.pnl_Process.TabIndex = 8
        '
        'lbl_Process
        '
        Me.lbl_Process.AutoSize = True
        Me.lbl_Process.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Process.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Process.Location = New System.Drawing.Point(0, 1)
        Me.lbl_Process.Name = "lbl_Process"
        Me.lbl_Process.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Process.TabIndex = 7
        Me.lbl_Process.Text = "Price:"
        '
        'flx_Prev
        '
        Me.flx_Prev.ColumnInfo = "10,1,0,0,0,90,Columns:"
        Me.flx_Prev.Location = New System.Drawing.Point(4, 203)
        Me.flx_Prev.Name = "flx_Prev"
        Me.flx_Prev.Rows.DefaultSize = 18
        Me.flx_Prev.Size = New System.Drawing.Size(733, 133)
        Me.flx_Prev.StyleInfo = resources.GetString("flx_Prev.StyleInfo")
        Me.flx_Prev.TabIndex = 9
        Me.flx_Prev.Visible = False
        '
        'PriceListPrintfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 374)
        Me.Controls.Add(Me.flx_Prev)
        Me.Controls.Add(Me.pnl_Process)
        Me.Controls.Add(Me.pnl_acLst)
        Me.Controls.Add(Me.flx_Entry)
        Me.Controls.Add(Me.btn_Print)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.gpbox_filters)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PriceListPrintfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PriceListerfrm"
        Me.gpbox_filters.ResumeLayout(False)
        Me.gpbox_filters.PerformLayout()
        CType(Me.flx_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_acLst.ResumeLayout(False)
        CType(Me.flx_AccList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Process.ResumeLayout(False)
        Me.pnl_Process.PerformLayout()
        CType(Me.flx_Prev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gpbox_filters As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Print As System.Windows.Forms.Button
    Friend WithEvents lbl_Select As System.Windows.Forms.Label
    Friend WithEvents txt_Selection As System.Windows.Forms.TextBox
    Friend WithEvents flx_Entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_Load As System.Windows.Forms.Button
    Friend WithEvents pnl_acLst As System.Windows.Forms.Panel
    Friend WithEvents flx_AccList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents proBar As System.Windows.Forms.ProgressBar
    Friend WithEvents pnl_Process As System.Windows.Forms.Panel
    Friend WithEvents lbl_Process As System.Windows.Forms.Label
    Friend WithEvents flx_Prev As C1.Win.C1FlexGrid.C1FlexGrid
End Class
