<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRptPrint1
    Inherits MIVOTOR.ParamDlg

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
        Me.oCondense = New System.Windows.Forms.CheckBox()
        Me.DGVReport = New System.Windows.Forms.DataGridView()
        Me.pnlRptGrid = New System.Windows.Forms.Panel()
        Me.lblNWdth = New System.Windows.Forms.Label()
        Me.lblWidht = New System.Windows.Forms.Label()
        Me.rbGUI = New System.Windows.Forms.RadioButton()
        Me.rbDOS = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colChkStatus = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAlias = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SrNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colChra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OrgWidth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSummary = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGVReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRptGrid.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'oCondense
        '
        Me.oCondense.AutoSize = True
        Me.oCondense.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oCondense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.oCondense.Location = New System.Drawing.Point(5, 211)
        Me.oCondense.Name = "oCondense"
        Me.oCondense.Size = New System.Drawing.Size(178, 18)
        Me.oCondense.TabIndex = 1001
        Me.oCondense.Text = "Print In Condense Mode"
        Me.oCondense.UseVisualStyleBackColor = True
        '
        'DGVReport
        '
        Me.DGVReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVReport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChkStatus, Me.colName, Me.colAlias, Me.colSize, Me.colDataType, Me.SrNo, Me.colChra, Me.OrgWidth, Me.colSummary})
        Me.DGVReport.Location = New System.Drawing.Point(5, 3)
        Me.DGVReport.Name = "DGVReport"
        Me.DGVReport.RowHeadersVisible = False
        Me.DGVReport.Size = New System.Drawing.Size(384, 204)
        Me.DGVReport.TabIndex = 1002
        '
        'pnlRptGrid
        '
        Me.pnlRptGrid.Controls.Add(Me.lblNWdth)
        Me.pnlRptGrid.Controls.Add(Me.lblWidht)
        Me.pnlRptGrid.Controls.Add(Me.DGVReport)
        Me.pnlRptGrid.Controls.Add(Me.oCondense)
        Me.pnlRptGrid.Location = New System.Drawing.Point(165, 2)
        Me.pnlRptGrid.Name = "pnlRptGrid"
        Me.pnlRptGrid.Size = New System.Drawing.Size(392, 235)
        Me.pnlRptGrid.TabIndex = 1003
        '
        'lblNWdth
        '
        Me.lblNWdth.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNWdth.ForeColor = System.Drawing.Color.Brown
        Me.lblNWdth.Location = New System.Drawing.Point(322, 212)
        Me.lblNWdth.Name = "lblNWdth"
        Me.lblNWdth.Size = New System.Drawing.Size(53, 15)
        Me.lblNWdth.TabIndex = 1004
        '
        'lblWidht
        '
        Me.lblWidht.AutoSize = True
        Me.lblWidht.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWidht.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblWidht.Location = New System.Drawing.Point(230, 212)
        Me.lblWidht.Name = "lblWidht"
        Me.lblWidht.Size = New System.Drawing.Size(83, 14)
        Me.lblWidht.TabIndex = 1003
        Me.lblWidht.Text = "Total Width"
        '
        'rbGUI
        '
        Me.rbGUI.AutoSize = True
        Me.rbGUI.Location = New System.Drawing.Point(18, 20)
        Me.rbGUI.Name = "rbGUI"
        Me.rbGUI.Size = New System.Drawing.Size(44, 17)
        Me.rbGUI.TabIndex = 1004
        Me.rbGUI.Text = "GUI"
        Me.rbGUI.UseVisualStyleBackColor = True
        '
        'rbDOS
        '
        Me.rbDOS.AutoSize = True
        Me.rbDOS.Checked = True
        Me.rbDOS.Location = New System.Drawing.Point(87, 20)
        Me.rbDOS.Name = "rbDOS"
        Me.rbDOS.Size = New System.Drawing.Size(48, 17)
        Me.rbDOS.TabIndex = 1005
        Me.rbDOS.TabStop = True
        Me.rbDOS.Text = "DOS"
        Me.rbDOS.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbDOS)
        Me.GroupBox1.Controls.Add(Me.rbGUI)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(285, 51)
        Me.GroupBox1.TabIndex = 1005
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Printing"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Alias Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Size"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 40
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "DataType"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "SrNo"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 35
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "colChra"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "OrgWidth"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Visible = False
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Summary"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'colChkStatus
        '
        Me.colChkStatus.HeaderText = ""
        Me.colChkStatus.Name = "colChkStatus"
        Me.colChkStatus.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colChkStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colChkStatus.Width = 30
        '
        'colName
        '
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 125
        '
        'colAlias
        '
        Me.colAlias.HeaderText = "Alias Name"
        Me.colAlias.Name = "colAlias"
        Me.colAlias.Width = 125
        '
        'colSize
        '
        Me.colSize.HeaderText = "Size"
        Me.colSize.Name = "colSize"
        Me.colSize.Width = 40
        '
        'colDataType
        '
        Me.colDataType.HeaderText = "DataType"
        Me.colDataType.Name = "colDataType"
        Me.colDataType.Visible = False
        '
        'SrNo
        '
        Me.SrNo.HeaderText = "SrNo"
        Me.SrNo.Name = "SrNo"
        Me.SrNo.Width = 35
        '
        'colChra
        '
        Me.colChra.HeaderText = "colChra"
        Me.colChra.Name = "colChra"
        Me.colChra.ReadOnly = True
        Me.colChra.Visible = False
        '
        'OrgWidth
        '
        Me.OrgWidth.HeaderText = "OrgWidth"
        Me.OrgWidth.Name = "OrgWidth"
        Me.OrgWidth.Visible = False
        '
        'colSummary
        '
        Me.colSummary.HeaderText = "Summary"
        Me.colSummary.Name = "colSummary"
        Me.colSummary.Visible = False
        '
        'FrmRptPrint1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 272)
        Me.Controls.Add(Me.pnlRptGrid)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmRptPrint1"
        Me.Text = "Report Printing"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.pnlRptGrid, 0)
        CType(Me.DGVReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRptGrid.ResumeLayout(False)
        Me.pnlRptGrid.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents oCondense As System.Windows.Forms.CheckBox
    Friend WithEvents DGVReport As System.Windows.Forms.DataGridView
    Friend WithEvents pnlRptGrid As System.Windows.Forms.Panel
    Friend WithEvents rbGUI As System.Windows.Forms.RadioButton
    Friend WithEvents rbDOS As System.Windows.Forms.RadioButton
    Friend WithEvents lblWidht As System.Windows.Forms.Label
    Friend WithEvents lblNWdth As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colChkStatus As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAlias As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SrNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colChra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrgWidth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSummary As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
