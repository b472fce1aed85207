<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.Column1 = New Xceed.Grid.Column()
        Me.celldataRowTemplate1Column1 = New Xceed.Grid.DataCell()
        Me.oGrid = New Xceed.Grid.GridControl()
        Me.Column2 = New Xceed.Grid.Column()
        Me.DataRow1 = New Xceed.Grid.DataRow()
        Me.cellDataRow1Column2 = New Xceed.Grid.DataCell()
        Me.VisualGridElementStyle1 = New Xceed.Grid.VisualGridElementStyle()
        Me.detailGridTemplate1 = New Xceed.Grid.DetailGrid()
        Me.dataRowTemplate2 = New Xceed.Grid.DataRow()
        Me.ColumnManagerRow2 = New Xceed.Grid.ColumnManagerRow()
        Me.GroupByRow1 = New Xceed.Grid.GroupByRow()
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.cellColumnManagerRow1Column2 = New Xceed.Grid.ColumnManagerCell()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.detailGridTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Column1
        '
        Me.Column1.VisibleIndex = 0
        '
        'oGrid
        '
        Me.oGrid.ClipCurrentCellSelection = False
        Me.oGrid.Columns.Add(Me.Column2)
        Me.oGrid.DataRowTemplate = Me.DataRow1
        Me.oGrid.DataRowTemplateStyles.Add(Me.VisualGridElementStyle1)
        Me.oGrid.DetailGridTemplates.Add(Me.detailGridTemplate1)
        Me.oGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oGrid.FixedHeaderRows.Add(Me.GroupByRow1)
        Me.oGrid.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.oGrid.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oGrid.ForeColor = System.Drawing.Color.Black
        Me.oGrid.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.oGrid.GridLineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.oGrid.InactiveSelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.oGrid.InactiveSelectionForeColor = System.Drawing.Color.White
        Me.oGrid.Location = New System.Drawing.Point(0, 0)
        Me.oGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.oGrid.Name = "oGrid"
        Me.oGrid.ReadOnly = True
        Me.oGrid.RowSelectorPane.BackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.oGrid.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.oGrid.SelectionForeColor = System.Drawing.Color.White
        Me.oGrid.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.oGrid.ShowFocusRectangle = True
        Me.oGrid.Size = New System.Drawing.Size(693, 477)
        Me.oGrid.SortedColumns.AddRange(New Xceed.Grid.Column() {Me.Column2})
        Me.oGrid.TabIndex = 5
        Me.oGrid.Trimming = System.Drawing.StringTrimming.EllipsisWord
        '
        'Column2
        '
        Me.Column2.SortDirection = Xceed.Grid.SortDirection.Ascending
        Me.Column2.VisibleIndex = 0
        '
        'DataRow1
        '
        Me.DataRow1.Cells.Add(Me.cellDataRow1Column2)
        '
        'VisualGridElementStyle1
        '
        Me.VisualGridElementStyle1.BackColor = System.Drawing.Color.Cornsilk
        '
        'detailGridTemplate1
        '
        Me.detailGridTemplate1.DataRowTemplate = Me.dataRowTemplate2
        Me.detailGridTemplate1.HeaderRows.Add(Me.ColumnManagerRow2)
        '
        'GroupByRow1
        '
        Me.GroupByRow1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupByRow1.CellBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.GroupByRow1.CellFont = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.GroupByRow1.CellForeColor = System.Drawing.Color.Cornsilk
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.BackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Column2)
        Me.ColumnManagerRow1.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.ColumnManagerRow1.ForeColor = System.Drawing.Color.Cornsilk
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(693, 477)
        Me.Controls.Add(Me.oGrid)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataRow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.detailGridTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents DataRow1 As Xceed.Grid.DataRow
    Private WithEvents VisualGridElementStyle1 As Xceed.Grid.VisualGridElementStyle
    Private WithEvents GroupByRow1 As Xceed.Grid.GroupByRow
    Private WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Private WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Private WithEvents Column1 As Xceed.Grid.Column
    Private WithEvents celldataRowTemplate1Column1 As Xceed.Grid.DataCell
    Private WithEvents oGrid As Xceed.Grid.GridControl
    Private WithEvents detailGridTemplate1 As Xceed.Grid.DetailGrid
    Private WithEvents dataRowTemplate2 As Xceed.Grid.DataRow
    Private WithEvents ColumnManagerRow2 As Xceed.Grid.ColumnManagerRow
    Private WithEvents Column2 As Xceed.Grid.Column
    Private WithEvents cellDataRow1Column2 As Xceed.Grid.DataCell
    Private WithEvents cellColumnManagerRow1Column2 As Xceed.Grid.ColumnManagerCell
End Class
