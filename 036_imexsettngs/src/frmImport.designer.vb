<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnNextFinish = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dgvEport = New System.Windows.Forms.DataGridView()
        Me.dgvImport = New System.Windows.Forms.DataGridView()
        Me.btnSingleImport = New System.Windows.Forms.Button()
        Me.btnAllImport = New System.Windows.Forms.Button()
        Me.btnAllExport = New System.Windows.Forms.Button()
        Me.btnSingleExport = New System.Windows.Forms.Button()
        Me.gpbExportImport = New System.Windows.Forms.GroupBox()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        CType(Me.dgvEport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbExportImport.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPrev
        '
        Me.btnPrev.Font = New System.Drawing.Font("Modern No. 20", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrev.ForeColor = System.Drawing.Color.SlateGray
        Me.btnPrev.Location = New System.Drawing.Point(331, 328)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(83, 26)
        Me.btnPrev.TabIndex = 3
        Me.btnPrev.Text = "&Previous"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnNextFinish
        '
        Me.btnNextFinish.Font = New System.Drawing.Font("Modern No. 20", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNextFinish.ForeColor = System.Drawing.Color.SlateGray
        Me.btnNextFinish.Location = New System.Drawing.Point(420, 328)
        Me.btnNextFinish.Name = "btnNextFinish"
        Me.btnNextFinish.Size = New System.Drawing.Size(73, 26)
        Me.btnNextFinish.TabIndex = 4
        Me.btnNextFinish.Text = "&Next"
        Me.btnNextFinish.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Modern No. 20", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.SlateGray
        Me.btnCancel.Location = New System.Drawing.Point(499, 328)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 26)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dgvEport
        '
        Me.dgvEport.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvEport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEport.GridColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvEport.Location = New System.Drawing.Point(15, 10)
        Me.dgvEport.Name = "dgvEport"
        Me.dgvEport.ReadOnly = True
        Me.dgvEport.RowHeadersVisible = False
        Me.dgvEport.Size = New System.Drawing.Size(214, 298)
        Me.dgvEport.TabIndex = 6
        '
        'dgvImport
        '
        Me.dgvImport.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImport.GridColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvImport.Location = New System.Drawing.Point(330, 13)
        Me.dgvImport.Name = "dgvImport"
        Me.dgvImport.ReadOnly = True
        Me.dgvImport.RowHeadersVisible = False
        Me.dgvImport.Size = New System.Drawing.Size(213, 298)
        Me.dgvImport.TabIndex = 7
        '
        'btnSingleImport
        '
        Me.btnSingleImport.BackColor = System.Drawing.Color.DarkOrange
        Me.btnSingleImport.Font = New System.Drawing.Font("Algerian", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSingleImport.Location = New System.Drawing.Point(268, 87)
        Me.btnSingleImport.Name = "btnSingleImport"
        Me.btnSingleImport.Size = New System.Drawing.Size(33, 28)
        Me.btnSingleImport.TabIndex = 8
        Me.btnSingleImport.Text = ">"
        Me.btnSingleImport.UseVisualStyleBackColor = False
        '
        'btnAllImport
        '
        Me.btnAllImport.BackColor = System.Drawing.Color.DarkOrange
        Me.btnAllImport.Font = New System.Drawing.Font("Algerian", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllImport.Location = New System.Drawing.Point(268, 125)
        Me.btnAllImport.Name = "btnAllImport"
        Me.btnAllImport.Size = New System.Drawing.Size(33, 28)
        Me.btnAllImport.TabIndex = 9
        Me.btnAllImport.Text = ">>"
        Me.btnAllImport.UseVisualStyleBackColor = False
        '
        'btnAllExport
        '
        Me.btnAllExport.BackColor = System.Drawing.Color.DarkOrange
        Me.btnAllExport.Font = New System.Drawing.Font("Algerian", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAllExport.Location = New System.Drawing.Point(268, 197)
        Me.btnAllExport.Name = "btnAllExport"
        Me.btnAllExport.Size = New System.Drawing.Size(33, 28)
        Me.btnAllExport.TabIndex = 11
        Me.btnAllExport.Text = "<<"
        Me.btnAllExport.UseVisualStyleBackColor = False
        '
        'btnSingleExport
        '
        Me.btnSingleExport.BackColor = System.Drawing.Color.DarkOrange
        Me.btnSingleExport.Font = New System.Drawing.Font("Algerian", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSingleExport.Location = New System.Drawing.Point(268, 161)
        Me.btnSingleExport.Name = "btnSingleExport"
        Me.btnSingleExport.Size = New System.Drawing.Size(33, 28)
        Me.btnSingleExport.TabIndex = 10
        Me.btnSingleExport.Text = "<"
        Me.btnSingleExport.UseVisualStyleBackColor = False
        '
        'gpbExportImport
        '
        Me.gpbExportImport.Controls.Add(Me.btnAllExport)
        Me.gpbExportImport.Controls.Add(Me.txtPath)
        Me.gpbExportImport.Controls.Add(Me.btnSingleExport)
        Me.gpbExportImport.Controls.Add(Me.btnAllImport)
        Me.gpbExportImport.Controls.Add(Me.btnSingleImport)
        Me.gpbExportImport.Controls.Add(Me.dgvImport)
        Me.gpbExportImport.Controls.Add(Me.dgvEport)
        Me.gpbExportImport.Location = New System.Drawing.Point(12, 8)
        Me.gpbExportImport.Name = "gpbExportImport"
        Me.gpbExportImport.Size = New System.Drawing.Size(556, 314)
        Me.gpbExportImport.TabIndex = 12
        Me.gpbExportImport.TabStop = False
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPath.ForeColor = System.Drawing.Color.Chocolate
        Me.lblPath.Location = New System.Drawing.Point(24, 172)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(39, 16)
        Me.lblPath.TabIndex = 15
        Me.lblPath.Text = "Path"
        '
        'txtPath
        '
        Me.txtPath.Enabled = False
        Me.txtPath.Location = New System.Drawing.Point(78, 163)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(369, 20)
        Me.txtPath.TabIndex = 14
        '
        'btnBrowse
        '
        Me.btnBrowse.Font = New System.Drawing.Font("Modern No. 20", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.ForeColor = System.Drawing.Color.SlateGray
        Me.btnBrowse.Location = New System.Drawing.Point(482, 168)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(73, 26)
        Me.btnBrowse.TabIndex = 13
        Me.btnBrowse.Text = "&Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(579, 362)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.gpbExportImport)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNextFinish)
        Me.Controls.Add(Me.btnPrev)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import & Export"
        CType(Me.dgvEport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbExportImport.ResumeLayout(False)
        Me.gpbExportImport.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnNextFinish As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dgvEport As System.Windows.Forms.DataGridView
    Friend WithEvents dgvImport As System.Windows.Forms.DataGridView
    Friend WithEvents btnSingleImport As System.Windows.Forms.Button
    Friend WithEvents btnAllImport As System.Windows.Forms.Button
    Friend WithEvents btnAllExport As System.Windows.Forms.Button
    Friend WithEvents btnSingleExport As System.Windows.Forms.Button
    Friend WithEvents gpbExportImport As System.Windows.Forms.GroupBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
End Class
