<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInterestRpts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInterestRpts))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtTDSPercentege = New MIVOTOR.txts(Me.components)
        Me.lblTDSPercentege = New System.Windows.Forms.Label()
        Me.txtAboveTDSAmount = New MIVOTOR.txts(Me.components)
        Me.lblAboveTDSAmount = New System.Windows.Forms.Label()
        Me.cboReportType = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnCompany = New System.Windows.Forms.Button()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.btnSchedule = New System.Windows.Forms.Button()
        Me.lblSchedule = New System.Windows.Forms.Label()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.btnAccount = New System.Windows.Forms.Button()
        Me.chkCrDr = New System.Windows.Forms.CheckBox()
        Me.chkSinglePage = New System.Windows.Forms.CheckBox()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRate = New MIVOTOR.txts(Me.components)
        Me.txtFromDate = New MIVOTOR.txts(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSidesDays = New MIVOTOR.txts(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtIntrDays = New MIVOTOR.txts(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbFilter = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtToDate = New MIVOTOR.txts(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbPartywise = New System.Windows.Forms.RadioButton()
        Me.rbProduct = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbYes = New System.Windows.Forms.RadioButton()
        Me.rbNo = New System.Windows.Forms.RadioButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.GridList1 = New ReportDesignerIxvezo.GridList()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pBar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOk, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 486)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(915, 27)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'pBar
        '
        Me.pBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBar.Location = New System.Drawing.Point(3, 3)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(543, 21)
        Me.pBar.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.SystemColors.Control
        Me.btnOk.Location = New System.Drawing.Point(552, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(127, 21)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(735, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(127, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnBack)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(907, 460)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Criteria"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.btnBack.Location = New System.Drawing.Point(6, 423)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(153, 31)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "Back  [F9 OR ESC] "
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtTDSPercentege)
        Me.Panel1.Controls.Add(Me.lblTDSPercentege)
        Me.Panel1.Controls.Add(Me.txtAboveTDSAmount)
        Me.Panel1.Controls.Add(Me.lblAboveTDSAmount)
        Me.Panel1.Controls.Add(Me.cboReportType)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.GridList1)
        Me.Panel1.Controls.Add(Me.btnCompany)
        Me.Panel1.Controls.Add(Me.lblCompany)
        Me.Panel1.Controls.Add(Me.btnSchedule)
        Me.Panel1.Controls.Add(Me.lblSchedule)
        Me.Panel1.Controls.Add(Me.lblAccount)
        Me.Panel1.Controls.Add(Me.btnAccount)
        Me.Panel1.Controls.Add(Me.chkCrDr)
        Me.Panel1.Controls.Add(Me.chkSinglePage)
        Me.Panel1.Controls.Add(Me.cmbType)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtRate)
        Me.Panel1.Controls.Add(Me.txtFromDate)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtSidesDays)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtIntrDays)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbFilter)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtToDate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.ForeColor = System.Drawing.Color.Indigo
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(904, 417)
        Me.Panel1.TabIndex = 45
        '
        'txtTDSPercentege
        '
        Me.txtTDSPercentege.BackColor = System.Drawing.Color.White
        Me.txtTDSPercentege.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTDSPercentege.Database = MIVOTOR.txts.DataBases.MySql
        Me.txtTDSPercentege.Dates = False
        Me.txtTDSPercentege.Decimals = 2
        Me.txtTDSPercentege.FieldName = ""
        Me.txtTDSPercentege.Location = New System.Drawing.Point(444, 145)
        Me.txtTDSPercentege.Name = "txtTDSPercentege"
        Me.txtTDSPercentege.SetMask = Nothing
        Me.txtTDSPercentege.SetValue = "10.00"
        Me.txtTDSPercentege.Size = New System.Drawing.Size(78, 21)
        Me.txtTDSPercentege.TabIndex = 54
        Me.txtTDSPercentege.Text = "10.00"
        Me.txtTDSPercentege.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTDSPercentege.TextAs = MIVOTOR.txts.TxtAs.Decimals
        Me.txtTDSPercentege.TextCase = MIVOTOR.txts.TxtCasing.UpperCase
        '
        'lblTDSPercentege
        '
        Me.lblTDSPercentege.AutoSize = True
        Me.lblTDSPercentege.Location = New System.Drawing.Point(300, 146)
        Me.lblTDSPercentege.Name = "lblTDSPercentege"
        Me.lblTDSPercentege.Size = New System.Drawing.Size(43, 16)
        Me.lblTDSPercentege.TabIndex = 55
        Me.lblTDSPercentege.Text = "TDS %"
        '
        'txtAboveTDSAmount
        '
        Me.txtAboveTDSAmount.BackColor = System.Drawing.Color.White
        Me.txtAboveTDSAmount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAboveTDSAmount.Database = MIVOTOR.txts.DataBases.MySql
        Me.txtAboveTDSAmount.Dates = False
        Me.txtAboveTDSAmount.Decimals = 2
        Me.txtAboveTDSAmount.FieldName = ""
        Me.txtAboveTDSAmount.Location = New System.Drawing.Point(444, 119)
        Me.txtAboveTDSAmount.Name = "txtAboveTDSAmount"
        Me.txtAboveTDSAmount.SetMask = Nothing
        Me.txtAboveTDSAmount.SetValue = "5000.00"
        Me.txtAboveTDSAmount.Size = New System.Drawing.Size(78, 21)
        Me.txtAboveTDSAmount.TabIndex = 52
        Me.txtAboveTDSAmount.Text = "5000.00"
        Me.txtAboveTDSAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAboveTDSAmount.TextAs = MIVOTOR.txts.TxtAs.Decimals
        Me.txtAboveTDSAmount.TextCase = MIVOTOR.txts.TxtCasing.UpperCase
        '
        'lblAboveTDSAmount
        '
        Me.lblAboveTDSAmount.AutoSize = True
        Me.lblAboveTDSAmount.Location = New System.Drawing.Point(300, 120)
        Me.lblAboveTDSAmount.Name = "lblAboveTDSAmount"
        Me.lblAboveTDSAmount.Size = New System.Drawing.Size(120, 16)
        Me.lblAboveTDSAmount.TabIndex = 53
        Me.lblAboveTDSAmount.Text = "Above TDS Amount"
        '
        'cboReportType
        '
        Me.cboReportType.Items.AddRange(New Object() {"Detail", "Summary"})
        Me.cboReportType.Location = New System.Drawing.Point(467, 17)
        Me.cboReportType.Name = "cboReportType"
        Me.cboReportType.Size = New System.Drawing.Size(97, 24)
        Me.cboReportType.TabIndex = 50
        Me.cboReportType.Text = "Detail"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(411, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 16)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Report"
        '
        'btnCompany
        '
        Me.btnCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompany.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnCompany.Location = New System.Drawing.Point(23, 255)
        Me.btnCompany.Name = "btnCompany"
        Me.btnCompany.Size = New System.Drawing.Size(89, 33)
        Me.btnCompany.TabIndex = 10
        Me.btnCompany.Text = "Company"
        Me.btnCompany.UseVisualStyleBackColor = True
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.Red
        Me.lblCompany.Location = New System.Drawing.Point(118, 262)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(397, 22)
        Me.lblCompany.TabIndex = 48
        Me.lblCompany.Text = "All"
        '
        'btnSchedule
        '
        Me.btnSchedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnSchedule.Location = New System.Drawing.Point(23, 216)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(89, 33)
        Me.btnSchedule.TabIndex = 9
        Me.btnSchedule.Text = "Schedule"
        Me.btnSchedule.UseVisualStyleBackColor = True
        '
        'lblSchedule
        '
        Me.lblSchedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSchedule.ForeColor = System.Drawing.Color.Red
        Me.lblSchedule.Location = New System.Drawing.Point(118, 223)
        Me.lblSchedule.Name = "lblSchedule"
        Me.lblSchedule.Size = New System.Drawing.Size(397, 22)
        Me.lblSchedule.TabIndex = 46
        Me.lblSchedule.Text = "All"
        '
        'lblAccount
        '
        Me.lblAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccount.ForeColor = System.Drawing.Color.Red
        Me.lblAccount.Location = New System.Drawing.Point(118, 184)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(397, 22)
        Me.lblAccount.TabIndex = 44
        Me.lblAccount.Text = "All"
        '
        'btnAccount
        '
        Me.btnAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccount.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnAccount.Location = New System.Drawing.Point(23, 177)
        Me.btnAccount.Name = "btnAccount"
        Me.btnAccount.Size = New System.Drawing.Size(89, 33)
        Me.btnAccount.TabIndex = 8
        Me.btnAccount.Text = "Account"
        Me.btnAccount.UseVisualStyleBackColor = True
        '
        'chkCrDr
        '
        Me.chkCrDr.Location = New System.Drawing.Point(303, 61)
        Me.chkCrDr.Name = "chkCrDr"
        Me.chkCrDr.Size = New System.Drawing.Size(126, 17)
        Me.chkCrDr.TabIndex = 6
        Me.chkCrDr.Text = "Credit / Debit"
        Me.chkCrDr.UseVisualStyleBackColor = True
        '
        'chkSinglePage
        '
        Me.chkSinglePage.Location = New System.Drawing.Point(303, 90)
        Me.chkSinglePage.Name = "chkSinglePage"
        Me.chkSinglePage.Size = New System.Drawing.Size(105, 20)
        Me.chkSinglePage.TabIndex = 7
        Me.chkSinglePage.Text = "Single Page"
        Me.chkSinglePage.UseVisualStyleBackColor = True
        '
        'cmbType
        '
        Me.cmbType.Items.AddRange(New Object() {"WHOLE", "TALLIED", "PENDING"})
        Me.cmbType.Location = New System.Drawing.Point(638, 16)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(121, 24)
        Me.cmbType.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(582, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Type"
        '
        'txtRate
        '
        Me.txtRate.BackColor = System.Drawing.Color.White
        Me.txtRate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRate.Database = MIVOTOR.txts.DataBases.MySql
        Me.txtRate.Dates = False
        Me.txtRate.Decimals = 2
        Me.txtRate.FieldName = ""
        Me.txtRate.Location = New System.Drawing.Point(162, 89)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.SetMask = Nothing
        Me.txtRate.SetValue = "0.00"
        Me.txtRate.Size = New System.Drawing.Size(78, 21)
        Me.txtRate.TabIndex = 3
        Me.txtRate.Text = "0.00"
        Me.txtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRate.TextAs = MIVOTOR.txts.TxtAs.Decimals
        Me.txtRate.TextCase = MIVOTOR.txts.TxtCasing.UpperCase
        '
        'txtFromDate
        '
        Me.txtFromDate.BackColor = System.Drawing.Color.White
        Me.txtFromDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFromDate.Database = MIVOTOR.txts.DataBases.MySql
        Me.txtFromDate.Dates = False
        Me.txtFromDate.Decimals = 0
        Me.txtFromDate.FieldName = ""
        Me.txtFromDate.Location = New System.Drawing.Point(59, 16)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.SetMask = Nothing
        Me.txtFromDate.SetValue = ""
        Me.txtFromDate.Size = New System.Drawing.Size(120, 21)
        Me.txtFromDate.TabIndex = 0
        Me.txtFromDate.TextAs = MIVOTOR.txts.TxtAs.mDate
        Me.txtFromDate.TextCase = MIVOTOR.txts.TxtCasing.UpperCase
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Sides Days"
        '
        'txtSidesDays
        '
        Me.txtSidesDays.BackColor = System.Drawing.Color.White
        Me.txtSidesDays.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSidesDays.Database = MIVOTOR.txts.DataBases.MySql
        Me.txtSidesDays.Dates = False
        Me.txtSidesDays.Decimals = 0
        Me.txtSidesDays.FieldName = ""
        Me.txtSidesDays.Location = New System.Drawing.Point(163, 141)
        Me.txtSidesDays.Name = "txtSidesDays"
        Me.txtSidesDays.SetMask = Nothing
        Me.txtSidesDays.SetValue = "0"
        Me.txtSidesDays.Size = New System.Drawing.Size(76, 21)
        Me.txtSidesDays.TabIndex = 5
        Me.txtSidesDays.Text = "0"
        Me.txtSidesDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSidesDays.TextAs = MIVOTOR.txts.TxtAs.Decimals
        Me.txtSidesDays.TextCase = MIVOTOR.txts.TxtCasing.UpperCase
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Intr. Days of Year"
        '
        'txtIntrDays
        '
        Me.txtIntrDays.BackColor = System.Drawing.Color.White
        Me.txtIntrDays.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtIntrDays.Database = MIVOTOR.txts.DataBases.MySql
        Me.txtIntrDays.Dates = False
        Me.txtIntrDays.Decimals = 0
        Me.txtIntrDays.FieldName = ""
        Me.txtIntrDays.Location = New System.Drawing.Point(162, 115)
        Me.txtIntrDays.Name = "txtIntrDays"
        Me.txtIntrDays.SetMask = Nothing
        Me.txtIntrDays.SetValue = "0"
        Me.txtIntrDays.Size = New System.Drawing.Size(78, 21)
        Me.txtIntrDays.TabIndex = 4
        Me.txtIntrDays.Text = "0"
        Me.txtIntrDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIntrDays.TextAs = MIVOTOR.txts.TxtAs.Decimals
        Me.txtIntrDays.TextCase = MIVOTOR.txts.TxtCasing.UpperCase
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Intr. Rate"
        '
        'cmbFilter
        '
        Me.cmbFilter.FormattingEnabled = True
        Me.cmbFilter.Location = New System.Drawing.Point(638, 47)
        Me.cmbFilter.Name = "cmbFilter"
        Me.cmbFilter.Size = New System.Drawing.Size(121, 24)
        Me.cmbFilter.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(581, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Filter"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(240, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "To"
        '
        'txtToDate
        '
        Me.txtToDate.BackColor = System.Drawing.Color.White
        Me.txtToDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtToDate.Database = MIVOTOR.txts.DataBases.MySql
        Me.txtToDate.Dates = False
        Me.txtToDate.Decimals = 0
        Me.txtToDate.FieldName = ""
        Me.txtToDate.Location = New System.Drawing.Point(302, 16)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.SetMask = Nothing
        Me.txtToDate.SetValue = ""
        Me.txtToDate.Size = New System.Drawing.Size(102, 21)
        Me.txtToDate.TabIndex = 1
        Me.txtToDate.TextAs = MIVOTOR.txts.TxtAs.mDate
        Me.txtToDate.TextCase = MIVOTOR.txts.TxtCasing.UpperCase
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "From"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbPartywise)
        Me.GroupBox2.Controls.Add(Me.rbProduct)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 45)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(177, 38)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Interset On"
        '
        'rbPartywise
        '
        Me.rbPartywise.AutoSize = True
        Me.rbPartywise.Checked = True
        Me.rbPartywise.Location = New System.Drawing.Point(6, 15)
        Me.rbPartywise.Name = "rbPartywise"
        Me.rbPartywise.Size = New System.Drawing.Size(68, 20)
        Me.rbPartywise.TabIndex = 0
        Me.rbPartywise.TabStop = True
        Me.rbPartywise.Text = "Simple"
        Me.rbPartywise.UseVisualStyleBackColor = True
        '
        'rbProduct
        '
        Me.rbProduct.AutoSize = True
        Me.rbProduct.Location = New System.Drawing.Point(99, 15)
        Me.rbProduct.Name = "rbProduct"
        Me.rbProduct.Size = New System.Drawing.Size(75, 20)
        Me.rbProduct.TabIndex = 1
        Me.rbProduct.Text = "Product"
        Me.rbProduct.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbYes)
        Me.GroupBox3.Controls.Add(Me.rbNo)
        Me.GroupBox3.Location = New System.Drawing.Point(560, 88)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(143, 43)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Side days Count"
        '
        'rbYes
        '
        Me.rbYes.AutoSize = True
        Me.rbYes.Checked = True
        Me.rbYes.Location = New System.Drawing.Point(6, 15)
        Me.rbYes.Name = "rbYes"
        Me.rbYes.Size = New System.Drawing.Size(47, 20)
        Me.rbYes.TabIndex = 2
        Me.rbYes.TabStop = True
        Me.rbYes.Text = "Yes"
        Me.rbYes.UseVisualStyleBackColor = True
        '
        'rbNo
        '
        Me.rbNo.AutoSize = True
        Me.rbNo.Location = New System.Drawing.Point(90, 17)
        Me.rbNo.Name = "rbNo"
        Me.rbNo.Size = New System.Drawing.Size(40, 20)
        Me.rbNo.TabIndex = 1
        Me.rbNo.Text = "No"
        Me.rbNo.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(915, 486)
        Me.TabControl1.TabIndex = 1
        '
        'GridList1
        '
        Me.GridList1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridList1.Location = New System.Drawing.Point(362, 177)
        Me.GridList1.Name = "GridList1"
        Me.GridList1.Size = New System.Drawing.Size(155, 93)
        Me.GridList1.TabIndex = 49
        Me.GridList1.Visible = False
        '
        'frmInterestRpts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(915, 513)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInterestRpts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Interest Report"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents GridList1 As ReportDesignerIxvezo.GridList
    Friend WithEvents btnCompany As System.Windows.Forms.Button
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents btnSchedule As System.Windows.Forms.Button
    Friend WithEvents lblSchedule As System.Windows.Forms.Label
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents btnAccount As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbYes As System.Windows.Forms.RadioButton
    Friend WithEvents rbNo As System.Windows.Forms.RadioButton
    Friend WithEvents chkSinglePage As System.Windows.Forms.CheckBox
    Friend WithEvents chkCrDr As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbPartywise As System.Windows.Forms.RadioButton
    Friend WithEvents rbProduct As System.Windows.Forms.RadioButton
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSidesDays As MIVOTOR.txts
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtIntrDays As MIVOTOR.txts
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRate As MIVOTOR.txts
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtToDate As MIVOTOR.txts
    Friend WithEvents txtFromDate As MIVOTOR.txts
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboReportType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTDSPercentege As MIVOTOR.txts
    Friend WithEvents lblTDSPercentege As System.Windows.Forms.Label
    Friend WithEvents txtAboveTDSAmount As MIVOTOR.txts
    Friend WithEvents lblAboveTDSAmount As System.Windows.Forms.Label
End Class
