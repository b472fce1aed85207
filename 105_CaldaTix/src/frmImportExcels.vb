' Loads the Transactions menus (menumaster rows with menu_for='T') into a drop-down, then saves
' the chosen menu as the import_excel_master definition _MenuTypeId, deletes that definition, or
' imports an .xls sheet into billmaster under the chosen menu. The caller sets _MenuTypeId and
' _CompId before the form loads. Load reads _MenuTypeId to preselect the stored menu and enable
' Delete, and ImportSheet passes _CompId on to the posting step. Each database step opens its own
' connection from the Fetch service built from the constructor's database name.
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient

''' <summary>
''' One Excel import definition of import_excel_master (opened from frmImportExcel_lists): the
''' Transactions menu (menumaster) whose vouchers the sheet is imported into. An empty _MenuTypeId
''' opens a new definition, which gets the next menutypeid; Save replaces the definition's rows and
''' Delete removes them. Import reads a sheet (ImportExcelWorksheet) whose rows hold BILL NO, DATE,
''' PARTY (account name) and AMOUNT into bills of the menu, each posted to the ledger as its pad posts it.
''' </summary>
Public Class frmImportExcels
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty means a new definition: Load disables Delete and preselects nothing, and Save fills it
    ''' in from GetMaxNo. It always reaches SQL through Val, so a non-numeric id becomes 0.
    ''' </summary>
    Public _MenuTypeId As String = ""
    ''' <summary>
    ''' Reaches PostBill through Val and CInt, so the default "-1" passes -1 and a non-numeric value
    ''' passes 0.
    ''' </summary>
    Public _CompId As String = "-1"

    Private ReadOnly Services As Fetch
    Private ReadOnly CMB_MENU As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private WithEvents BTN_SAVE As New Button With {.Text = "&Save"}
    Private WithEvents BTN_DELETE As New Button With {.Text = "&Delete"}
    Private WithEvents BTN_CLOSE As New Button With {.Text = "&Close"}
    Private WithEvents BTN_IMPORT As New Button With {.Text = "&Import"}
    Private ReadOnly Menus As New DataTable

    Public Sub New(ByVal DataBaseName As String)
        Services = New Fetch(DataBaseName)
        Text = "Import from Excel"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 90)
        Dim lbl As New Label With {.Text = "Menu", .AutoSize = True}
        lbl.Location = New Point(12, 15)
        CMB_MENU.SetBounds(60, 12, 348, 21)
        BTN_IMPORT.SetBounds(90, 55, 75, 23)
        BTN_SAVE.SetBounds(171, 55, 75, 23)
        BTN_DELETE.SetBounds(252, 55, 75, 23)
        BTN_CLOSE.SetBounds(333, 55, 75, 23)
        CancelButton = BTN_CLOSE
        Controls.AddRange(New Control() {lbl, CMB_MENU, BTN_IMPORT, BTN_SAVE, BTN_DELETE, BTN_CLOSE})
    End Sub

    Private Sub frmImportExcels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using conn As New MySqlConnection(Services.GetConnectionString)
            Using da As New MySqlDataAdapter("select menutype, menudesc from menumaster where (menu_for='T') order by menutype;", conn)
                da.Fill(Menus)
            End Using
            CMB_MENU.DataSource = Menus
            CMB_MENU.DisplayMember = "menudesc"
            CMB_MENU.ValueMember = "menutype"
            ' Binding the data source selects the first row. Resetting to -1 leaves the menu unset
            ' until a stored definition or the user picks one, which Save and Import both check.
            CMB_MENU.SelectedIndex = -1
            BTN_DELETE.Enabled = _MenuTypeId.Trim.Length > 0
            If _MenuTypeId.Trim.Length > 0 Then
                Using cmd As New MySqlCommand("select menutype from import_excel_master where (menutypeid=@id) limit 1;", conn)
                    cmd.Parameters.AddWithValue("@id", Val(_MenuTypeId))
                    ' Opened only here because the adapter's Fill above opens and closes the
                    ' connection by itself when it is closed.
                    conn.Open()
                    Dim mt As Object = cmd.ExecuteScalar()
                    If mt IsNot Nothing AndAlso Not IsDBNull(mt) Then CMB_MENU.SelectedValue = mt
                End Using
            End If
        End Using
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If CMB_MENU.SelectedIndex < 0 Then
            MessageBox.Show("Select the menu to import into.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Using conn As New MySqlConnection(Services.GetConnectionString)
            conn.Open()
            ' A new definition gets its id before the batch below runs, so its delete matches
            ' nothing and only the insert takes effect. For an existing id, the delete-then-insert
            ' rewrites the row instead of duplicating it.
            If _MenuTypeId.Trim.Length = 0 Then _MenuTypeId = Services.GetMaxNo("import_excel_master", "menutypeid", "", conn).ToString
            Using cmd As New MySqlCommand("delete from import_excel_master where (menutypeid=@id); insert into import_excel_master (menutypeid, menu, menutype) values (@id, @menu, @mt);", conn)
                cmd.Parameters.AddWithValue("@id", Val(_MenuTypeId))
                cmd.Parameters.AddWithValue("@menu", CMB_MENU.Text)
                cmd.Parameters.AddWithValue("@mt", CMB_MENU.SelectedValue)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Close()
    End Sub

    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        Using conn As New MySqlConnection(Services.GetConnectionString)
            conn.Open()
            Using cmd As New MySqlCommand("delete from import_excel_master where (menutypeid=@id);", conn)
                cmd.Parameters.AddWithValue("@id", Val(_MenuTypeId))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Close()
    End Sub

    Private Sub BTN_IMPORT_Click(sender As Object, e As EventArgs) Handles BTN_IMPORT.Click
        If CMB_MENU.SelectedIndex < 0 Then Exit Sub
        Using dlg As New OpenFileDialog With {.Filter = "Excel 97-2003 Workbook (*.xls)|*.xls"}
            ' Cancelling the file dialog imports nothing and shows no message.
            If dlg.ShowDialog() = DialogResult.OK Then MessageBox.Show(ImportSheet(dlg.FileName).ToString & " bill(s) imported.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Using
    End Sub

    ''' <summary>Imports the sheet's rows with a bill number as bills of the chosen menu; returns how many.</summary>
    Private Function ImportSheet(ByVal file As String) As Integer
        Dim sheet As New ImportExcelWorksheet(file)
        Dim n As Integer = 0
        Try
            Using conn As New MySqlConnection(Services.GetConnectionString)
                conn.Open()
                For Each row As DataRow In sheet.GetData.Rows
                    ' Concatenating with "" turns DBNull into an empty string. Rows whose BILL NO
                    ' is blank are therefore skipped, along with any empty rows at the end of the
                    ' sheet.
                    If ("" & row("bill no")).Trim.Length = 0 Then Continue For
                    ' A new id is read for each row on the open connection, after the previous
                    ' row's insert has run.
                    Dim id As Long = Services.GetMaxNo("billmaster", "trnasid", "", conn)
                    Using cmd As New MySqlCommand("insert into billmaster (trnasid, bill, billdate, account, netamount) values (@id, @bill, @date, @party, @amount);", conn)
                        cmd.Parameters.AddWithValue("@id", id)
                        cmd.Parameters.AddWithValue("@bill", ("" & row("bill no")).Trim)
                        ' CDate throws on a blank or unreadable date. That ends the import at that
                        ' row: bills already inserted and posted stay, no count is shown, and
                        ' Finally still disposes the sheet.
                        cmd.Parameters.AddWithValue("@date", CDate(row("date")))
                        cmd.Parameters.AddWithValue("@party", ("" & row("party")).Trim)
                        ' Val reads only the leading number, so "1,200" gives 1 and a blank cell
                        ' gives 0.
                        cmd.Parameters.AddWithValue("@amount", Val("" & row("amount")))
                        cmd.ExecuteNonQuery()
                    End Using
                    ' Only bills that PostBill reports as posted are counted. A bill it does not
                    ' post keeps its billmaster row but adds nothing to n.
                    If GARRETRA.Data.xtraStrucITransXLImport.PostBill(Services, conn, CInt(id), CMB_MENU.Text, CInt(Val(_CompId))) Then n += 1
                Next
            End Using
        Finally
            ' Disposed in Finally so the workbook is released even when a row throws.
            sheet.Dispose()
        End Try
        Return n
    End Function

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Close()
    End Sub

End Class
