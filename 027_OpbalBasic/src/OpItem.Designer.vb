<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpItem))
        Me.btn_Addnew = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkCodeSearch = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TXT_WEIGHT = New C1.Win.C1Input.C1NumericEdit()
        Me.TXT_AMT = New C1.Win.C1Input.C1NumericEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.numRate = New C1.Win.C1Input.C1NumericEdit()
        Me.numPieces = New C1.Win.C1Input.C1NumericEdit()
        Me.lblPieces = New System.Windows.Forms.Label()
        Me.numMeters = New C1.Win.C1Input.C1NumericEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtItemName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ErrProvdr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BTN_DEL = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TXT_WEIGHT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_AMT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPieces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMeters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Addnew
        '
        Me.btn_Addnew.Location = New System.Drawing.Point(212, 174)
        Me.btn_Addnew.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_Addnew.Name = "btn_Addnew"
        Me.btn_Addnew.Size = New System.Drawing.Size(113, 34)
        Me.btn_Addnew.TabIndex = 1
        Me.btn_Addnew.Text = "&Update [Ctrl+S]"
        Me.btn_Addnew.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(330, 174)
        Me.btn_Cancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(113, 34)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "&Close [F9]"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkCodeSearch)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TXT_WEIGHT)
        Me.GroupBox1.Controls.Add(Me.TXT_AMT)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.numRate)
        Me.GroupBox1.Controls.Add(Me.numPieces)
        Me.GroupBox1.Controls.Add(Me.lblPieces)
        Me.GroupBox1.Controls.Add(Me.numMeters)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtItemName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(437, 166)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Opening Item List"
        '
        'chkCodeSearch
        '
        Me.chkCodeSearch.AutoSize = True
        Me.chkCodeSearch.Location = New System.Drawing.Point(10, 23)
        Me.chkCodeSearch.Name = "chkCodeSearch"
        Me.chkCodeSearch.Size = New System.Drawing.Size(129, 20)
        Me.chkCodeSearch.TabIndex = 1
        Me.chkCodeSearch.Text = "Code-wise search"
        Me.chkCodeSearch.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 137)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Weight:"
        '
        'TXT_WEIGHT
        '
        Me.TXT_WEIGHT.DisplayFormat.Inherit = CType(144, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_WEIGHT.EditFormat.Inherit = CType(210, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_WEIGHT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_WEIGHT.Location = New System.Drawing.Point(91, 134)
        Me.TXT_WEIGHT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_WEIGHT.Name = "TXT_WEIGHT"
        Me.TXT_WEIGHT.Size = New System.Drawing.Size(111, 21)
        Me.TXT_WEIGHT.TabIndex = 7
        Me.TXT_WEIGHT.Tag = Nothing
        Me.TXT_WEIGHT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_WEIGHT.Value = New Decimal(New Integer() {0, 0, 0, 196608})
        Me.TXT_WEIGHT.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'TXT_AMT
        '
        Me.TXT_AMT.DisplayFormat.Inherit = CType(150, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_AMT.DisplayFormat.NullText = "0"
        Me.TXT_AMT.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_AMT.Location = New System.Drawing.Point(319, 107)
        Me.TXT_AMT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TXT_AMT.Name = "TXT_AMT"
        Me.TXT_AMT.Size = New System.Drawing.Size(111, 21)
        Me.TXT_AMT.TabIndex = 6
        Me.TXT_AMT.Tag = Nothing
        Me.TXT_AMT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_AMT.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(251, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Amount:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Rate:"
        '
        'numRate
        '
        Me.numRate.DisplayFormat.Inherit = CType(150, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numRate.DisplayFormat.NullText = "0"
        Me.numRate.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.numRate.Location = New System.Drawing.Point(91, 107)
        Me.numRate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.numRate.Name = "numRate"
        Me.numRate.Size = New System.Drawing.Size(111, 21)
        Me.numRate.TabIndex = 5
        Me.numRate.Tag = Nothing
        Me.numRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numRate.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'numPieces
        '
        Me.numPieces.DataType = GetType(Long)
        Me.numPieces.DisplayFormat.Inherit = CType(150, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numPieces.DisplayFormat.NullText = "0"
        Me.numPieces.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.numPieces.Location = New System.Drawing.Point(91, 79)
        Me.numPieces.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.numPieces.Name = "numPieces"
        Me.numPieces.Size = New System.Drawing.Size(111, 21)
        Me.numPieces.TabIndex = 3
        Me.numPieces.Tag = Nothing
        Me.numPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPieces.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'lblPieces
        '
        Me.lblPieces.AutoSize = True
        Me.lblPieces.Location = New System.Drawing.Point(7, 83)
        Me.lblPieces.Name = "lblPieces"
        Me.lblPieces.Size = New System.Drawing.Size(49, 16)
        Me.lblPieces.TabIndex = 3
        Me.lblPieces.Text = "Pieces:"
        '
        'numMeters
        '
        Me.numMeters.DisplayFormat.Inherit = CType(144, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numMeters.EditFormat.Inherit = CType(210, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.numMeters.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.numMeters.Location = New System.Drawing.Point(320, 79)
        Me.numMeters.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.numMeters.Name = "numMeters"
        Me.numMeters.Size = New System.Drawing.Size(111, 21)
        Me.numMeters.TabIndex = 4
        Me.numMeters.Tag = Nothing
        Me.numMeters.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numMeters.Value = New Decimal(New Integer() {0, 0, 0, 196608})
        Me.numMeters.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(251, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Quantity:"
        '
        'txtItemName
        '
        Me.txtItemName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtItemName.Location = New System.Drawing.Point(91, 50)
        Me.txtItemName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.Size = New System.Drawing.Size(339, 23)
        Me.txtItemName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Item Name:"
        '
        'ErrProvdr
        '
        Me.ErrProvdr.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrProvdr.ContainerControl = Me
        '
        'BTN_DEL
        '
        Me.BTN_DEL.Location = New System.Drawing.Point(95, 174)
        Me.BTN_DEL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_DEL.Name = "BTN_DEL"
        Me.BTN_DEL.Size = New System.Drawing.Size(113, 34)
        Me.BTN_DEL.TabIndex = 3
        Me.BTN_DEL.TabStop = False
        Me.BTN_DEL.Text = "Delete [Ctrl+D]"
        Me.BTN_DEL.UseVisualStyleBackColor = True
        '
        'OpItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 213)
        Me.Controls.Add(Me.BTN_DEL)
        Me.Controls.Add(Me.btn_Addnew)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opening Item"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TXT_WEIGHT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AMT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPieces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMeters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrProvdr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Addnew As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents numMeters As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtItemName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numPieces As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents lblPieces As System.Windows.Forms.Label
    Friend WithEvents ErrProvdr As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numRate As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents BTN_DEL As System.Windows.Forms.Button
    Friend WithEvents TXT_AMT As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TXT_WEIGHT As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents chkCodeSearch As CheckBox
End Class
