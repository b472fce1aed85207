' Collects report parameters for one company and report in a form that first checks the user's
' reports privilege. A single MySQL connection is opened in the constructor and used by the
' privilege check and the decimal-count lookup. Callers must construct the form with a database
' name and then call LoadMe. LoadMe either refuses access, closing the connection and services, or
' stores the company, report and date, loads the report headings and shows the form as an MDI
' child. Closing the form disposes the services and closes the connection.
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReportDesign
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not from the finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is always disposed even if a component throws.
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkSummary = New System.Windows.Forms.CheckBox()
        Me.GridList2 = New GridList()
        Me.lblPostName = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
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
        Me.TabControl1.Size = New System.Drawing.Size(933, 441)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GridList2)
        Me.TabPage1.Controls.Add(Me.lblPostName)
        Me.TabPage1.Controls.Add(Me.btnBack)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.chkSummary)
        Me.TabPage1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(925, 409)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Criteria"
        Me.TabPage1.UseVisualStyleBackColor = True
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
        'GridList2
        '
        Me.GridList2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridList2.Location = New System.Drawing.Point(415, 67)
        Me.GridList2.Name = "GridList2"
        Me.GridList2.Size = New System.Drawing.Size(344, 190)
        Me.GridList2.TabIndex = 43
        Me.GridList2.Visible = False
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
        Me.Panel1.Location = New System.Drawing.Point(17, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(369, 385)
        Me.Panel1.TabIndex = 0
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 441)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(933, 27)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'frmReportDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 468)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportDesign"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmReportDesign"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Created and laid out in InitializeComponent; GridList2, lblPostName and btnBack start
    ''' hidden, and the bottom strip splits 60/20/20 percent between the progress bar, OK and
    ''' Cancel.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblPostName As System.Windows.Forms.Label
    Friend WithEvents GridList2 As GridList
    Friend WithEvents chkSummary As System.Windows.Forms.CheckBox

#Region " Variables & Instanciations "

    ''' <summary>
    ''' Supplies the database prefix, the connection string and the company's decimal count; it is
    ''' disposed either on refused access in LoadMe or in FormClosed.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch

    ''' <summary>
    ''' Shared by every database call in this form, so it must stay open between the constructor and
    ''' FormClosed.
    ''' </summary>
    Private conn As MySqlConnection
    Private coDecimalFormat As String

    Public lMonthly As Boolean = False

    Private oZoomReport As SlReport
    Private oSelectedZoom As SlReport

    ''' <summary>
    ''' Each name in these declarations gets its own New instance, so the two labels or combo boxes
    ''' on a line are separate controls.
    ''' </summary>
    Private lblGrpOn1, lblGrpOn2 As New Label
    Private cmbGrpOn1, cmbGrpOn2 As New ComboBox
    Private lblGrp1, lblGrp2 As New Label

    Private tabHeights As Integer = 35
    Private dTable As New DataTable
    Private FrmHeight As Integer = 0

    Private iCtr As Integer = 0
    Private iGrp As Integer = 0
    Private dtname As String
    Private lFlag As Boolean = False
    Private iCompanyid As Integer
    Private irepid As Integer
    Private sRepName As String
    Private _GolbalDate As String = ""
    Private dPerc As Double = 0
    Private cLike As String = ""
    Private nContSum As Decimal = 0D
    Private lCurrComp As Boolean = True
    Private Hieghts As Integer = 1
    Private GroupChar As Integer = 135
    Private PrintLineGrp1 As Boolean = True
    Private PrintGrp1Type As String = "B"
    Private PrintGrp2Type As String = "B"
    Private sel As String = ""
    Private dtData As New DataTable
    Private lMenu As Boolean = True

    Private lComp As Boolean = True
    Private dbprefix As String = ""

#End Region

    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        dtname = databaseName
        ' Default used until LoadMe replaces it with the company's own setting.
        coDecimalFormat = "0.00"
        ' Services must be created first because the prefix and connection string are both read
        ' from it.
        Services = New RaldaDor.Services.Fetch(databaseName)
        dbprefix = Services.GetDBPrefix
        conn = New MySqlConnection(Services.GetConnectionString)
        ' The connection stays open for the life of the form and is closed either when access is
        ' refused or when the form closes.
        conn.Open()
    End Sub

    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal golbalUser As String)

        ' The privilege check runs before any field is set or the form is shown.
        Using objPriv As New GARRETRA.Users.Privileges
            ' The check runs on the form's own connection, so it depends on the constructor having
            ' opened it.
            If objPriv.GetStandardPrivilege(golbalUser, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.XReports, conn) = False Then
                'No Access
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Close here because the form is never shown, so FormClosed will not run to close
                ' the connection.
                conn.Close()
                Services.Dispose()
                Return
            End If
        End Using

        iCompanyid = pCompanyid
        irepid = prepid
        ' Set before Show so the form opens inside the main window.
        Me.MdiParent = parent
        Me.Text = "Report Parameters"
        _GolbalDate = GolbalDate
        ' Builds the format from the company's decimal count, as "0." followed by that many zeros.
        ' For example, 3 decimals gives "0.000".
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")
        ' Called only after the company, report id, date and decimal format have been stored.
        LoadRepHeads()

        Me.Show()
    End Sub

    Private Sub frmReportDesign_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Services.Dispose()
            ' Disposes the form's components and base form from inside the close handler;
            ' SuppressFinalize then skips finalization for this instance.
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            ' The error is shown rather than rethrown, so the Finally block still runs and the
            ' form finishes closing.
            MessageBox.Show(ex.Message, "Closng Time Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' In Finally so the connection is closed even when disposal throws.
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

End Class
