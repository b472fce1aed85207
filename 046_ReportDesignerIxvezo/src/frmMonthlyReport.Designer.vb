<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMonthlyReport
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
        Me.txtToDate = New MIVOTOR.txts(Me.components)
        Me.txtStock = New MIVOTOR.txts(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFromDate = New MIVOTOR.txts(Me.components)
        Me.SuspendLayout()
        '
        'txtToDate
        '
        Me.txtToDate.BackColor = System.Drawing.Color.White
        Me.txtToDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtToDate.Database = MIVOTOR.txts.DataBases.Primary
        Me.txtToDate.Dates = False
        Me.txtToDate.Decimals = 0
        Me.txtToDate.FieldName = ""
        Me.txtToDate.Location = New System.Drawing.Point(81, 45)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.SetMask = Nothing
        Me.txtToDate.SetValue = ""
        Me.txtToDate.Size = New System.Drawing.Size(89, 20)
        Me.txtToDate.TabIndex = 1
        Me.txtToDate.TextAs = MIVOTOR.txts.TxtAs.[Date]
        Me.txtToDate.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtStock
        '
        Me.txtStock.BackColor = System.Drawing.Color.White
        Me.txtStock.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStock.Database = MIVOTOR.txts.DataBases.Primary
        Me.txtStock.Dates = False
        Me.txtStock.Decimals = 2
        Me.txtStock.FieldName = ""
        Me.txtStock.Location = New System.Drawing.Point(267, 46)
        Me.txtStock.Name = "txtStock"
        Me.txtStock.SetMask = Nothing
        Me.txtStock.SetValue = "0.00"
        Me.txtStock.Size = New System.Drawing.Size(51, 20)
        Me.txtStock.TabIndex = 2
        Me.txtStock.Text = "0.00"
        Me.txtStock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStock.TextAs = MIVOTOR.txts.TxtAs.NumericWD
        Me.txtStock.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(181, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Previous G.P %"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "To Date:"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(304, 85)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(217, 85)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(81, 24)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "From Date:"
        '
        'txtFromDate
        '
        Me.txtFromDate.BackColor = System.Drawing.Color.White
        Me.txtFromDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFromDate.Database = MIVOTOR.txts.DataBases.Primary
        Me.txtFromDate.Dates = False
        Me.txtFromDate.Decimals = 0
        Me.txtFromDate.FieldName = ""
        Me.txtFromDate.Location = New System.Drawing.Point(81, 19)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.SetMask = Nothing
        Me.txtFromDate.SetValue = ""
        Me.txtFromDate.Size = New System.Drawing.Size(89, 20)
        Me.txtFromDate.TabIndex = 0
        Me.txtFromDate.TextAs = MIVOTOR.txts.TxtAs.[Date]
        Me.txtFromDate.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'frmMonthlyReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 121)
        Me.Controls.Add(Me.txtFromDate)
        Me.Controls.Add(Me.txtToDate)
        Me.Controls.Add(Me.txtStock)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMonthlyReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Monthly Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtToDate As MIVOTOR.txts
    Friend WithEvents txtStock As MIVOTOR.txts
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFromDate As MIVOTOR.txts
End Class
