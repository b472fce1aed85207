Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' The frame shared by the import windows of the Data menu that have no designer of their own
''' (masters and purchase transactions from Excel, DOS entries): a source file, Load to read it
''' into the grid with a STATUS per row, and Save to write the rows whose STATUS is OK.
''' </summary>
Public MustInherit Class DataImportWindow
    Inherits System.Windows.Forms.Form

    Protected Const STATUS_OK As String = "OK"
    Protected services As RaldaDor.Services.Fetch
    Protected mysql_conn As MySqlConnection
    Protected WithEvents TXT_PATH As TextBox
    Protected WithEvents BTN_BROWSE As Button
    Protected WithEvents BTN_LOAD As Button
    Protected WithEvents BTN_SAVE As Button
    Protected WithEvents BTN_CLOSE As Button
    Protected WithEvents GRD As DataGridView
    ' Windows place their own choices (structure, company, book) here, before the buttons.
    Protected PNL_OPTIONS As FlowLayoutPanel
    Protected LBL_MSG As Label

    Protected Sub New(ByVal databasename As String, ByVal formName As String)
        Me.Name = formName
        PNL_OPTIONS = New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34, .WrapContents = False}
        TXT_PATH = New TextBox With {.Width = 300, .ReadOnly = True}
        BTN_BROWSE = New Button With {.Text = "...", .Width = 30}
        BTN_LOAD = New Button With {.Text = "&Load [F5]", .Width = 85, .Enabled = False}
        BTN_SAVE = New Button With {.Text = "&Save", .Width = 85, .Enabled = False}
        BTN_CLOSE = New Button With {.Text = "&Close [F9]", .Width = 85}
        LBL_MSG = New Label With {.Dock = DockStyle.Bottom, .Height = 20}
        GRD = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .ReadOnly = True}
        Me.Controls.Add(GRD)
        Me.Controls.Add(LBL_MSG)
        Me.Controls.Add(PNL_OPTIONS)
        Me.ClientSize = New Size(900, 500)
        Me.KeyPreview = True
        services = New RaldaDor.Services.Fetch(databasename)
        mysql_conn = New MySqlConnection(services.GetConnectionString)
        mysql_conn.Open()
    End Sub

    Protected MustOverride ReadOnly Property WindowTitle As String
    ' The filter of the file dialog, e.g. "Excel 97-2003 Workbook (*.xls)|*.xls".
    Protected MustOverride ReadOnly Property FileFilter As String
    ' Reads the file into a table with a STATUS column; errors are thrown to the caller.
    Protected MustOverride Function LoadRows(ByVal path As String) As DataTable
    ' Writes the rows whose STATUS is OK and returns how many were written.
    Protected MustOverride Function SaveRows(ByVal rows As DataTable) As Integer

    Public Sub xShow(ByVal parent As Form)
        PNL_OPTIONS.Controls.AddRange(New Control() {TXT_PATH, BTN_BROWSE, BTN_LOAD, BTN_SAVE, BTN_CLOSE})
        Me.MdiParent = parent
        Me.Text = WindowTitle
        Me.Show()
    End Sub

    Protected Function ImportTable() As DataTable
        Return CType(GRD.DataSource, DataTable)
    End Function

    Private Sub BTN_BROWSE_Click(sender As Object, e As EventArgs) Handles BTN_BROWSE.Click
        Using dialog As New OpenFileDialog
            dialog.Filter = FileFilter
            dialog.RestoreDirectory = True
            If dialog.ShowDialog() = DialogResult.OK Then
                TXT_PATH.Text = dialog.FileName
                BTN_LOAD.Enabled = True
            End If
        End Using
    End Sub

    ' Shows the rows read; Save opens only when at least one row is OK.
    Protected Function LoadFile() As Boolean
        Try
            Dim dt As DataTable = LoadRows(TXT_PATH.Text)
            GRD.DataSource = dt
            Dim ok As Integer = dt.Select("STATUS='" & STATUS_OK & "'").Length
            LBL_MSG.Text = dt.Rows.Count.ToString & " row(s) read, " & ok.ToString & " ready to import."
            BTN_SAVE.Enabled = ok > 0
            Return ok > 0
        Catch ex As Exception
            GRD.DataSource = Nothing
            BTN_SAVE.Enabled = False
            XtraMessageBox.Show("[LoadRows]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        Me.Cursor = Cursors.WaitCursor
        LoadFile()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If XtraMessageBox.Show("Are you sure you want to import?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Try
            Dim n As Integer = SaveRows(ImportTable())
            BTN_SAVE.Enabled = False
            XtraMessageBox.Show(n.ToString & " row(s) imported.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            XtraMessageBox.Show("[SaveRows]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub DataImportWindow_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.KeyCode = Keys.F5 AndAlso BTN_LOAD.Enabled Then BTN_LOAD.PerformClick()
    End Sub

    Private Sub DataImportWindow_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If mysql_conn IsNot Nothing Then mysql_conn.Dispose()
    End Sub

    ''' <summary>
    ''' Reads a sheet of an .xls workbook into a table of text columns named by the header row
    ''' (upper case). Rows whose cells are all empty are left out.
    ''' </summary>
    Protected Shared Function ReadSheet(ByVal path As String, ByVal sheetName As String, ByVal headerRow As Integer) As DataTable
        Dim dt As New DataTable
        Using book As New C1.C1Excel.C1XLBook
            book.Load(path)
            Dim sheet As C1.C1Excel.XLSheet = If(sheetName = "", book.Sheets(0), book.Sheets(sheetName))
            If sheet Is Nothing Then Throw New ApplicationException("The workbook has no sheet " & sheetName & ".")
            Dim cols As New List(Of Integer)
            For c As Integer = 0 To sheet.Columns.Count - 1
                Dim head As String = Convert.ToString(sheet(headerRow, c).Value).Trim.ToUpper
                If head.Length > 0 AndAlso Not dt.Columns.Contains(head) Then
                    dt.Columns.Add(head, GetType(String))
                    cols.Add(c)
                End If
            Next
            For r As Integer = headerRow + 1 To sheet.Rows.Count - 1
                Dim row As DataRow = dt.NewRow
                Dim filled As Boolean = False
                For i As Integer = 0 To cols.Count - 1
                    Dim v As Object = sheet(r, cols(i)).Value
                    If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd")
                    If v IsNot Nothing AndAlso Convert.ToString(v, Globalization.CultureInfo.InvariantCulture).Trim.Length > 0 Then
                        row(i) = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture).Trim
                        filled = True
                    End If
                Next
                If filled Then dt.Rows.Add(row)
            Next
        End Using
        dt.Columns.Add("STATUS", GetType(String))
        Return dt
    End Function

    Protected Shared Function Cell(ByVal row As DataRow, ByVal column As String) As String
        If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return ""
        Return CStr(row(column)).Trim
    End Function

    ' The next free trnasid of a table, read inside the running transaction.
    Protected Function NextId(ByVal table As String, ByVal tx As MySqlTransaction) As Integer
        Using cmd As New MySqlCommand("select ifnull(max(trnasid),0)+1 from `" & table & "`;", mysql_conn, tx)
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function
End Class
