' Lets the user pick the DOS data folder, reads its MASTER table through OLE DB, and shows each
' row in the grid with the matched account and a status. The grid's DataSource is the table both
' steps share: LoadDBFData fills it through MatchBalances, and Import_OpeningBalance writes only
' the rows marked OK from it. One MySQL connection, opened in the constructor, serves the account
' lookups and the import, and is disposed when the form closes. ShowMeNow must set the company
' before an import, since COMPANY_ID is 0 until then.
Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

''' <summary>
''' Data > Import DOS Version Data > Opening Balance. Reads MASTER.DBF of the DOS version (the
''' file the master import reads) and writes each account's opening balance (OPBAL, a credit
''' when negative) as the opening entry of the company: a ledger row (garretra) with billid -100
''' and menutype -1 on the first day of the company's period, the markers the Excel opening
''' balance import uses. Accounts are found by the DOS code (CODE) that the master import kept in
''' accountmaster.dos_ac_code. The company's earlier opening entries are replaced.
''' </summary>
Public Class opbalform
    Inherits System.Windows.Forms.Form

    Private Services As RaldaDor.Services.Fetch
    Private validator As verify
    Private CONN As MySqlConnection
    ''' <summary>
    ''' Written unchanged into acyear of every inserted opening row.
    ''' </summary>
    Private AC_YEAR As String = ""
    Private COMPANY_ID As Integer = 0
    Private WithEvents txt_folder As TextBox
    Private WithEvents btn_browse As Button
    Private WithEvents btn_import As Button
    Private WithEvents btn_close As Button
    Private WithEvents DataGrid As DataGridView
    Private lbl_msg As Label

    Public Sub New(ByVal databasename As String, ByVal pAcYear As String)
        Me.Name = "opbalform"
        Dim top As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34, .WrapContents = False}
        txt_folder = New TextBox With {.Width = 320, .ReadOnly = True}
        btn_browse = New Button With {.Text = "&Browse", .Width = 80}
        btn_import = New Button With {.Text = "&Import [F8]", .Width = 90, .Enabled = False}
        btn_close = New Button With {.Text = "&Close [F9]", .Width = 90}
        top.Controls.AddRange(New Control() {txt_folder, btn_browse, btn_import, btn_close})
        lbl_msg = New Label With {.Dock = DockStyle.Bottom, .Height = 20}
        DataGrid = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Me.Controls.AddRange(New Control() {DataGrid, lbl_msg, top})
        Me.ClientSize = New Size(760, 480)
        ' Lets the form's KeyDown see F8 and F9 before the focused control does.
        Me.KeyPreview = True
        AC_YEAR = pAcYear
        validator = New verify()
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        ' Stays open for the form's lifetime; MatchBalances and Import_OpeningBalance both run on
        ' it.
        CONN.Open()
    End Sub

    Public Sub ShowMeNow(ByVal parant As Form, ByVal coid As Integer)
        COMPANY_ID = coid
        Me.Text = "Import Opening Balance [GARRETRA DOS Version]"
        Me.MdiParent = parant
        Me.Show()
    End Sub

    Private Sub btn_browse_Click(sender As Object, e As EventArgs) Handles btn_browse.Click
        Using dlg As New FolderBrowserDialog
            dlg.ShowNewFolderButton = False
            dlg.Description = "Browse MASTER.DBF file location"
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            ' The trailing separator lets the file check append the name directly, e.g. C:\DOS
            ' becomes C:\DOS\ and then C:\DOS\MASTER.DBF.
            txt_folder.Text = dlg.SelectedPath & Path.DirectorySeparatorChar
        End Using
        If File.Exists(txt_folder.Text & "MASTER.DBF") Then
            LoadDBFData()
        Else
            MessageBox.Show("MASTER.DBF does not exist in your specified folder.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_folder.Clear()
        End If
    End Sub

    Private Sub LoadDBFData()
        Dim dt As New DataTable
        Dim provider As String = If(Environment.Is64BitOperatingSystem, "Microsoft.ACE.OLEDB.12.0", "Microsoft.Jet.OLEDB.4.0")
        Try
            btn_import.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' With dBASE IV the Data Source is the folder and each DBF file in it is a table, so
            ' [MASTER] reads MASTER.DBF.
            Using dbf As New OleDbConnection("Provider=" & provider & ";Data Source=" & txt_folder.Text & ";Extended Properties=dBASE IV;")
                dbf.Open()
                Using adapter As New OleDbDataAdapter("SELECT * FROM [MASTER];", dbf)
                    adapter.Fill(dt)
                End Using
            End Using
            DataGrid.DataSource = MatchBalances(dt)
            ' Import stays disabled unless at least one row is OK; it was disabled at the start,
            ' so a failed load also leaves it off.
            btn_import.Enabled = dt.Select("STATUS='OK'").Length > 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ' Adds ACID, DEBIT, CREDIT and STATUS: OK for an account found by its DOS code with a balance.
    Private Function MatchBalances(ByVal dt As DataTable) As DataTable
        For Each col As DataColumn In dt.Columns
            col.ColumnName = col.ColumnName.ToUpper
        Next
        dt.Columns.Add("ACID", GetType(Integer))
        dt.Columns.Add("DEBIT", GetType(Double))
        dt.Columns.Add("CREDIT", GetType(Double))
        dt.Columns.Add("STATUS", GetType(String))
        ' The @code<>'' test keeps a blank DOS code from matching accounts whose dos_ac_code is
        ' empty.
        Using cmd As New MySqlCommand("select trnasid from accountmaster where (dos_ac_code=@code) and (@code<>'');", CONN)
            cmd.Parameters.Add("@code", MySqlDbType.VarChar)
            For Each row As DataRow In dt.Rows
                ' A missing OPBAL column or a null value counts as 0. For example, OPBAL -1250.5
                ' gives DEBIT 0 and CREDIT 1250.5, while 300 gives DEBIT 300.
                Dim bal As Double = If(dt.Columns.Contains("OPBAL") AndAlso Not IsDBNull(row("OPBAL")), Val(row("OPBAL")), 0)
                row("DEBIT") = If(bal > 0, bal, 0)
                row("CREDIT") = If(bal < 0, -bal, 0)
                ' A MASTER table without a CODE column throws here, and LoadDBFData reports the
                ' error.
                cmd.Parameters("@code").Value = Convert.ToString(row("CODE")).Trim.ToUpper
                ' With no matching account, ExecuteScalar returns Nothing, which becomes 0.
                row("ACID") = CInt(If(cmd.ExecuteScalar(), 0))
                ' Balance is tested first, so a zero balance reads NO BALANCE even when its code
                ' is unknown.
                If bal = 0 Then
                    row("STATUS") = "NO BALANCE"
                ElseIf CInt(row("ACID")) = 0 Then
                    row("STATUS") = "CODE NOT FOUND"
                Else
                    row("STATUS") = "OK"
                End If
            Next
        End Using
        lbl_msg.Text = dt.Select("STATUS='OK'").Length.ToString & " opening balance(s) to import, " & dt.Select("STATUS='CODE NOT FOUND'").Length.ToString & " code(s) not found."
        Return dt
    End Function

    ' Replaces the company's opening entries by the OK rows; returns how many were written.
    Private Function Import_OpeningBalance() As Integer
        Dim saved As Integer = 0
        ' Every opening row is dated on the first day of the company's period.
        Dim opdate As String = validator.GetCompanyPediodStart(COMPANY_ID, CONN, 0, "").ToString("yyyy-MM-dd")
        ' The delete and all inserts commit together; an exception before Commit leaves the
        ' transaction uncommitted, so the earlier opening entries stay.
        Using tx As MySqlTransaction = CONN.BeginTransaction
            Using del As New MySqlCommand("delete from garretra where (billid=-100) and (companyid=@companyid) and (menutype=-1);", CONN, tx)
                del.Parameters.AddWithValue("@companyid", COMPANY_ID)
                del.ExecuteNonQuery()
            End Using
            ' Each insert takes the table's highest trnasid plus one, seeing the rows inserted
            ' before it in this transaction; with a maximum of 500, the rows get 501, 502 and so
            ' on.
            Using cmd As New MySqlCommand("insert into garretra (trnasid,menutype,rectype,actrnasid,refactrnasid,companyid,billid,bill,dramount,cramount,acdate,acyear,rpbills) " &
                                          "select ifnull(max(trnasid),0)+1,-1,1,@actrnasid,-1,@companyid,-100,'OPBAL',@dramount,@cramount,@acdate,@acyear,'' from garretra;", CONN, tx)
                ' Rows come from the table as last loaded into the grid, not from the DBF file
                ' again.
                For Each row As DataRow In CType(DataGrid.DataSource, DataTable).Select("STATUS='OK'")
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@actrnasid", row("ACID"))
                    cmd.Parameters.AddWithValue("@companyid", COMPANY_ID)
                    cmd.Parameters.AddWithValue("@dramount", row("DEBIT"))
                    cmd.Parameters.AddWithValue("@cramount", row("CREDIT"))
                    cmd.Parameters.AddWithValue("@acdate", opdate)
                    cmd.Parameters.AddWithValue("@acyear", AC_YEAR)
                    ' Each insert affects one row, so saved counts the rows written.
                    saved += cmd.ExecuteNonQuery()
                Next
            End Using
            tx.Commit()
        End Using
        Return saved
    End Function

    Private Sub btn_import_Click(sender As Object, e As EventArgs) Handles btn_import.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim n As Integer = Import_OpeningBalance()
            ' Turned off after an import, so a second click or F8 cannot repeat it until another
            ' folder is loaded.
            btn_import.Enabled = False
            Me.Cursor = Cursors.Default
            MessageBox.Show(n.ToString & " opening balance(s) have been imported.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_OpeningBalance]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub opbalform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then btn_close.PerformClick()
        ' F8 acts only while Import is enabled, following the same rule as the button.
        If e.KeyCode = Keys.F8 AndAlso btn_import.Enabled Then btn_import.PerformClick()
    End Sub

    Private Sub opbalform_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the connection opened in the constructor.
        If CONN IsNot Nothing Then CONN.Dispose()
    End Sub
End Class
