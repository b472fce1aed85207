<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportLedgerCloud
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
        Me.dtFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtTo = New System.Windows.Forms.DateTimePicker()
        Me.lblDateFrom = New System.Windows.Forms.Label()
        Me.lblDateTo = New System.Windows.Forms.Label()
        Me.gbDate = New System.Windows.Forms.GroupBox()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pbAccStatus = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.gbDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtFrom
        '
        Me.dtFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFrom.Location = New System.Drawing.Point(88, 21)
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.Size = New System.Drawing.Size(87, 20)
        Me.dtFrom.TabIndex = 0
        '
        'dtTo
        '
        Me.dtTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTo.Location = New System.Drawing.Point(279, 21)
        Me.dtTo.Name = "dtTo"
        Me.dtTo.Size = New System.Drawing.Size(87, 20)
        Me.dtTo.TabIndex = 1
        '
        'lblDateFrom
        '
        Me.lblDateFrom.AutoSize = True
        Me.lblDateFrom.Location = New System.Drawing.Point(21, 25)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.Size = New System.Drawing.Size(30, 13)
        Me.lblDateFrom.TabIndex = 2
        Me.lblDateFrom.Text = "From"
        '
        'lblDateTo
        '
        Me.lblDateTo.AutoSize = True
        Me.lblDateTo.Location = New System.Drawing.Point(212, 25)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(20, 13)
        Me.lblDateTo.TabIndex = 3
        Me.lblDateTo.Text = "To"
        '
        'gbDate
        '
        Me.gbDate.Controls.Add(Me.lblDateTo)
        Me.gbDate.Controls.Add(Me.lblDateFrom)
        Me.gbDate.Controls.Add(Me.dtFrom)
        Me.gbDate.Controls.Add(Me.dtTo)
        Me.gbDate.Location = New System.Drawing.Point(13, 13)
        Me.gbDate.Name = "gbDate"
        Me.gbDate.Size = New System.Drawing.Size(416, 57)
        Me.gbDate.TabIndex = 4
        Me.gbDate.TabStop = False
        Me.gbDate.Text = "Date"
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(274, 82)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 23)
        Me.btnExport.TabIndex = 5
        Me.btnExport.Text = "&Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(354, 82)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pbAccStatus
        '
        Me.pbAccStatus.Location = New System.Drawing.Point(13, 90)
        Me.pbAccStatus.Name = "pbAccStatus"
        Me.pbAccStatus.Size = New System.Drawing.Size(255, 11)
        Me.pbAccStatus.TabIndex = 7
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 73)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(256, 13)
        Me.lblStatus.TabIndex = 4
        '
        'frmExportLedgerCloud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 111)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pbAccStatus)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.gbDate)
        Me.Name = "frmExportLedgerCloud"
        Me.Text = "frmExportLedgerCloud"
        Me.gbDate.ResumeLayout(False)
        Me.gbDate.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtFrom As DateTimePicker
    Friend WithEvents dtTo As DateTimePicker
    Friend WithEvents lblDateFrom As Label
    Friend WithEvents lblDateTo As Label
    Friend WithEvents gbDate As GroupBox
    Friend WithEvents btnExport As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents pbAccStatus As ProgressBar
    Friend WithEvents lblStatus As Label
End Class
