<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLedgerItem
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
        Me.btnBack = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtTo = New MIVOTOR.txts(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFrom = New MIVOTOR.txts(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPostName = New System.Windows.Forms.Label()
        Me.btnCompany = New System.Windows.Forms.Button()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.btnItem = New System.Windows.Forms.Button()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.btnAccount = New System.Windows.Forms.Button()
        Me.GridList2 = New ReportDesignerIxvezo.GridList()
        Me.GridList11 = New ReportDesignerIxvezo.GridList()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.btnBack.Location = New System.Drawing.Point(7, 244)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(153, 31)
        Me.btnBack.TabIndex = 39
        Me.btnBack.Text = "Back  [F9 OR ESC] "
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(436, 249)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 23)
        Me.Button2.TabIndex = 38
        Me.Button2.Text = "&Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(346, 249)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 23)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "&OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.GridList2)
        Me.Panel1.Controls.Add(Me.GridList11)
        Me.Panel1.Controls.Add(Me.txtTo)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtFrom)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblPostName)
        Me.Panel1.Controls.Add(Me.btnCompany)
        Me.Panel1.Controls.Add(Me.lblCompany)
        Me.Panel1.Controls.Add(Me.btnItem)
        Me.Panel1.Controls.Add(Me.lblItem)
        Me.Panel1.Controls.Add(Me.lblAccount)
        Me.Panel1.Controls.Add(Me.btnAccount)
        Me.Panel1.Location = New System.Drawing.Point(3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(518, 237)
        Me.Panel1.TabIndex = 36
        '
        'txtTo
        '
        Me.txtTo.BackColor = System.Drawing.Color.White
        Me.txtTo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTo.Database = MIVOTOR.txts.DataBases.ItemMaster
        Me.txtTo.Dates = False
        Me.txtTo.Decimals = 0
        Me.txtTo.FieldName = ""
        Me.txtTo.Location = New System.Drawing.Point(360, 39)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.SetMask = Nothing
        Me.txtTo.SetValue = ""
        Me.txtTo.Size = New System.Drawing.Size(92, 20)
        Me.txtTo.TabIndex = 40
        Me.txtTo.TextAs = MIVOTOR.txts.TxtAs.Char
        Me.txtTo.TextCase = MIVOTOR.txts.TxtCasing.NONE
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(306, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 16)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "To "
        '
        'txtFrom
        '
        Me.txtFrom.BackColor = System.Drawing.Color.White
        Me.txtFrom.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFrom.Database = MIVOTOR.txts.DataBases.ItemMaster
        Me.txtFrom.Dates = False
        Me.txtFrom.Decimals = 0
        Me.txtFrom.FieldName = ""
        Me.txtFrom.Location = New System.Drawing.Point(140, 37)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.SetMask = Nothing
        Me.txtFrom.SetValue = ""
        Me.txtFrom.Size = New System.Drawing.Size(92, 20)
        Me.txtFrom.TabIndex = 38
        Me.txtFrom.TextAs = MIVOTOR.txts.TxtAs.Char
        Me.txtFrom.TextCase = MIVOTOR.txts.TxtCasing.NONE
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Date From "
        '
        'lblPostName
        '
        Me.lblPostName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPostName.ForeColor = System.Drawing.Color.Turquoise
        Me.lblPostName.Location = New System.Drawing.Point(326, 3)
        Me.lblPostName.Name = "lblPostName"
        Me.lblPostName.Size = New System.Drawing.Size(212, 22)
        Me.lblPostName.TabIndex = 36
        Me.lblPostName.Text = "Label1"
        Me.lblPostName.Visible = False
        '
        'btnCompany
        '
        Me.btnCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompany.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnCompany.Location = New System.Drawing.Point(20, 176)
        Me.btnCompany.Name = "btnCompany"
        Me.btnCompany.Size = New System.Drawing.Size(89, 33)
        Me.btnCompany.TabIndex = 32
        Me.btnCompany.Text = "Company"
        Me.btnCompany.UseVisualStyleBackColor = True
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.Red
        Me.lblCompany.Location = New System.Drawing.Point(115, 183)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(397, 22)
        Me.lblCompany.TabIndex = 33
        Me.lblCompany.Text = "All"
        '
        'btnItem
        '
        Me.btnItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItem.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnItem.Location = New System.Drawing.Point(20, 137)
        Me.btnItem.Name = "btnItem"
        Me.btnItem.Size = New System.Drawing.Size(89, 33)
        Me.btnItem.TabIndex = 30
        Me.btnItem.Text = "Item"
        Me.btnItem.UseVisualStyleBackColor = True
        '
        'lblItem
        '
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem.ForeColor = System.Drawing.Color.Red
        Me.lblItem.Location = New System.Drawing.Point(115, 144)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(397, 22)
        Me.lblItem.TabIndex = 31
        Me.lblItem.Text = "All"
        '
        'lblAccount
        '
        Me.lblAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccount.ForeColor = System.Drawing.Color.Red
        Me.lblAccount.Location = New System.Drawing.Point(115, 105)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(397, 22)
        Me.lblAccount.TabIndex = 29
        Me.lblAccount.Text = "All"
        '
        'btnAccount
        '
        Me.btnAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccount.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnAccount.Location = New System.Drawing.Point(20, 98)
        Me.btnAccount.Name = "btnAccount"
        Me.btnAccount.Size = New System.Drawing.Size(89, 33)
        Me.btnAccount.TabIndex = 28
        Me.btnAccount.Text = "Account"
        Me.btnAccount.UseVisualStyleBackColor = True
        '
        'GridList2
        '
        Me.GridList2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridList2.Location = New System.Drawing.Point(358, 97)
        Me.GridList2.Name = "GridList2"
        Me.GridList2.Size = New System.Drawing.Size(94, 105)
        Me.GridList2.TabIndex = 42
        Me.GridList2.Visible = False
        '
        'GridList11
        '
        Me.GridList11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridList11.Location = New System.Drawing.Point(387, 97)
        Me.GridList11.Name = "GridList11"
        Me.GridList11.Size = New System.Drawing.Size(8, 29)
        Me.GridList11.TabIndex = 41
        '
        'frmLedgerItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(533, 276)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLedgerItem"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Item Ledger"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtTo As MIVOTOR.txts
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As MIVOTOR.txts
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPostName As System.Windows.Forms.Label
    Friend WithEvents btnCompany As System.Windows.Forms.Button
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents btnItem As System.Windows.Forms.Button
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents btnAccount As System.Windows.Forms.Button
    Friend WithEvents GridList11 As ReportDesignerIxvezo.GridList
    Friend WithEvents GridList2 As ReportDesignerIxvezo.GridList
End Class
