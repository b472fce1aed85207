<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBalanceSheetdouble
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
        Me.components = New System.ComponentModel.Container()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDate = New MIVOTOR.txts(Me.components)
        Me.txtStock = New MIVOTOR.txts(Me.components)
        Me.grdlstCompany = New ReportDesignerIxvezo.GridList()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(274, 265)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(81, 24)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(361, 265)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Closing Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(195, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Closing Stock"
        '
        'txtDate
        '
        Me.txtDate.BackColor = System.Drawing.Color.White
        Me.txtDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDate.Database = MIVOTOR.txts.DataBases.Access
        Me.txtDate.Dates = False
        Me.txtDate.Decimals = 0
        Me.txtDate.FieldName = ""
        Me.txtDate.Location = New System.Drawing.Point(88, 30)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.SetMask = Nothing
        Me.txtDate.SetValue = ""
        Me.txtDate.Size = New System.Drawing.Size(89, 20)
        Me.txtDate.TabIndex = 0
        Me.txtDate.TextAs = MIVOTOR.txts.TxtAs.DateTime
        Me.txtDate.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtStock
        '
        Me.txtStock.BackColor = System.Drawing.Color.White
        Me.txtStock.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStock.Database = MIVOTOR.txts.DataBases.Access
        Me.txtStock.Dates = False
        Me.txtStock.Decimals = 2
        Me.txtStock.FieldName = ""
        Me.txtStock.Location = New System.Drawing.Point(274, 30)
        Me.txtStock.Name = "txtStock"
        Me.txtStock.SetMask = Nothing
        Me.txtStock.SetValue = "0.00"
        Me.txtStock.Size = New System.Drawing.Size(150, 20)
        Me.txtStock.TabIndex = 1
        Me.txtStock.Text = "0.00"
        Me.txtStock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStock.TextAs = MIVOTOR.txts.TxtAs.Numeric
        Me.txtStock.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'grdlstCompany
        '
        Me.grdlstCompany.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdlstCompany.Location = New System.Drawing.Point(12, 76)
        Me.grdlstCompany.Name = "grdlstCompany"
        Me.grdlstCompany.Size = New System.Drawing.Size(426, 177)
        Me.grdlstCompany.TabIndex = 4
        '
        'frmBalanceSheetdouble
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 301)
        Me.Controls.Add(Me.grdlstCompany)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.txtStock)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBalanceSheetdouble"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Balance sheet"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtStock As MIVOTOR.txts
    Friend WithEvents txtDate As MIVOTOR.txts
    Friend WithEvents grdlstCompany As ReportDesignerIxvezo.GridList
End Class
