<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQryLink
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.obGrid = New MIVOTOR.SLGrid(Me.components)
        Me.oOk = New MIVOTOR.SlButton(Me.components)
        Me.oCancel = New MIVOTOR.SlButton(Me.components)
        CType(Me.obGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'obGrid
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightGray
        Me.obGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.obGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.obGrid.FooterYesNo = MIVOTOR.SLGrid.AllowFooter.NO
        Me.obGrid.Location = New System.Drawing.Point(3, 2)
        Me.obGrid.Name = "obGrid"
        Me.obGrid.SaveLnkFld = ""
        Me.obGrid.SaveToFld = ""
        Me.obGrid.SaveToTbl = ""
        Me.obGrid.Size = New System.Drawing.Size(597, 366)
        Me.obGrid.SourceTbl = ""
        Me.obGrid.SrcLnkFld = ""
        Me.obGrid.TabIndex = 0
        '
        'oOk
        '
        Me.oOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oOk.Location = New System.Drawing.Point(420, 374)
        Me.oOk.Name = "oOk"
        Me.oOk.Size = New System.Drawing.Size(87, 25)
        Me.oOk.TabIndex = 1
        Me.oOk.Text = "OK"
        Me.oOk.UseVisualStyleBackColor = True
        '
        'oCancel
        '
        Me.oCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oCancel.Location = New System.Drawing.Point(513, 374)
        Me.oCancel.Name = "oCancel"
        Me.oCancel.Size = New System.Drawing.Size(87, 25)
        Me.oCancel.TabIndex = 2
        Me.oCancel.Text = "Cancel"
        Me.oCancel.UseVisualStyleBackColor = True
        '
        'frmQryLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 411)
        Me.Controls.Add(Me.oCancel)
        Me.Controls.Add(Me.oOk)
        Me.Controls.Add(Me.obGrid)
        Me.Name = "frmQryLink"
        Me.Text = "Query Editor"
        CType(Me.obGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents obGrid As MIVOTOR.SLGrid
    Friend WithEvents oOk As MIVOTOR.SlButton
    Friend WithEvents oCancel As MIVOTOR.SlButton
End Class
