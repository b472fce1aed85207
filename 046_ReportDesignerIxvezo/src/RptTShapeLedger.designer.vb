<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptTShapeLedger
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
        Me.components = New System.ComponentModel.Container()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.oBook = New ReportDesignerIxvezo.GridList()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.oEDate = New MIVOTOR.txts(Me.components)
        Me.oSDate = New MIVOTOR.txts(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.oBook)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(394, 269)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ref. Name"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'oBook
        '
        Me.oBook.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oBook.Location = New System.Drawing.Point(9, 9)
        Me.oBook.Name = "oBook"
        Me.oBook.Size = New System.Drawing.Size(379, 254)
        Me.oBook.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(394, 269)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Criteria"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.oEDate)
        Me.GroupBox1.Controls.Add(Me.oSDate)
        Me.GroupBox1.Location = New System.Drawing.Point(27, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 46)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bill Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "From"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(186, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "To"
        '
        'oEDate
        '
        Me.oEDate.BackColor = System.Drawing.Color.White
        Me.oEDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oEDate.Database = MIVOTOR.txts.DataBases.None
        Me.oEDate.Dates = False
        Me.oEDate.Decimals = 0
        Me.oEDate.FieldName = ""
        Me.oEDate.Location = New System.Drawing.Point(212, 19)
        Me.oEDate.Name = "oEDate"
        Me.oEDate.SetMask = Nothing
        Me.oEDate.SetValue = ""
        Me.oEDate.Size = New System.Drawing.Size(84, 20)
        Me.oEDate.TabIndex = 1
        Me.oEDate.TextAs = MIVOTOR.txts.TxtAs.Dates
        Me.oEDate.TextCase = MIVOTOR.txts.TxtCasing.AutoFirstUpper
        '
        'oSDate
        '
        Me.oSDate.BackColor = System.Drawing.Color.White
        Me.oSDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.oSDate.Database = MIVOTOR.txts.DataBases.None
        Me.oSDate.Dates = False
        Me.oSDate.Decimals = 0
        Me.oSDate.FieldName = ""
        Me.oSDate.Location = New System.Drawing.Point(52, 19)
        Me.oSDate.Name = "oSDate"
        Me.oSDate.SetMask = Nothing
        Me.oSDate.SetValue = ""
        Me.oSDate.Size = New System.Drawing.Size(84, 20)
        Me.oSDate.TabIndex = 0
        Me.oSDate.TextAs = MIVOTOR.txts.TxtAs.Dates
        Me.oSDate.TextCase = MIVOTOR.txts.TxtCasing.AutoFirstUpper
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(402, 295)
        Me.TabControl1.TabIndex = 1001
        '
        'RptTShapeLedger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 343)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "RptTShapeLedger"
        Me.Text = "Sale Bill Report"
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents oBook As ReportDesignerIxvezo.GridList
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents oEDate As MIVOTOR.txts
    Friend WithEvents oSDate As MIVOTOR.txts
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
