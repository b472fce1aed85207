<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Spreadsheet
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
        Me.components = New System.ComponentModel.Container()
        Me.FpSpread1 = New FarPoint.Win.Spread.FpSpread()
        Me.FpSpread1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.oExport = New MIVOTOR.SlButton(Me.components)
        Me.oRptSettings = New MIVOTOR.SlButton(Me.components)
        Me.oRptPrint = New MIVOTOR.SlButton(Me.components)
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpSpread1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FpSpread1
        '
        Me.FpSpread1.AccessibleDescription = ""
        Me.FpSpread1.Location = New System.Drawing.Point(0, 0)
        Me.FpSpread1.Name = "FpSpread1"
        Me.FpSpread1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpSpread1_Sheet1})
        Me.FpSpread1.Size = New System.Drawing.Size(574, 397)
        Me.FpSpread1.TabIndex = 0
        '
        'FpSpread1_Sheet1
        '
        Me.FpSpread1_Sheet1.Reset()
        Me.FpSpread1_Sheet1.SheetName = "Sheet1"
        Me.FpSpread1_Sheet1.ColumnCount = 0
        Me.FpSpread1_Sheet1.RowCount = 0
        Me.FpSpread1.SetActiveViewport(0, 1, 1)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 226.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.oExport, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.oRptSettings, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.oRptPrint, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(574, 34)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'oExport
        '
        Me.oExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oExport.ForeColor = System.Drawing.Color.Navy
        Me.oExport.Location = New System.Drawing.Point(253, 3)
        Me.oExport.Name = "oExport"
        Me.oExport.Size = New System.Drawing.Size(119, 28)
        Me.oExport.TabIndex = 2
        Me.oExport.Text = "&Export"
        '
        'oRptSettings
        '
        Me.oRptSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oRptSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oRptSettings.ForeColor = System.Drawing.Color.Navy
        Me.oRptSettings.Location = New System.Drawing.Point(128, 3)
        Me.oRptSettings.Name = "oRptSettings"
        Me.oRptSettings.Size = New System.Drawing.Size(119, 28)
        Me.oRptSettings.TabIndex = 1
        Me.oRptSettings.Text = "&Settings"
        '
        'oRptPrint
        '
        Me.oRptPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oRptPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oRptPrint.ForeColor = System.Drawing.Color.Navy
        Me.oRptPrint.Location = New System.Drawing.Point(3, 3)
        Me.oRptPrint.Name = "oRptPrint"
        Me.oRptPrint.Size = New System.Drawing.Size(119, 28)
        Me.oRptPrint.TabIndex = 0
        Me.oRptPrint.Text = "&Print"
        '
        'Spreadsheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 397)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FpSpread1)
        Me.Name = "Spreadsheet"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpSpread1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpSpread1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents oExport As MIVOTOR.SlButton
    Friend WithEvents oRptSettings As MIVOTOR.SlButton
    Friend WithEvents oRptPrint As MIVOTOR.SlButton
End Class
