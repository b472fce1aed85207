' Designer half of the aging report criteria form. InitializeComponent builds one Criteria tab
' with a From/To date pair, a three-way Condition choice, Account, Company and Schedules buttons
' each paired with a label, four day-interval boxes and a Summary check box, plus a bottom row
' with a progress bar and OK/Cancel. The fields above it are only declared here, with no starting
' values.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.String

Imports Microsoft.Office.Interop
Imports MIVOTOR.SQLHELPER
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAgeningRptAllComp90Days
    Inherits System.Windows.Forms.Form

    Dim MySqlDataAdapter As MySqlDataAdapter
    Dim Conn As MySqlConnection
    Dim coDecimalFormat As String
    Dim Services As RaldaDor.Services.Fetch
    Dim iCompanyid As Integer

    Dim _GolbalDate As String

    'Components
    Dim validate As GARRETRA.Validators.verify

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is disposed only on an explicit Dispose; when disposing is False the
            ' managed objects it holds may already be finalized.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call is in Finally so the form's own handle and controls are released even
            ' if disposing the component list throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgeningRptAllComp90Days))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblPostName = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TXT_DAY4 = New System.Windows.Forms.TextBox()
        Me.TXT_DAY3 = New System.Windows.Forms.TextBox()
        Me.TXT_DAY2 = New System.Windows.Forms.TextBox()
        Me.TXT_DAY1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbGreaterZero = New System.Windows.Forms.RadioButton()
        Me.rbAll = New System.Windows.Forms.RadioButton()
        Me.rdSmallerZero = New System.Windows.Forms.RadioButton()
        Me.lblSchedules = New System.Windows.Forms.Label()
        Me.btnSchedules = New System.Windows.Forms.Button()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.btnCompany = New System.Windows.Forms.Button()
        Me.btnAccount = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtToDate = New MIVOTOR.txts(Me.components)
        Me.txtFromDate = New MIVOTOR.txts(Me.components)
        Me.chkSummary = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GridList1 = New GridList()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(945, 462)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblPostName)
        Me.TabPage1.Controls.Add(Me.btnBack)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.chkSummary)
        Me.TabPage1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(937, 430)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Criteria"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblPostName
        '
        Me.lblPostName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPostName.ForeColor = System.Drawing.Color.Turquoise
        Me.lblPostName.Location = New System.Drawing.Point(416, 321)
        Me.lblPostName.Name = "lblPostName"
        Me.lblPostName.Size = New System.Drawing.Size(212, 22)
        Me.lblPostName.TabIndex = 3
        Me.lblPostName.Text = "Label1"
        Me.lblPostName.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.btnBack.Location = New System.Drawing.Point(634, 316)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(153, 31)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Back  [F9 OR ESC] "
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.TXT_DAY4)
        Me.Panel1.Controls.Add(Me.TXT_DAY3)
        Me.Panel1.Controls.Add(Me.TXT_DAY2)
        Me.Panel1.Controls.Add(Me.TXT_DAY1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.lblSchedules)
        Me.Panel1.Controls.Add(Me.btnSchedules)
        Me.Panel1.Controls.Add(Me.GridList1)
        Me.Panel1.Controls.Add(Me.lblCompany)
        Me.Panel1.Controls.Add(Me.lblAccount)
        Me.Panel1.Controls.Add(Me.btnCompany)
        Me.Panel1.Controls.Add(Me.btnAccount)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtToDate)
        Me.Panel1.Controls.Add(Me.txtFromDate)
        Me.Panel1.Location = New System.Drawing.Point(17, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(912, 369)
        Me.Panel1.TabIndex = 0
        '
        'TXT_DAY4
        '
        Me.TXT_DAY4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DAY4.Location = New System.Drawing.Point(68, 310)
        Me.TXT_DAY4.Name = "TXT_DAY4"
        Me.TXT_DAY4.Size = New System.Drawing.Size(106, 23)
        Me.TXT_DAY4.TabIndex = 53
        Me.TXT_DAY4.Text = "0"
        Me.TXT_DAY4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXT_DAY3
        '
        Me.TXT_DAY3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DAY3.Location = New System.Drawing.Point(68, 284)
        Me.TXT_DAY3.Name = "TXT_DAY3"
        Me.TXT_DAY3.Size = New System.Drawing.Size(106, 23)
        Me.TXT_DAY3.TabIndex = 52
        Me.TXT_DAY3.Text = "0"
        Me.TXT_DAY3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXT_DAY2
        '
        Me.TXT_DAY2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DAY2.Location = New System.Drawing.Point(68, 259)
        Me.TXT_DAY2.Name = "TXT_DAY2"
        Me.TXT_DAY2.Size = New System.Drawing.Size(106, 23)
        Me.TXT_DAY2.TabIndex = 52
        Me.TXT_DAY2.Text = "0"
        Me.TXT_DAY2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TXT_DAY1
        '
        Me.TXT_DAY1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DAY1.Location = New System.Drawing.Point(68, 234)
        Me.TXT_DAY1.Name = "TXT_DAY1"
        Me.TXT_DAY1.Size = New System.Drawing.Size(106, 23)
        Me.TXT_DAY1.TabIndex = 52
        Me.TXT_DAY1.Text = "180"
        Me.TXT_DAY1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(65, 216)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "DAY INTERVALS:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbGreaterZero)
        Me.GroupBox1.Controls.Add(Me.rbAll)
        Me.GroupBox1.Controls.Add(Me.rdSmallerZero)
        Me.GroupBox1.Location = New System.Drawing.Point(68, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 37)
        Me.GroupBox1.TabIndex = 50
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Condition"
        '
        'rbGreaterZero
        '
        Me.rbGreaterZero.AutoSize = True
        Me.rbGreaterZero.Location = New System.Drawing.Point(15, 15)
        Me.rbGreaterZero.Name = "rbGreaterZero"
        Me.rbGreaterZero.Size = New System.Drawing.Size(42, 17)
        Me.rbGreaterZero.TabIndex = 49
        Me.rbGreaterZero.Text = "> 0"
        Me.rbGreaterZero.UseVisualStyleBackColor = True
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Checked = True
        Me.rbAll.Location = New System.Drawing.Point(120, 14)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(36, 17)
        Me.rbAll.TabIndex = 47
        Me.rbAll.TabStop = True
        Me.rbAll.Text = "All"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'rdSmallerZero
        '
        Me.rdSmallerZero.AutoSize = True
        Me.rdSmallerZero.Location = New System.Drawing.Point(72, 15)
        Me.rdSmallerZero.Name = "rdSmallerZero"
        Me.rdSmallerZero.Size = New System.Drawing.Size(42, 17)
        Me.rdSmallerZero.TabIndex = 48
        Me.rdSmallerZero.Text = "< 0"
        Me.rdSmallerZero.UseVisualStyleBackColor = True
        '
        'lblSchedules
        '
        Me.lblSchedules.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSchedules.ForeColor = System.Drawing.Color.Red
        Me.lblSchedules.Location = New System.Drawing.Point(224, 172)
        Me.lblSchedules.Name = "lblSchedules"
        Me.lblSchedules.Size = New System.Drawing.Size(419, 20)
        Me.lblSchedules.TabIndex = 46
        Me.lblSchedules.Text = "All"
        '
        'btnSchedules
        '
        Me.btnSchedules.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedules.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnSchedules.Location = New System.Drawing.Point(67, 167)
        Me.btnSchedules.Name = "btnSchedules"
        Me.btnSchedules.Size = New System.Drawing.Size(142, 33)
        Me.btnSchedules.TabIndex = 45
        Me.btnSchedules.Text = "Schedules"
        Me.btnSchedules.UseVisualStyleBackColor = True
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.Red
        Me.lblCompany.Location = New System.Drawing.Point(223, 131)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(419, 20)
        Me.lblCompany.TabIndex = 44
        Me.lblCompany.Text = "All"
        '
        'lblAccount
        '
        Me.lblAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccount.ForeColor = System.Drawing.Color.Red
        Me.lblAccount.Location = New System.Drawing.Point(225, 83)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(419, 22)
        Me.lblAccount.TabIndex = 43
        Me.lblAccount.Text = "All"
        '
        'btnCompany
        '
        Me.btnCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompany.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnCompany.Location = New System.Drawing.Point(66, 126)
        Me.btnCompany.Name = "btnCompany"
        Me.btnCompany.Size = New System.Drawing.Size(142, 33)
        Me.btnCompany.TabIndex = 42
        Me.btnCompany.Text = "Company"
        Me.btnCompany.UseVisualStyleBackColor = True
        '
        'btnAccount
        '
        Me.btnAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccount.ForeColor = System.Drawing.Color.ForestGreen
        Me.btnAccount.Location = New System.Drawing.Point(66, 83)
        Me.btnAccount.Name = "btnAccount"
        Me.btnAccount.Size = New System.Drawing.Size(142, 33)
        Me.btnAccount.TabIndex = 41
        Me.btnAccount.Text = "Account"
        Me.btnAccount.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(250, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "To"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(74, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "From"
        '
        'txtToDate
        '
        Me.txtToDate.BackColor = System.Drawing.Color.White
        Me.txtToDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtToDate.Database = MIVOTOR.txts.DataBases.None
        Me.txtToDate.Dates = False
        Me.txtToDate.Decimals = 0
        Me.txtToDate.FieldName = ""
        Me.txtToDate.Location = New System.Drawing.Point(278, 13)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.SetMask = Nothing
        Me.txtToDate.SetValue = ""
        Me.txtToDate.Size = New System.Drawing.Size(102, 21)
        Me.txtToDate.TabIndex = 9
        Me.txtToDate.TextAs = MIVOTOR.txts.TxtAs.Date
        Me.txtToDate.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'txtFromDate
        '
        Me.txtFromDate.BackColor = System.Drawing.Color.White
        Me.txtFromDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFromDate.Database = MIVOTOR.txts.DataBases.None
        Me.txtFromDate.Dates = False
        Me.txtFromDate.Decimals = 0
        Me.txtFromDate.FieldName = ""
        Me.txtFromDate.Location = New System.Drawing.Point(129, 14)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.SetMask = Nothing
        Me.txtFromDate.SetValue = ""
        Me.txtFromDate.Size = New System.Drawing.Size(106, 21)
        Me.txtFromDate.TabIndex = 8
        Me.txtFromDate.TextAs = MIVOTOR.txts.TxtAs.Date
        Me.txtFromDate.TextCase = MIVOTOR.txts.TxtCasing.None
        '
        'chkSummary
        '
        Me.chkSummary.AutoSize = True
        Me.chkSummary.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSummary.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkSummary.Location = New System.Drawing.Point(419, 12)
        Me.chkSummary.Name = "chkSummary"
        Me.chkSummary.Size = New System.Drawing.Size(87, 20)
        Me.chkSummary.TabIndex = 44
        Me.chkSummary.Text = "Summary"
        Me.chkSummary.UseVisualStyleBackColor = True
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 435)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(945, 27)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'pBar
        '
        Me.pBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBar.Location = New System.Drawing.Point(3, 3)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(561, 21)
        Me.pBar.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.SystemColors.Control
        Me.btnOk.Location = New System.Drawing.Point(570, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(180, 21)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(759, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(181, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'GridList1
        '
        Me.GridList1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridList1.Location = New System.Drawing.Point(549, 77)
        Me.GridList1.Name = "GridList1"
        Me.GridList1.Size = New System.Drawing.Size(344, 190)
        Me.GridList1.TabIndex = 43
        Me.GridList1.Visible = False
        '
        'frmAgeningRptAllComp90Days
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(945, 462)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAgeningRptAllComp90Days"
        Me.Text = "Agening Report"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    ''' <summary>
    ''' The designer sets this to hidden, so it is not shown unless code sets Visible.
    ''' </summary>
    Friend WithEvents GridList1 As GridList
    ''' <summary>
    ''' Both start hidden. The form sets KeyPreview True, so form-level key events see F9 or ESC
    ''' before the focused control does.
    ''' </summary>
    Friend WithEvents lblPostName As Label
    Friend WithEvents btnBack As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkSummary As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    ''' <summary>
    ''' Both date boxes use TextAs Date and start with an empty SetValue.
    ''' </summary>
    Friend WithEvents txtToDate As MIVOTOR.txts
    Friend WithEvents txtFromDate As MIVOTOR.txts
    Friend WithEvents btnCompany As Button
    Friend WithEvents btnAccount As Button
    ''' <summary>
    ''' Each selection label starts with the text "All".
    ''' </summary>
    Friend WithEvents lblCompany As Label
    Friend WithEvents lblAccount As Label
    ''' <summary>
    ''' The columns split 60/20/20 percent. At a width of 945 the first column is 567, and with
    ''' 3-pixel margins on each side the progress bar gets 561.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pBar As ProgressBar
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblSchedules As Label
    Friend WithEvents btnSchedules As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbGreaterZero As RadioButton
    Friend WithEvents rdSmallerZero As RadioButton
    ''' <summary>
    ''' All three buttons share GroupBox1, so they are mutually exclusive. rbAll starts checked.
    ''' </summary>
    Friend WithEvents rbAll As RadioButton
    ''' <summary>
    ''' The four day boxes are plain TextBox controls, so their Text is free-form. The designer
    ''' starts DAY1 at "180" and the others at "0".
    ''' </summary>
    Friend WithEvents TXT_DAY1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TXT_DAY3 As TextBox
    Friend WithEvents TXT_DAY2 As TextBox
    Friend WithEvents TXT_DAY4 As TextBox
End Class
