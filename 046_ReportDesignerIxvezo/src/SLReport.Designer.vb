<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SlReport
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SlReport))
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.oRptSettings = New MIVOTOR.SlButton()
        Me.GroupByRow1 = New Xceed.Grid.GroupByRow()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.oRptPrint = New MIVOTOR.SlButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.oExport = New MIVOTOR.SlButton()
        Me.oClose = New MIVOTOR.SlButton()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.cbSearch = New System.Windows.Forms.ComboBox()
        Me.mtxtbSearch = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.celldataRowTemplate1Column2 = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Column3 = New Xceed.Grid.DataCell()
        Me.DataTypeCriterion1 = New Xceed.Validation.DataTypeCriterion()
        Me.VisualGridElementStyle1 = New Xceed.Grid.VisualGridElementStyle()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.oGrid = New Xceed.Grid.GridControl()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.BackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.ColumnManagerRow1.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.ColumnManagerRow1.ForeColor = System.Drawing.Color.Cornsilk
        '
        'oRptSettings
        '
        Me.oRptSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oRptSettings.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oRptSettings.ForeColor = System.Drawing.Color.Navy
        Me.oRptSettings.Location = New System.Drawing.Point(79, 3)
        Me.oRptSettings.Name = "oRptSettings"
        Me.oRptSettings.Size = New System.Drawing.Size(80, 28)
        Me.oRptSettings.TabIndex = 1
        Me.oRptSettings.Text = "&Settings"
        '
        'GroupByRow1
        '
        Me.GroupByRow1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupByRow1.CellBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.GroupByRow1.CellFont = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.GroupByRow1.CellForeColor = System.Drawing.Color.Cornsilk
        Me.GroupByRow1.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 418)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(788, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'oRptPrint
        '
        Me.oRptPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oRptPrint.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oRptPrint.ForeColor = System.Drawing.Color.Navy
        Me.oRptPrint.Location = New System.Drawing.Point(3, 3)
        Me.oRptPrint.Name = "oRptPrint"
        Me.oRptPrint.Size = New System.Drawing.Size(70, 28)
        Me.oRptPrint.TabIndex = 0
        Me.oRptPrint.Text = "&Print"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 13
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 79.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 53.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 108.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.oExport, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.oRptSettings, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.oRptPrint, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.oClose, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSearch, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbSearch, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.mtxtbSearch, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSearch, 7, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnLast, 11, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDown, 10, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnUp, 9, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnFirst, 8, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnReset, 12, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(788, 34)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'oExport
        '
        Me.oExport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oExport.ForeColor = System.Drawing.Color.Navy
        Me.oExport.Location = New System.Drawing.Point(165, 3)
        Me.oExport.Name = "oExport"
        Me.oExport.Size = New System.Drawing.Size(73, 28)
        Me.oExport.TabIndex = 2
        Me.oExport.Text = "&Export"
        '
        'oClose
        '
        Me.oClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oClose.ForeColor = System.Drawing.Color.Navy
        Me.oClose.Location = New System.Drawing.Point(244, 3)
        Me.oClose.Name = "oClose"
        Me.oClose.Size = New System.Drawing.Size(73, 28)
        Me.oClose.TabIndex = 3
        Me.oClose.Text = "&Close [F9]"
        '
        'lblSearch
        '
        Me.lblSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSearch.Location = New System.Drawing.Point(325, 3)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(47, 31)
        Me.lblSearch.TabIndex = 8
        Me.lblSearch.Text = "Search criteria:"
        Me.lblSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbSearch
        '
        Me.cbSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSearch.Location = New System.Drawing.Point(378, 10)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.Size = New System.Drawing.Size(102, 21)
        Me.cbSearch.TabIndex = 9
        '
        'mtxtbSearch
        '
        Me.mtxtbSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.mtxtbSearch.Location = New System.Drawing.Point(486, 10)
        Me.mtxtbSearch.Name = "mtxtbSearch"
        Me.mtxtbSearch.Size = New System.Drawing.Size(74, 21)
        Me.mtxtbSearch.TabIndex = 10
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(566, 7)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(48, 24)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "Search"
        '
        'btnLast
        '
        Me.btnLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLast.Location = New System.Drawing.Point(709, 7)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(26, 24)
        Me.btnLast.TabIndex = 20
        Me.btnLast.Text = ">]"
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Location = New System.Drawing.Point(681, 7)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(22, 24)
        Me.btnDown.TabIndex = 19
        Me.btnDown.Text = ">>"
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.Location = New System.Drawing.Point(654, 7)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(21, 24)
        Me.btnUp.TabIndex = 18
        Me.btnUp.Text = "<<"
        '
        'btnFirst
        '
        Me.btnFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFirst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFirst.Location = New System.Drawing.Point(621, 7)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(27, 24)
        Me.btnFirst.TabIndex = 17
        Me.btnFirst.Text = "[<"
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Location = New System.Drawing.Point(741, 7)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(44, 24)
        Me.btnReset.TabIndex = 21
        Me.btnReset.Text = "Reset"
        '
        'DataTypeCriterion1
        '
        Me.DataTypeCriterion1.CaseSensitive = False
        Me.DataTypeCriterion1.CriterionName = "celldataRowTemplate1Column1 Criterion"
        Me.DataTypeCriterion1.DataType = Xceed.Validation.ValidationDataType.Date
        Me.DataTypeCriterion1.RequiredField = False
        Me.DataTypeCriterion1.Trim = True
        '
        'VisualGridElementStyle1
        '
        Me.VisualGridElementStyle1.BackColor = System.Drawing.Color.Cornsilk
        '
        'dataRowTemplate1
        '
        '
        'oGrid
        '
        Me.oGrid.ClipCurrentCellSelection = False
        Me.oGrid.ClipPartialLine = True
        Me.oGrid.DataRowTemplate = Me.dataRowTemplate1
        Me.oGrid.DataRowTemplateStyles.Add(Me.VisualGridElementStyle1)
        Me.oGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oGrid.FixedHeaderRows.Add(Me.GroupByRow1)
        Me.oGrid.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.oGrid.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oGrid.ForeColor = System.Drawing.Color.Black
        Me.oGrid.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.oGrid.GridLineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.oGrid.InactiveSelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.oGrid.InactiveSelectionForeColor = System.Drawing.Color.White
        Me.oGrid.Location = New System.Drawing.Point(0, 34)
        Me.oGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.oGrid.Name = "oGrid"
        Me.oGrid.ReadOnly = True
        Me.oGrid.RowSelectorPane.BackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.oGrid.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.oGrid.SelectionForeColor = System.Drawing.Color.White
        Me.oGrid.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.oGrid.ShowFocusRectangle = True
        Me.oGrid.Size = New System.Drawing.Size(788, 384)
        Me.oGrid.TabIndex = 3
        Me.oGrid.Trimming = System.Drawing.StringTrimming.EllipsisWord
        '
        'pBar
        '
        Me.pBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBar.Location = New System.Drawing.Point(658, 418)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(109, 21)
        Me.pBar.TabIndex = 6
        Me.pBar.Visible = False
        '
        'SlReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 440)
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.oGrid)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SlReport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SLReport2"
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oRptSettings As MIVOTOR.SlButton
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents oRptPrint As MIVOTOR.SlButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents DataTypeCriterion1 As Xceed.Validation.DataTypeCriterion
    Friend WithEvents oExport As MIVOTOR.SlButton

    Private WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Private WithEvents GroupByRow1 As Xceed.Grid.GroupByRow
    Private WithEvents celldataRowTemplate1Column2 As Xceed.Grid.DataCell
    Private WithEvents celldataRowTemplate1Column3 As Xceed.Grid.DataCell
    Private WithEvents VisualGridElementStyle1 As Xceed.Grid.VisualGridElementStyle
    Private WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents oClose As MIVOTOR.SlButton
    Friend WithEvents cbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents mtxtbSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Public WithEvents oGrid As Xceed.Grid.GridControl
End Class
