<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockReports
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStockReports))
        Me.TABFinish = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblPostName = New System.Windows.Forms.Label
        Me.btnBack = New System.Windows.Forms.Button
        Me.GridList1 = New ReportDesignerIxvezo.GridList
        Me.lblFinish = New System.Windows.Forms.Label
        Me.lblGrey = New System.Windows.Forms.Label
        Me.btnFinish = New System.Windows.Forms.Button
        Me.btnGrey = New System.Windows.Forms.Button
        Me.gbMillSht = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtMillSht = New MIVOTOR.txts(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rbMonthwise = New System.Windows.Forms.RadioButton
        Me.rbDatewise = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbAmt = New System.Windows.Forms.RadioButton
        Me.rbMeters = New System.Windows.Forms.RadioButton
        Me.rbPcs = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtTo = New MIVOTOR.txts(Me.components)
        Me.txtFrom = New MIVOTOR.txts(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbAllStock = New System.Windows.Forms.RadioButton
        Me.rbMillStock = New System.Windows.Forms.RadioButton
        Me.rbFinishStock = New System.Windows.Forms.RadioButton
        Me.rbGreyStock = New System.Windows.Forms.RadioButton
        Me.txtOpgFinAmt = New MIVOTOR.txts(Me.components)
        Me.txtOpgFinMtr = New MIVOTOR.txts(Me.components)
        Me.txtOpgFinPcs = New MIVOTOR.txts(Me.components)
        Me.txtOpgMillAmt = New MIVOTOR.txts(Me.components)
        Me.txtOpgMillMtr = New MIVOTOR.txts(Me.components)
        Me.txtOpgMillPcs = New MIVOTOR.txts(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOpgGryAmt = New MIVOTOR.txts(Me.components)
        Me.txtOpgGryMtr = New MIVOTOR.txts(Me.components)
        Me.txtOpgGryPcs = New MIVOTOR.txts(Me.components)
        Me.lblQuality = New System.Windows.Forms.Label
        Me.btnQuality = New System.Windows.Forms.Button
        Me.lblAccount = New System.Windows.Forms.Label
        Me.btnAccount = New System.Windows.Forms.Button
        Me.lblMill = New System.Windows.Forms.Label
        Me.btnMill = New System.Windows.Forms.Button
        Me.chkAllCompany = New System.Windows.Forms.CheckBox
        Me.pBar = New System.Windows.Forms.ProgressBar
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.TABFinish.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.gbMillSht.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TABFinish
        '
        Me.TABFinish.Controls.Add(Me.TabPage1)
        Me.TABFinish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TABFinish.Location = New System.Drawing.Point(0, 0)
        Me.TABFinish.Name = "TABFinish"
        Me.TABFinish.SelectedIndex = 0
        Me.TABFinish.Size = New System.Drawing.Size(800, 337)
        Me.TABFinish.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblPostName)
        Me.TabPage1.Controls.Add(Me.btnBack)
        Me.TabPage1.Controls.Add(Me.GridList1)
        Me.TabPage1.Controls.Add(Me.lblFinish)
        Me.TabPage1.Controls.Add(Me.lblGrey)
        Me.TabPage1.Controls.Add(Me.btnFinish)
        Me.TabPage1.Controls.Add(Me.btnGrey)
        Me.TabPage1.Controls.Add(Me.gbMillSht)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.txtOpgFinAmt)
        Me.TabPage1.Controls.Add(Me.txtOpgFinMtr)
        Me.TabPage1.Controls.Add(Me.txtOpgFinPcs)
        Me.TabPage1.Controls.Add(Me.txtOpgMillAmt)
        Me.TabPage1.Controls.Add(Me.txtOpgMillMtr)
        Me.TabPage1.Controls.Add(Me.txtOpgMillPcs)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtOpgGryAmt)
        Me.TabPage1.Controls.Add(Me.txtOpgGryMtr)
        Me.TabPage1.Controls.Add(Me.txtOpgGryPcs)
        Me.TabPage1.Controls.Add(Me.lblQuality)
        Me.TabPage1.Controls.Add(Me.btnQuality)
        Me.TabPage1.Controls.Add(Me.lblAccount)
        Me.TabPage1.Controls.Add(Me.btnAccount)
        Me.TabPage1.Controls.Add(Me.lblMill)
        Me.TabPage1.Controls.Add(Me.btnMill)
        Me.TabPage1.Controls.Add(Me.chkAllCompany)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(792, 311)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Criteria"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblPostName
        '
        Me.lblPostName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPostName.ForeColor = System.Drawing.Color.Turquoise
        Me.lblPostName.Location = New System.Drawing.Point(418, 198)
        Me.lblPostName.Name = "lblPostName"
        Me.lblPostName.Size = New System.Drawing.Size(212, 22)
        Me.lblPostName.TabIndex = 25
        Me.lblPostName.Text = "Label1"
        Me.lblPostName.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.btnBack.Location = New System.Drawing.Point(636, 193)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(153, 31)
        Me.btnBack.TabIndex = 24
        Me.btnBack.Text = "Back  [F9 OR ESC] "
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'GridList1
        '
        Me.GridList1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridList1.Location = New System.Drawing.Point(491, 126)
        Me.GridList1.Name = "GridList1"
        Me.GridList1.Size = New System.Drawing.Size(272, 92)
        Me.GridList1.TabIndex = 23
        Me.GridList1.Visible = False
        '
        'lblFinish
        '
        Me.lblFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish.ForeColor = System.Drawing.Color.Firebrick
        Me.lblFinish.Location = New System.Drawing.Point(567, 43)
        Me.lblFinish.Name = "lblFinish"
        Me.lblFinish.Size = New System.Drawing.Size(217, 22)
        Me.lblFinish.TabIndex = 22
        Me.lblFinish.Text = "All"
        '
        'lblGrey
        '
        Me.lblGrey.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrey.ForeColor = System.Drawing.Color.Firebrick
        Me.lblGrey.Location = New System.Drawing.Point(567, 13)
        Me.lblGrey.Name = "lblGrey"
        Me.lblGrey.Size = New System.Drawing.Size(217, 22)
        Me.lblGrey.TabIndex = 21
        Me.lblGrey.Text = "All"
        '
        'btnFinish
        '
        Me.btnFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinish.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.btnFinish.Location = New System.Drawing.Point(491, 40)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(72, 27)
        Me.btnFinish.TabIndex = 20
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'btnGrey
        '
        Me.btnGrey.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.btnGrey.Location = New System.Drawing.Point(491, 10)
        Me.btnGrey.Name = "btnGrey"
        Me.btnGrey.Size = New System.Drawing.Size(72, 27)
        Me.btnGrey.TabIndex = 19
        Me.btnGrey.Text = "Grey"
        Me.btnGrey.UseVisualStyleBackColor = True
        '
        'gbMillSht
        '
        Me.gbMillSht.Controls.Add(Me.Label11)
        Me.gbMillSht.Controls.Add(Me.txtMillSht)
        Me.gbMillSht.Controls.Add(Me.Label10)
        Me.gbMillSht.Location = New System.Drawing.Point(187, 183)
        Me.gbMillSht.Name = "gbMillSht"
        Me.gbMillSht.Size = New System.Drawing.Size(92, 36)
        Me.gbMillSht.TabIndex = 18
        Me.gbMillSht.TabStop = False
        Me.gbMillSht.Text = "Mill"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label11.Location = New System.Drawing.Point(69, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 15)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "%"
        '
        'txtMillSht
        '
        Me.txtMillSht.BackColor = System.Drawing.Color.White
        Me.txtMillSht.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMillSht.Database = MIVOTOR.txts.DataBases.None
        Me.txtMillSht.Dates = False
        Me.txtMillSht.Decimals = 2
        Me.txtMillSht.FieldName = ""
        Me.txtMillSht.Location = New System.Drawing.Point(30, 12)
        Me.txtMillSht.Name = "txtMillSht"
        Me.txtMillSht.SetMask = Nothing
        Me.txtMillSht.SetValue = "0.00"
        Me.txtMillSht.Size = New System.Drawing.Size(37, 20)
        Me.txtMillSht.TabIndex = 15
        Me.txtMillSht.Text = "0.00"
        Me.txtMillSht.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMillSht.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtMillSht.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label10.Location = New System.Drawing.Point(0, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 15)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Sht"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbMonthwise)
        Me.GroupBox4.Controls.Add(Me.rbDatewise)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 183)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(172, 36)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Report type"
        '
        'rbMonthwise
        '
        Me.rbMonthwise.AutoSize = True
        Me.rbMonthwise.Checked = True
        Me.rbMonthwise.Location = New System.Drawing.Point(91, 15)
        Me.rbMonthwise.Name = "rbMonthwise"
        Me.rbMonthwise.Size = New System.Drawing.Size(76, 17)
        Me.rbMonthwise.TabIndex = 12
        Me.rbMonthwise.TabStop = True
        Me.rbMonthwise.Text = "Monthwise"
        Me.rbMonthwise.UseVisualStyleBackColor = True
        '
        'rbDatewise
        '
        Me.rbDatewise.AutoSize = True
        Me.rbDatewise.Location = New System.Drawing.Point(11, 15)
        Me.rbDatewise.Name = "rbDatewise"
        Me.rbDatewise.Size = New System.Drawing.Size(69, 17)
        Me.rbDatewise.TabIndex = 11
        Me.rbDatewise.Text = "Datewise"
        Me.rbDatewise.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbAmt)
        Me.GroupBox3.Controls.Add(Me.rbMeters)
        Me.GroupBox3.Controls.Add(Me.rbPcs)
        Me.GroupBox3.Location = New System.Drawing.Point(283, 183)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(153, 36)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "On"
        '
        'rbAmt
        '
        Me.rbAmt.AutoSize = True
        Me.rbAmt.Location = New System.Drawing.Point(92, 15)
        Me.rbAmt.Name = "rbAmt"
        Me.rbAmt.Size = New System.Drawing.Size(61, 17)
        Me.rbAmt.TabIndex = 13
        Me.rbAmt.Text = "Amount"
        Me.rbAmt.UseVisualStyleBackColor = True
        '
        'rbMeters
        '
        Me.rbMeters.AutoSize = True
        Me.rbMeters.Checked = True
        Me.rbMeters.Location = New System.Drawing.Point(49, 15)
        Me.rbMeters.Name = "rbMeters"
        Me.rbMeters.Size = New System.Drawing.Size(45, 17)
        Me.rbMeters.TabIndex = 12
        Me.rbMeters.TabStop = True
        Me.rbMeters.Text = "Mtrs"
        Me.rbMeters.UseVisualStyleBackColor = True
        '
        'rbPcs
        '
        Me.rbPcs.AutoSize = True
        Me.rbPcs.Location = New System.Drawing.Point(6, 15)
        Me.rbPcs.Name = "rbPcs"
        Me.rbPcs.Size = New System.Drawing.Size(43, 17)
        Me.rbPcs.TabIndex = 11
        Me.rbPcs.Text = "Pcs"
        Me.rbPcs.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtTo)
        Me.GroupBox2.Controls.Add(Me.txtFrom)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 34)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Date"
        '
        'txtTo
        '
        Me.txtTo.BackColor = System.Drawing.Color.White
        Me.txtTo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTo.Database = MIVOTOR.txts.DataBases.None
        Me.txtTo.Dates = False
        Me.txtTo.Decimals = 0
        Me.txtTo.FieldName = ""
        Me.txtTo.Location = New System.Drawing.Point(295, 10)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.SetMask = Nothing
        Me.txtTo.SetValue = ""
        Me.txtTo.Size = New System.Drawing.Size(91, 20)
        Me.txtTo.TabIndex = 8
        Me.txtTo.TextAs = MIVOTOR.txts.TxtAs.Date
        Me.txtTo.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtFrom
        '
        Me.txtFrom.BackColor = System.Drawing.Color.White
        Me.txtFrom.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFrom.Database = MIVOTOR.txts.DataBases.None
        Me.txtFrom.Dates = False
        Me.txtFrom.Decimals = 0
        Me.txtFrom.FieldName = ""
        Me.txtFrom.Location = New System.Drawing.Point(90, 10)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.SetMask = Nothing
        Me.txtFrom.SetValue = ""
        Me.txtFrom.Size = New System.Drawing.Size(91, 20)
        Me.txtFrom.TabIndex = 7
        Me.txtFrom.TextAs = MIVOTOR.txts.TxtAs.Date
        Me.txtFrom.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(234, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "To"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(24, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "From"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAllStock)
        Me.GroupBox1.Controls.Add(Me.rbMillStock)
        Me.GroupBox1.Controls.Add(Me.rbFinishStock)
        Me.GroupBox1.Controls.Add(Me.rbGreyStock)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(422, 45)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type"
        '
        'rbAllStock
        '
        Me.rbAllStock.AutoSize = True
        Me.rbAllStock.Enabled = False
        Me.rbAllStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAllStock.Location = New System.Drawing.Point(326, 19)
        Me.rbAllStock.Name = "rbAllStock"
        Me.rbAllStock.Size = New System.Drawing.Size(76, 17)
        Me.rbAllStock.TabIndex = 3
        Me.rbAllStock.Text = "All Stock"
        Me.rbAllStock.UseVisualStyleBackColor = True
        Me.rbAllStock.Visible = False
        '
        'rbMillStock
        '
        Me.rbMillStock.AutoSize = True
        Me.rbMillStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMillStock.Location = New System.Drawing.Point(233, 19)
        Me.rbMillStock.Name = "rbMillStock"
        Me.rbMillStock.Size = New System.Drawing.Size(81, 17)
        Me.rbMillStock.TabIndex = 2
        Me.rbMillStock.Text = "Mill Stock"
        Me.rbMillStock.UseVisualStyleBackColor = True
        '
        'rbFinishStock
        '
        Me.rbFinishStock.AutoSize = True
        Me.rbFinishStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbFinishStock.Location = New System.Drawing.Point(124, 19)
        Me.rbFinishStock.Name = "rbFinishStock"
        Me.rbFinishStock.Size = New System.Drawing.Size(95, 17)
        Me.rbFinishStock.TabIndex = 1
        Me.rbFinishStock.Text = "Finish Stock"
        Me.rbFinishStock.UseVisualStyleBackColor = True
        '
        'rbGreyStock
        '
        Me.rbGreyStock.AutoSize = True
        Me.rbGreyStock.Checked = True
        Me.rbGreyStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbGreyStock.Location = New System.Drawing.Point(19, 19)
        Me.rbGreyStock.Name = "rbGreyStock"
        Me.rbGreyStock.Size = New System.Drawing.Size(88, 17)
        Me.rbGreyStock.TabIndex = 0
        Me.rbGreyStock.TabStop = True
        Me.rbGreyStock.Text = "Grey Stock"
        Me.rbGreyStock.UseVisualStyleBackColor = True
        '
        'txtOpgFinAmt
        '
        Me.txtOpgFinAmt.BackColor = System.Drawing.Color.White
        Me.txtOpgFinAmt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgFinAmt.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgFinAmt.Dates = False
        Me.txtOpgFinAmt.Decimals = 2
        Me.txtOpgFinAmt.FieldName = ""
        Me.txtOpgFinAmt.Location = New System.Drawing.Point(318, 112)
        Me.txtOpgFinAmt.Name = "txtOpgFinAmt"
        Me.txtOpgFinAmt.SetMask = Nothing
        Me.txtOpgFinAmt.SetValue = "0.00"
        Me.txtOpgFinAmt.Size = New System.Drawing.Size(113, 20)
        Me.txtOpgFinAmt.TabIndex = 8
        Me.txtOpgFinAmt.Text = "0.00"
        Me.txtOpgFinAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgFinAmt.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgFinAmt.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtOpgFinMtr
        '
        Me.txtOpgFinMtr.BackColor = System.Drawing.Color.White
        Me.txtOpgFinMtr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgFinMtr.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgFinMtr.Dates = False
        Me.txtOpgFinMtr.Decimals = 3
        Me.txtOpgFinMtr.FieldName = ""
        Me.txtOpgFinMtr.Location = New System.Drawing.Point(184, 112)
        Me.txtOpgFinMtr.Name = "txtOpgFinMtr"
        Me.txtOpgFinMtr.SetMask = Nothing
        Me.txtOpgFinMtr.SetValue = "0.000"
        Me.txtOpgFinMtr.Size = New System.Drawing.Size(93, 20)
        Me.txtOpgFinMtr.TabIndex = 7
        Me.txtOpgFinMtr.Text = "0.000"
        Me.txtOpgFinMtr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgFinMtr.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgFinMtr.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtOpgFinPcs
        '
        Me.txtOpgFinPcs.BackColor = System.Drawing.Color.White
        Me.txtOpgFinPcs.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgFinPcs.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgFinPcs.Dates = False
        Me.txtOpgFinPcs.Decimals = 0
        Me.txtOpgFinPcs.FieldName = ""
        Me.txtOpgFinPcs.Location = New System.Drawing.Point(99, 112)
        Me.txtOpgFinPcs.Name = "txtOpgFinPcs"
        Me.txtOpgFinPcs.SetMask = Nothing
        Me.txtOpgFinPcs.SetValue = "0"
        Me.txtOpgFinPcs.Size = New System.Drawing.Size(49, 20)
        Me.txtOpgFinPcs.TabIndex = 6
        Me.txtOpgFinPcs.Text = "0"
        Me.txtOpgFinPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgFinPcs.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgFinPcs.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtOpgMillAmt
        '
        Me.txtOpgMillAmt.BackColor = System.Drawing.Color.White
        Me.txtOpgMillAmt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgMillAmt.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgMillAmt.Dates = False
        Me.txtOpgMillAmt.Decimals = 2
        Me.txtOpgMillAmt.FieldName = ""
        Me.txtOpgMillAmt.Location = New System.Drawing.Point(318, 85)
        Me.txtOpgMillAmt.Name = "txtOpgMillAmt"
        Me.txtOpgMillAmt.SetMask = Nothing
        Me.txtOpgMillAmt.SetValue = "0.00"
        Me.txtOpgMillAmt.Size = New System.Drawing.Size(113, 20)
        Me.txtOpgMillAmt.TabIndex = 5
        Me.txtOpgMillAmt.Text = "0.00"
        Me.txtOpgMillAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgMillAmt.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgMillAmt.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtOpgMillMtr
        '
        Me.txtOpgMillMtr.BackColor = System.Drawing.Color.White
        Me.txtOpgMillMtr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgMillMtr.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgMillMtr.Dates = False
        Me.txtOpgMillMtr.Decimals = 3
        Me.txtOpgMillMtr.FieldName = ""
        Me.txtOpgMillMtr.Location = New System.Drawing.Point(184, 85)
        Me.txtOpgMillMtr.Name = "txtOpgMillMtr"
        Me.txtOpgMillMtr.SetMask = Nothing
        Me.txtOpgMillMtr.SetValue = "0.000"
        Me.txtOpgMillMtr.Size = New System.Drawing.Size(93, 20)
        Me.txtOpgMillMtr.TabIndex = 4
        Me.txtOpgMillMtr.Text = "0.000"
        Me.txtOpgMillMtr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgMillMtr.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgMillMtr.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtOpgMillPcs
        '
        Me.txtOpgMillPcs.BackColor = System.Drawing.Color.White
        Me.txtOpgMillPcs.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgMillPcs.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgMillPcs.Dates = False
        Me.txtOpgMillPcs.Decimals = 0
        Me.txtOpgMillPcs.FieldName = ""
        Me.txtOpgMillPcs.Location = New System.Drawing.Point(99, 85)
        Me.txtOpgMillPcs.Name = "txtOpgMillPcs"
        Me.txtOpgMillPcs.SetMask = Nothing
        Me.txtOpgMillPcs.SetValue = "0"
        Me.txtOpgMillPcs.Size = New System.Drawing.Size(49, 20)
        Me.txtOpgMillPcs.TabIndex = 3
        Me.txtOpgMillPcs.Text = "0"
        Me.txtOpgMillPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgMillPcs.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgMillPcs.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label7.Location = New System.Drawing.Point(8, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 15)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Finish"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label6.Location = New System.Drawing.Point(8, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 15)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Mill"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label5.Location = New System.Drawing.Point(6, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Grey"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Green
        Me.Label4.Location = New System.Drawing.Point(8, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Opening"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RosyBrown
        Me.Label3.Location = New System.Drawing.Point(99, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Pieces"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RosyBrown
        Me.Label2.Location = New System.Drawing.Point(197, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Quantity"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.RosyBrown
        Me.Label1.Location = New System.Drawing.Point(348, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Amount"
        '
        'txtOpgGryAmt
        '
        Me.txtOpgGryAmt.BackColor = System.Drawing.Color.White
        Me.txtOpgGryAmt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgGryAmt.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgGryAmt.Dates = False
        Me.txtOpgGryAmt.Decimals = 2
        Me.txtOpgGryAmt.FieldName = ""
        Me.txtOpgGryAmt.Location = New System.Drawing.Point(318, 58)
        Me.txtOpgGryAmt.Name = "txtOpgGryAmt"
        Me.txtOpgGryAmt.SetMask = Nothing
        Me.txtOpgGryAmt.SetValue = "0.00"
        Me.txtOpgGryAmt.Size = New System.Drawing.Size(113, 20)
        Me.txtOpgGryAmt.TabIndex = 2
        Me.txtOpgGryAmt.Text = "0.00"
        Me.txtOpgGryAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgGryAmt.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgGryAmt.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtOpgGryMtr
        '
        Me.txtOpgGryMtr.BackColor = System.Drawing.Color.White
        Me.txtOpgGryMtr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgGryMtr.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgGryMtr.Dates = False
        Me.txtOpgGryMtr.Decimals = 3
        Me.txtOpgGryMtr.FieldName = ""
        Me.txtOpgGryMtr.Location = New System.Drawing.Point(184, 58)
        Me.txtOpgGryMtr.Name = "txtOpgGryMtr"
        Me.txtOpgGryMtr.SetMask = Nothing
        Me.txtOpgGryMtr.SetValue = "0.000"
        Me.txtOpgGryMtr.Size = New System.Drawing.Size(93, 20)
        Me.txtOpgGryMtr.TabIndex = 1
        Me.txtOpgGryMtr.Text = "0.000"
        Me.txtOpgGryMtr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgGryMtr.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgGryMtr.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'txtOpgGryPcs
        '
        Me.txtOpgGryPcs.BackColor = System.Drawing.Color.White
        Me.txtOpgGryPcs.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOpgGryPcs.Database = MIVOTOR.txts.DataBases.None
        Me.txtOpgGryPcs.Dates = False
        Me.txtOpgGryPcs.Decimals = 0
        Me.txtOpgGryPcs.FieldName = ""
        Me.txtOpgGryPcs.Location = New System.Drawing.Point(99, 58)
        Me.txtOpgGryPcs.Name = "txtOpgGryPcs"
        Me.txtOpgGryPcs.SetMask = Nothing
        Me.txtOpgGryPcs.SetValue = "0"
        Me.txtOpgGryPcs.Size = New System.Drawing.Size(49, 20)
        Me.txtOpgGryPcs.TabIndex = 0
        Me.txtOpgGryPcs.Text = "0"
        Me.txtOpgGryPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOpgGryPcs.TextAs = MIVOTOR.txts.TxtAs.Number
        Me.txtOpgGryPcs.TextCase = MIVOTOR.txts.TxtCasing.Normal
        '
        'lblQuality
        '
        Me.lblQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuality.ForeColor = System.Drawing.Color.Firebrick
        Me.lblQuality.Location = New System.Drawing.Point(567, 103)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(217, 22)
        Me.lblQuality.TabIndex = 27
        Me.lblQuality.Text = "All"
        '
        'btnQuality
        '
        Me.btnQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuality.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.btnQuality.Location = New System.Drawing.Point(491, 100)
        Me.btnQuality.Name = "btnQuality"
        Me.btnQuality.Size = New System.Drawing.Size(72, 27)
        Me.btnQuality.TabIndex = 26
        Me.btnQuality.Text = "Quality"
        Me.btnQuality.UseVisualStyleBackColor = True
        '
        'lblAccount
        '
        Me.lblAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccount.ForeColor = System.Drawing.Color.Firebrick
        Me.lblAccount.Location = New System.Drawing.Point(567, 236)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(217, 22)
        Me.lblAccount.TabIndex = 29
        Me.lblAccount.Text = "All"
        Me.lblAccount.Visible = False
        '
        'btnAccount
        '
        Me.btnAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.btnAccount.Location = New System.Drawing.Point(491, 233)
        Me.btnAccount.Name = "btnAccount"
        Me.btnAccount.Size = New System.Drawing.Size(72, 27)
        Me.btnAccount.TabIndex = 28
        Me.btnAccount.Text = "Account"
        Me.btnAccount.UseVisualStyleBackColor = True
        Me.btnAccount.Visible = False
        '
        'lblMill
        '
        Me.lblMill.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMill.ForeColor = System.Drawing.Color.Firebrick
        Me.lblMill.Location = New System.Drawing.Point(567, 73)
        Me.lblMill.Name = "lblMill"
        Me.lblMill.Size = New System.Drawing.Size(217, 22)
        Me.lblMill.TabIndex = 31
        Me.lblMill.Text = "All"
        '
        'btnMill
        '
        Me.btnMill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMill.ForeColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.btnMill.Location = New System.Drawing.Point(491, 70)
        Me.btnMill.Name = "btnMill"
        Me.btnMill.Size = New System.Drawing.Size(72, 27)
        Me.btnMill.TabIndex = 30
        Me.btnMill.Text = "Mill"
        Me.btnMill.UseVisualStyleBackColor = True
        '
        'chkAllCompany
        '
        Me.chkAllCompany.AutoSize = True
        Me.chkAllCompany.Location = New System.Drawing.Point(22, 236)
        Me.chkAllCompany.Name = "chkAllCompany"
        Me.chkAllCompany.Size = New System.Drawing.Size(84, 17)
        Me.chkAllCompany.TabIndex = 32
        Me.chkAllCompany.Text = "All Company"
        Me.chkAllCompany.UseVisualStyleBackColor = True
        '
        'pBar
        '
        Me.pBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBar.Location = New System.Drawing.Point(3, 3)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(553, 21)
        Me.pBar.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.SystemColors.Control
        Me.btnOk.Location = New System.Drawing.Point(562, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(180, 21)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(748, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(181, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ProgressBar1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button2, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 337)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(800, 27)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 3)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(474, 21)
        Me.ProgressBar1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.Location = New System.Drawing.Point(483, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(154, 21)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "&OK"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.Location = New System.Drawing.Point(643, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(154, 21)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "&Cancel"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'frmStockReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 364)
        Me.Controls.Add(Me.TABFinish)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStockReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stock Report"
        Me.TABFinish.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.gbMillSht.ResumeLayout(False)
        Me.gbMillSht.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TABFinish As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtOpgGryAmt As MIVOTOR.txts
    Friend WithEvents txtOpgGryMtr As MIVOTOR.txts
    Friend WithEvents txtOpgGryPcs As MIVOTOR.txts
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOpgFinAmt As MIVOTOR.txts
    Friend WithEvents txtOpgFinMtr As MIVOTOR.txts
    Friend WithEvents txtOpgFinPcs As MIVOTOR.txts
    Friend WithEvents txtOpgMillAmt As MIVOTOR.txts
    Friend WithEvents txtOpgMillMtr As MIVOTOR.txts
    Friend WithEvents txtOpgMillPcs As MIVOTOR.txts
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents rbFinishStock As System.Windows.Forms.RadioButton
    Friend WithEvents rbGreyStock As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAllStock As System.Windows.Forms.RadioButton
    Friend WithEvents rbMillStock As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTo As MIVOTOR.txts
    Friend WithEvents txtFrom As MIVOTOR.txts
    Friend WithEvents rbMeters As System.Windows.Forms.RadioButton
    Friend WithEvents rbPcs As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbMonthwise As System.Windows.Forms.RadioButton
    Friend WithEvents rbDatewise As System.Windows.Forms.RadioButton
    Friend WithEvents txtMillSht As MIVOTOR.txts
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents gbMillSht As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents rbAmt As System.Windows.Forms.RadioButton
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents btnGrey As System.Windows.Forms.Button
    Friend WithEvents lblFinish As System.Windows.Forms.Label
    Friend WithEvents lblGrey As System.Windows.Forms.Label
    Friend WithEvents GridList1 As ReportDesignerIxvezo.GridList
    Friend WithEvents lblPostName As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents btnQuality As System.Windows.Forms.Button
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents btnAccount As System.Windows.Forms.Button
    Friend WithEvents lblMill As System.Windows.Forms.Label
    Friend WithEvents btnMill As System.Windows.Forms.Button
    Friend WithEvents chkAllCompany As System.Windows.Forms.CheckBox
End Class
