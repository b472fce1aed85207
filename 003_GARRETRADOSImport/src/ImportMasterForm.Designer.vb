<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportMasterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportMasterForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rb_STUDENTS = New System.Windows.Forms.RadioButton()
        Me.CHK_RATELVL = New System.Windows.Forms.CheckBox()
        Me.CHK_VAT_ENBLED = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rb_addless = New System.Windows.Forms.RadioButton()
        Me.rb_company = New System.Windows.Forms.RadioButton()
        Me.rb_arrange = New System.Windows.Forms.RadioButton()
        Me.rb_items = New System.Windows.Forms.RadioButton()
        Me.rb_group = New System.Windows.Forms.RadioButton()
        Me.rb_mster = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btn_browse = New System.Windows.Forms.Button()
        Me.txt_folder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_import = New System.Windows.Forms.Button()
        Me.ImportProgress = New System.Windows.Forms.ProgressBar()
        Me.lbl_msg = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_comtblk = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rb_STUDENTS)
        Me.GroupBox1.Controls.Add(Me.CHK_RATELVL)
        Me.GroupBox1.Controls.Add(Me.CHK_VAT_ENBLED)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.rb_addless)
        Me.GroupBox1.Controls.Add(Me.rb_company)
        Me.GroupBox1.Controls.Add(Me.rb_arrange)
        Me.GroupBox1.Controls.Add(Me.rb_items)
        Me.GroupBox1.Controls.Add(Me.rb_group)
        Me.GroupBox1.Controls.Add(Me.rb_mster)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DataGrid)
        Me.GroupBox1.Controls.Add(Me.btn_browse)
        Me.GroupBox1.Controls.Add(Me.txt_folder)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(967, 402)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import"
        '
        'rb_STUDENTS
        '
        Me.rb_STUDENTS.AutoSize = True
        Me.rb_STUDENTS.Location = New System.Drawing.Point(245, 50)
        Me.rb_STUDENTS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_STUDENTS.Name = "rb_STUDENTS"
        Me.rb_STUDENTS.Size = New System.Drawing.Size(76, 20)
        Me.rb_STUDENTS.TabIndex = 3
        Me.rb_STUDENTS.Text = "&Students"
        Me.rb_STUDENTS.UseVisualStyleBackColor = True
        '
        'CHK_RATELVL
        '
        Me.CHK_RATELVL.AutoSize = True
        Me.CHK_RATELVL.ForeColor = System.Drawing.Color.DarkBlue
        Me.CHK_RATELVL.Location = New System.Drawing.Point(620, 78)
        Me.CHK_RATELVL.Name = "CHK_RATELVL"
        Me.CHK_RATELVL.Size = New System.Drawing.Size(96, 20)
        Me.CHK_RATELVL.TabIndex = 9
        Me.CHK_RATELVL.Text = "&RATE LEVEL"
        Me.CHK_RATELVL.UseVisualStyleBackColor = True
        '
        'CHK_VAT_ENBLED
        '
        Me.CHK_VAT_ENBLED.AutoSize = True
        Me.CHK_VAT_ENBLED.ForeColor = System.Drawing.Color.DarkBlue
        Me.CHK_VAT_ENBLED.Location = New System.Drawing.Point(508, 78)
        Me.CHK_VAT_ENBLED.Name = "CHK_VAT_ENBLED"
        Me.CHK_VAT_ENBLED.Size = New System.Drawing.Size(106, 20)
        Me.CHK_VAT_ENBLED.TabIndex = 8
        Me.CHK_VAT_ENBLED.Text = "&VAT ENABLED"
        Me.CHK_VAT_ENBLED.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(788, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(171, 14)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Shift+Del to remove row"
        '
        'rb_addless
        '
        Me.rb_addless.AutoSize = True
        Me.rb_addless.Location = New System.Drawing.Point(327, 50)
        Me.rb_addless.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_addless.Name = "rb_addless"
        Me.rb_addless.Size = New System.Drawing.Size(121, 20)
        Me.rb_addless.TabIndex = 4
        Me.rb_addless.Text = "A&dd/Less Master"
        Me.rb_addless.UseVisualStyleBackColor = True
        '
        'rb_company
        '
        Me.rb_company.AutoSize = True
        Me.rb_company.Location = New System.Drawing.Point(565, 50)
        Me.rb_company.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_company.Name = "rb_company"
        Me.rb_company.Size = New System.Drawing.Size(122, 20)
        Me.rb_company.TabIndex = 6
        Me.rb_company.Text = "&Company Master"
        Me.rb_company.UseVisualStyleBackColor = True
        '
        'rb_arrange
        '
        Me.rb_arrange.AutoSize = True
        Me.rb_arrange.Location = New System.Drawing.Point(693, 50)
        Me.rb_arrange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_arrange.Name = "rb_arrange"
        Me.rb_arrange.Size = New System.Drawing.Size(120, 20)
        Me.rb_arrange.TabIndex = 7
        Me.rb_arrange.Text = "&Re-arrange data"
        Me.rb_arrange.UseVisualStyleBackColor = True
        '
        'rb_items
        '
        Me.rb_items.AutoSize = True
        Me.rb_items.Location = New System.Drawing.Point(460, 50)
        Me.rb_items.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_items.Name = "rb_items"
        Me.rb_items.Size = New System.Drawing.Size(96, 20)
        Me.rb_items.TabIndex = 5
        Me.rb_items.Text = "&Item/Quality"
        Me.rb_items.UseVisualStyleBackColor = True
        '
        'rb_group
        '
        Me.rb_group.AutoSize = True
        Me.rb_group.Location = New System.Drawing.Point(130, 50)
        Me.rb_group.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_group.Name = "rb_group"
        Me.rb_group.Size = New System.Drawing.Size(109, 20)
        Me.rb_group.TabIndex = 2
        Me.rb_group.Text = "Account &Group"
        Me.rb_group.UseVisualStyleBackColor = True
        '
        'rb_mster
        '
        Me.rb_mster.AutoSize = True
        Me.rb_mster.Checked = True
        Me.rb_mster.Location = New System.Drawing.Point(10, 50)
        Me.rb_mster.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_mster.Name = "rb_mster"
        Me.rb_mster.Size = New System.Drawing.Size(114, 20)
        Me.rb_mster.TabIndex = 1
        Me.rb_mster.TabStop = True
        Me.rb_mster.Text = "&Account Master"
        Me.rb_mster.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 14)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "DBF Data"
        '
        'DataGrid
        '
        Me.DataGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.DataGrid.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.DataGrid.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.DataGrid.Location = New System.Drawing.Point(9, 105)
        Me.DataGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.Rows.Count = 0
        Me.DataGrid.Rows.DefaultSize = 19
        Me.DataGrid.Rows.Fixed = 0
        Me.DataGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.DataGrid.ShowCellLabels = True
        Me.DataGrid.ShowCursor = True
        Me.DataGrid.Size = New System.Drawing.Size(950, 288)
        Me.DataGrid.StyleInfo = resources.GetString("flx.StyleInfo")
        Me.DataGrid.TabIndex = 10
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(930, 19)
        Me.btn_browse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(31, 23)
        Me.btn_browse.TabIndex = 0
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'txt_folder
        '
        Me.txt_folder.BackColor = System.Drawing.Color.White
        Me.txt_folder.Location = New System.Drawing.Point(100, 19)
        Me.txt_folder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_folder.Name = "txt_folder"
        Me.txt_folder.ReadOnly = True
        Me.txt_folder.Size = New System.Drawing.Size(824, 23)
        Me.txt_folder.TabIndex = 1
        Me.txt_folder.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "DBF file folder:"
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(876, 412)
        Me.btn_close.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(96, 25)
        Me.btn_close.TabIndex = 2
        Me.btn_close.Text = "&Close [F9]"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_import
        '
        Me.btn_import.Location = New System.Drawing.Point(774, 412)
        Me.btn_import.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn_import.Name = "btn_import"
        Me.btn_import.Size = New System.Drawing.Size(96, 25)
        Me.btn_import.TabIndex = 1
        Me.btn_import.Text = "&Import [F8]"
        Me.btn_import.UseVisualStyleBackColor = True
        '
        'ImportProgress
        '
        Me.ImportProgress.Location = New System.Drawing.Point(5, 419)
        Me.ImportProgress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ImportProgress.Name = "ImportProgress"
        Me.ImportProgress.Size = New System.Drawing.Size(556, 18)
        Me.ImportProgress.Step = 1
        Me.ImportProgress.TabIndex = 5
        '
        'lbl_msg
        '
        Me.lbl_msg.AutoSize = True
        Me.lbl_msg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_msg.Location = New System.Drawing.Point(2, 404)
        Me.lbl_msg.Name = "lbl_msg"
        Me.lbl_msg.Size = New System.Drawing.Size(64, 13)
        Me.lbl_msg.TabIndex = 6
        Me.lbl_msg.Text = "Processes"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(567, 416)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Commit Block:"
        '
        'txt_comtblk
        '
        Me.txt_comtblk.Location = New System.Drawing.Point(663, 413)
        Me.txt_comtblk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_comtblk.Name = "txt_comtblk"
        Me.txt_comtblk.Size = New System.Drawing.Size(105, 23)
        Me.txt_comtblk.TabIndex = 8
        Me.txt_comtblk.TabStop = False
        Me.txt_comtblk.Text = "250"
        Me.txt_comtblk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ImportMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(976, 443)
        Me.Controls.Add(Me.txt_comtblk)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbl_msg)
        Me.Controls.Add(Me.btn_import)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.ImportProgress)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportMasterForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ImportMasterForm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents txt_folder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents DataGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rb_mster As System.Windows.Forms.RadioButton
    Friend WithEvents rb_items As System.Windows.Forms.RadioButton
    Friend WithEvents rb_group As System.Windows.Forms.RadioButton
    Friend WithEvents btn_import As System.Windows.Forms.Button
    Friend WithEvents ImportProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_msg As System.Windows.Forms.Label
    Friend WithEvents rb_arrange As System.Windows.Forms.RadioButton
    Friend WithEvents rb_company As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_comtblk As System.Windows.Forms.TextBox
    Friend WithEvents rb_addless As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CHK_VAT_ENBLED As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_RATELVL As System.Windows.Forms.CheckBox
    Friend WithEvents rb_STUDENTS As System.Windows.Forms.RadioButton
End Class
