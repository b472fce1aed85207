' Imports master data from dBASE IV DBF files into MySQL tables and then rebuilds the data derived
' from it. LoadDBFData reads the chosen DBF into the grid. Each Import_* function walks the grid
' rows, maps each column through GetMySQLField, types it from TABLE_SCHEMA (filled by SHOW
' COLUMNS) and issues one INSERT per row. btn_import_Click runs the steps in a fixed order and
' checks the next option on success, so the next file loads. The final Arrange step chains the
' re-arrange passes. All statements share the single connection CONN, and commits are batched by
' the number typed in txt_comtblk.
Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators

Partial Public Class ImportMasterForm

#Region "Global Variables"
    ''' <summary>
    ''' Set True only after the company step succeeds; the Arrange step reads it to decide whether
    ''' SetCompanyMaster also has to run.
    ''' </summary>
    Private COMPANY_MASTER_IMPORTED As Boolean = False
    Private validator As verify
    ''' <summary>
    ''' Row counter for batched commits, reset to 0 at the start of each pass; the TextChanged
    ''' handler of txt_comtblk sets it to -1 so the running pass commits on its next row.
    ''' </summary>
    Private COMMIT_SIZE As Integer
    ''' <summary>
    ''' Shared work table. Import passes fill it with SHOW COLUMNS output so GetDataType can look up
    ''' a column's type, and re-arrange passes reuse it for their query results. Each pass calls
    ''' Reset first to drop the previous columns and rows, so it only ever describes the table of
    ''' the current step.
    ''' </summary>
    Private TABLE_SCHEMA As DataTable
    ''' <summary>
    ''' Supplies the connection string, GetMaxNo and ExecuteQuery, which most statements below go
    ''' through.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and kept for the form's lifetime. Every command and adapter
    ''' uses it, SetCompanyMaster temporarily switches its database, and FormClosing closes it.
    ''' </summary>
    Private CONN As MySqlConnection
    ''' <summary>
    ''' Accounting year passed to LoadMeNow. SetCompanyMaster reads its first four characters as the
    ''' start year, and with hyphens removed it forms the suffix of the stored database name.
    ''' </summary>
    Private AC_YEAR As String = ""
#End Region

#Region "Subs"
    ''' <summary>
    ''' Opens the connection right away with no error handling here, so a failure to connect
    ''' surfaces to whoever constructs the form.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' Initialize form components
        InitializeComponent()
        COMPANY_MASTER_IMPORTED = False
        TABLE_SCHEMA = New DataTable
        COMMIT_SIZE = 0
        validator = New verify()
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    ''' <summary>
    ''' Entry point. It resets the grid and progress controls and adds the extra account columns
    ''' through InitialUpdate. Only then does it show the form modally over the given parent, so the
    ''' call returns after the form closes.
    ''' </summary>
    Public Sub LoadMeNow(ByVal parant As Form, ByVal pAcYear As String)
        Me.Text = "Import Master Data [GARRETRA DOS Version]"
        btn_import.Enabled = False

        ' Set Column layout for FlexGrid control
        DataGrid.Rows.Count = 1
        ' With one row that is also the fixed row, the grid holds only its header; every import
        ' loop below starts at row 1 for this reason.
        DataGrid.Rows.Fixed = 1
        DataGrid.Cols.Count = 0
        COMMIT_SIZE = 0
        lbl_msg.Text = ""
        ImportProgress.Value = 0
        ImportProgress.Visible = False
        ' LoadDBFData compares against exactly this caption to choose DBF reading over showing
        ' accountmaster.
        btn_import.Text = "&Import [F8]"
        AC_YEAR = pAcYear
        InitialUpdate()
        Me.ShowDialog(parant)
    End Sub

    ''' <summary>
    ''' Adds gcode, broker and TRAN to accountmaster. The account import fills them from the DBF
    ''' columns GCODE, BROKER and TRAN, and the re-arrange passes later join on them. Each ALTER
    ''' sits in its own Try with an empty Catch, so when a column already exists that failure is
    ''' ignored and the remaining statements still run.
    ''' </summary>
    Private Sub InitialUpdate()
        Try
            Using cmd1 As New MySqlCommand("ALTER TABLE `accountmaster` ADD `gcode` varchar(5) DEFAULT ' ';", CONN)
                cmd1.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
        Try
            Using cmd1 As New MySqlCommand("ALTER TABLE `accountmaster` ADD `broker` varchar(5) DEFAULT ' ';", CONN)
                cmd1.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
        Try
            Using cmd1 As New MySqlCommand("ALTER TABLE `accountmaster` ADD `TRAN` varchar(30) DEFAULT ' ';", CONN)
                cmd1.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Releases the validator and the schema table. The Finally block closes the shared connection
    ''' whatever happened before, so it is not left open after the dialog ends.
    ''' </summary>
    Private Sub ImportMasterForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.validator = Nothing
            Me.TABLE_SCHEMA.Dispose()
            Me.Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub

    ''' <summary>
    ''' F8 and F9 act as shortcuts by clicking the import and close buttons, so the same handlers
    ''' and checks run as for a mouse click.
    ''' </summary>
    Private Sub ImportMasterForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then btn_close.PerformClick()
        If e.KeyCode = Keys.F8 Then btn_import.PerformClick()
    End Sub

#End Region

#Region "Buttons"

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick the DBF folder; the backslash added to the path lets file names be
    ''' appended directly. MASTER.DBF is required: without it the folder text is cleared and nothing
    ''' loads. STUDENT.DBF is optional and only decides whether the student option can be chosen.
    ''' </summary>
    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        Dim bAcMstExist As Boolean = False
        Using dlg As New FolderBrowserDialog
            dlg.ShowNewFolderButton = False
            dlg.Description = "Browse DBF file location"
            dlg.SelectedPath = "C:\"
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_folder.Text = dlg.SelectedPath & "\"
            Else
                Exit Sub
            End If
        End Using

        ' check if MASTER.DBF file exists in selected folder
        If File.Exists(txt_folder.Text & "MASTER.DBF") Then
            rb_mster.Enabled = True
            bAcMstExist = True
        Else
            rb_mster.Enabled = False
        End If

        ' check if STUDENT.DBF file exists in selected folder
        If File.Exists(txt_folder.Text & "STUDENT.DBF") Then
            rb_STUDENTS.Enabled = True
        Else
            rb_STUDENTS.Enabled = False
        End If

        btn_import.Text = "&Import [F8]"
        If bAcMstExist = False Then
            MessageBox.Show("Required file(s) does not exist in your specified folder.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_folder.Clear()
            btn_browse.Focus()
        Else
            ' Loads whichever table matches the currently checked option into the grid.
            LoadDBFData()
        End If
    End Sub

    ''' <summary>
    ''' Shared by all three buttons: the focused button turns red, and the Leave handler below turns
    ''' it black again.
    ''' </summary>
    Private Sub btn_browse_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Enter, btn_browse.Enter, btn_import.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_browse_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Leave, btn_browse.Leave, btn_import.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Runs the step for the checked option. After each success the next option is checked, and its
    ''' CheckedChanged handler loads the matching DBF into the grid. Repeated presses therefore walk
    ''' through master, groups, students (only when STUDENT.DBF exists), tax, items, company and
    ''' finally Arrange. A failed step leaves the same option checked so it can be run again.
    ''' </summary>
    Private Sub btn_import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_import.Click
        If rb_mster.Checked = True Then
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            If Import_AC_Master() Then
                MessageBox.Show("Accout Master has been imported successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Checking the group option fires rb_group_CheckedChanged, which reloads the grid
                ' from GROUP.DBF before the next press.
                rb_group.Checked = True
                btn_import.Focus()
            End If
        ElseIf rb_group.Checked = True Then
            If Import_AC_Groups() Then
                MessageBox.Show("Accout Master Group has been imported successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If rb_STUDENTS.Enabled = True Then
                    rb_STUDENTS.Checked = True
                    btn_import.Focus()
                Else
                    rb_addless.Checked = True
                    btn_import.Focus()
                End If
            End If
        ElseIf rb_STUDENTS.Checked = True Then
            If Import_Student_Master() Then
                MessageBox.Show("Student Master has been imported successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                rb_addless.Checked = True
                btn_import.Focus()
            End If
        ElseIf rb_addless.Checked = True Then
            If Import_TaxMaster() Then
                MessageBox.Show("Tax Master has been imported successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                rb_items.Checked = True
                btn_import.Focus()
            End If
        ElseIf rb_items.Checked = True Then
            If Import_Items() Then
                MessageBox.Show("Accout Item Master has been imported successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                rb_company.Checked = True
                btn_import.Focus()
            End If
        ElseIf rb_company.Checked = True Then
            If Import_CompanyMaster() Then
                COMPANY_MASTER_IMPORTED = True
                Try
                    ' CoAYear of every company row is set to the year passed to LoadMeNow; a
                    ' failure here only shows a message, and the step is still reported as done.
                    Using cmd As New MySqlCommand("UPDATE companymaster SET CoAYear=@year;", CONN)
                        cmd.Parameters.AddWithValue("@year", AC_YEAR)
                        cmd.ExecuteNonQuery()
                    End Using
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
                MessageBox.Show("Company Master has been imported successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                rb_arrange.Checked = True
                btn_import.Focus()
            End If
        Else
            ' Arrange step: the passes run left to right, and AndAlso stops at the first one that
            ' returns False, leaving the later passes unrun. Order matters here, because the
            ' transporter and city tables must be rebuilt before UpdateAcGroups and
            ' UpdateAcTransport join on them.
            If GenerateTrasporterMaster() AndAlso GenerateCityMaster() AndAlso UpdateAcGroups() AndAlso UpdateAcBrokers() AndAlso UpdateAcPartyGps() AndAlso UpdateAcTransport() AndAlso UpdAcCode() AndAlso UpdateTCD() AndAlso ManageStudentMaster() Then
                ' The company defaults are only written when company data was imported while this
                ' form was open.
                If COMPANY_MASTER_IMPORTED = True Then
                    If SetCompanyMaster() Then
                        MessageBox.Show("Importing  has been completed successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                    End If
                Else
                    MessageBox.Show("Importing  has been completed successfully.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Load Data "

    ''' <summary>
    ''' Fills the grid from the source for the current step. While the button shows the import
    ''' caption, the checked option names a DBF table read through OLE DB; in Arrange mode
    ''' accountmaster is shown from MySQL instead. The import button is re-enabled only after a
    ''' successful load, so a failed read leaves it disabled.
    ''' </summary>
    Private Sub LoadDBFData()

        ' Decide what are you going to import 
        ' and set the dbf table to dataset
        If txt_folder.Text.Trim.Length = 0 Then Exit Sub
        Dim cmdtext As String = ""
        Dim ds As New DataTable
        Dim strConnection As String = ""
        Try
            btn_import.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Connection to select dBase file
            If btn_import.Text = "&Import [F8]" Then
                ' The provider is chosen by the operating system's bitness: Jet 4.0 on 32-bit
                ' Windows, ACE 12.0 on 64-bit. With the dBASE IV extended property the folder is
                ' the data source and each DBF file is a table.
                If Environment.Is64BitOperatingSystem = False Then
                    ' Windows X86 
                    strConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txt_folder.Text & ";Extended Properties=dBASE IV;"
                Else
                    ' Windows X64
                    strConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & txt_folder.Text & ";Extended Properties=dBASE IV;"
                End If

                Using DBFconnection As New OleDbConnection(strConnection)
                    ' Open DBF connection
                    DBFconnection.Open()

                    ' SQL Statement for select DBF table
                    If rb_mster.Checked = True Then
                        Label2.Text = "Data of MASTER.DBF"
                        cmdtext = "SELECT * FROM [MASTER];"
                    ElseIf rb_group.Checked = True Then
                        Label2.Text = "Data of GROUP.DBF"
                        cmdtext = "SELECT * FROM [GROUP];"
                    ElseIf rb_STUDENTS.Checked = True Then
                        Label2.Text = "Data of STUDENT.DBF"
                        cmdtext = "SELECT * FROM [STUDENT];"
                    ElseIf rb_addless.Checked = True Then
                        Label2.Text = "Data of TAX.DBF"
                        cmdtext = "SELECT * FROM [TAX];"
                    ElseIf rb_items.Checked = True Then
                        Label2.Text = "Data of QUAL.DBF"
                        cmdtext = "SELECT * FROM [QUAL];"
                    ElseIf rb_company.Checked = True Then
                        Label2.Text = "Data of COMPANY.DBF"
                        cmdtext = "SELECT * FROM [COMPANY];"
                    Else
                        ' With no DBF option checked, cmdtext stays empty and ds stays an empty
                        ' table, so the grid is cleared.
                        Label2.Text = "Data"
                    End If

                    ' Get the DBF table into DATASET
                    If cmdtext.Trim.Length > 0 Then
                        ' The DataTable keeps the DBF field names as column names; they become the
                        ' grid column names that GetMySQLField later maps.
                        Using adapter As New OleDbDataAdapter(cmdtext, DBFconnection)
                            adapter.Fill(ds)
                        End Using
                    End If
                End Using
            Else
                Label2.Text = "Data of ACCOUNTMASTER"
                ' Arrange mode shows the MySQL account table, which the re-arrange passes work on.
                ds = Services.ExecuteQuery("SELECT * FROM accountmaster ORDER BY AcName;", CONN).Tables(0)
            End If

            ' Binding gives one grid row per record plus the fixed header row, so the count shown
            ' below is Rows.Count minus Rows.Fixed; for example, 121 grid rows show 120 records.
            DataGrid.DataSource = Nothing
            DataGrid.DataSource = ds

            ' Display total number of records
            Label2.Text = Label2.Text & "  [ " & (DataGrid.Rows.Count - DataGrid.Rows.Fixed).ToString & " records ]"
            btn_import.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Re-arrange"

    ''' <summary>
    ''' Copies company rows into existedcompanyinfo in the defaultsas database. It first sets fromdt
    ''' and todate on every companymaster row from AC_YEAR: a year such as 2015-16 has start year
    ''' 2015, giving 2015/04/01 and 2016/03/31. A non-numeric year gives 0, and the DateTime
    ''' constructor then throws, ending the function with False. It then switches CONN to
    ''' defaultsas, deletes rows already stored for this database name and inserts one row per named
    ''' company.
    ''' </summary>
    Private Function SetCompanyMaster() As Boolean
        Dim retVal As Boolean = False
        Dim fieldName As String = ""
        Dim colNames As String = ""
        Dim colValues As String = ""
        Dim strSQL As String = ""
        Dim dataType As String = ""
        Dim cellValue As String = ""
        Dim companyTable As New DataTable
        Dim currentDatabase As String = CONN.Database
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Import..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            Dim startYear As Integer = CInt(Val(Mid(AC_YEAR, 1, 4)))
            ' The slash in the yyyy/MM/dd custom format is replaced by the current culture's date
            ' separator, so the text sent may use another separator.
            strSQL = "update companymaster set fromdt='" & New DateTime(startYear, 4, 1).ToString("yyyy/MM/dd") & "',todate='" & New DateTime(startYear + 1, 3, 31).ToString("yyyy/MM/dd") & "'; commit;"
            Services.ExecuteQuery(strSQL, True, CONN)
            strSQL = ""
            ' The grid is re-bound to companymaster so the generic row loop below can read it like
            ' a DBF. Its column names are MySQL names, which the ArrangeDefaultsas mapping
            ' expects.
            Using adapter As New MySqlDataAdapter("SELECT * FROM companymaster ORDER BY TrnasID;", CONN)
                adapter.Fill(companyTable)
            End Using
            DataGrid.DataSource = Nothing
            DataGrid.DataSource = companyTable
            ImportProgress.Maximum = DataGrid.Rows.Count
            ' Everything up to Finally runs against defaultsas, including the SHOW COLUMNS below,
            ' so GetDataType here returns the types of existedcompanyinfo.
            CONN.ChangeDatabase("defaultsas")
            ' The name is a fixed prefix plus AC_YEAR with hyphens removed; 2015-16, for example,
            ' becomes 201516. Only rows for this name are removed, so entries stored for other
            ' years stay.
            If Services.ExecuteQuery("DELETE FROM `existedcompanyinfo` WHERE DATABASENME='garretra" & AC_YEAR.Replace("-", "") & "';", True, CONN) Then
                Using adapter As New MySqlDataAdapter("SHOW COLUMNS FROM `existedcompanyinfo`;", CONN)
                    adapter.Fill(TABLE_SCHEMA)
                End Using
                With DataGrid
                    For rowIdx As Integer = 1 To .Rows.Count - 1
                        colNames = "TRNASID,"
                        ' The ID is fetched from existedcompanyinfo again for each row, after the
                        ' previous row's insert.
                        colValues = Services.GetMaxNo("existedcompanyinfo", "TRNASID", "", CONN).ToString & ","
                        ' Rows with a blank company name are skipped and do not advance the
                        ' progress bar.
                        If .GetDataDisplay(rowIdx, "CONAME").Trim.Length > 0 Then
                            For colIdx As Integer = 0 To .Cols.Count - 1
                                ' Only CONAME, COSHTNAME, TRNASID, COAYEAR and COPAN map to a
                                ' field; any other column gets an empty name and is left out of
                                ' the INSERT.
                                fieldName = GetMySQLField(.Cols(colIdx).Name, ImportEnum.ArrangeDefaultsas)
                                If fieldName.Trim.Length > 0 Then
                                    colNames = colNames & fieldName & ","
                                    dataType = GetDataType(fieldName)
                                    ' The first three letters of the MySQL type decide how the
                                    ' value is written. INT and DOU (double) go in unquoted
                                    ' through Val, so 12.50 becomes 12.5 and blank or non-numeric
                                    ' text becomes 0. DAT covers date and datetime. Anything else,
                                    ' including tinyint or decimal whose prefixes are TIN and DEC,
                                    ' is written as quoted text.
                                    Select Case Mid(dataType, 1, 3).ToUpper
                                        Case "INT", "DOU"
                                            colValues = colValues & Val(.GetDataDisplay(rowIdx, colIdx)).ToString & ","
                                        Case "DAT"
                                            cellValue = Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType)))
                                            cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("`", "").Replace("%", "")
                                            ' Text that IsDate accepts is rewritten as yyyy/MM/dd;
                                            ' anything else, blank included, is replaced by a
                                            ' fixed fallback date so the INSERT still gets a date
                                            ' literal.
                                            If IsDate(cellValue) Then
                                                cellValue = DateTime.Parse(cellValue).ToString("yyyy/MM/dd")
                                            Else
                                                cellValue = New DateTime(1979, 5, 26).ToString("yyyy/MM/dd")
                                            End If
                                            colValues = colValues & "'" & cellValue & "',"
                                        Case Else
                                            cellValue = Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType)))
                                            ' Commas, quotes, slashes, backslashes and backticks
                                            ' are stripped from the text before it is placed
                                            ' between quotes in the statement.
                                            cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("/", "").Replace("\", "").Replace("`", "")
                                            colValues = colValues & "'" & cellValue & "',"
                                    End Select
                                End If
                            Next
                            ' DATABASENME ties each stored row to the same name that the DELETE
                            ' above clears.
                            colNames &= "DATABASENME,"
                            colValues = colValues & "'garretra" & AC_YEAR.Replace("-", "") & "',"
                            ' Mid drops the trailing comma left by the loop, so "TRNASID,CONAME,"
                            ' becomes "TRNASID,CONAME".
                            colNames = Mid(colNames, 1, colNames.Length - 1)
                            colValues = Mid(colValues, 1, colValues.Length - 1)
                            strSQL = "INSERT INTO existedcompanyinfo(" & colNames & ") VALUES (" & colValues & ");"
                            Services.ExecuteQuery(strSQL, True, CONN)
                            ' The percentage uses the bar value before it is incremented, so the
                            ' first row shows 0 %.
                            lbl_msg.Text = "Resetting default values" & Space(3) & rowIdx.ToString & " / " & .Rows.Count.ToString & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                            ImportProgress.Value += 1
                            Application.DoEvents()
                        End If
                    Next
                End With
                retVal = True
            Else
                retVal = False
                MessageBox.Show("Could not clear the existed Account Master entries.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_AC_Master]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            companyTable.Dispose()
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            btn_import.Enabled = True
            ' CONN is shared, so restoring the original database here keeps every later statement
            ' of the form from running against defaultsas.
            CONN.ChangeDatabase(currentDatabase)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Rebuilds transportermaster from scratch. It clears the table, then inserts one row for each
    ''' distinct TRAN value in accountmaster, with the name cut to 30 characters. UpdateAcGroups and
    ''' UpdateAcTransport later join accountmaster.TRAN to TrnsName, so this pass has to run before
    ''' them.
    ''' </summary>
    Private Function GenerateTrasporterMaster() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Re-arrange..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            Services.ExecuteQuery("DELETE FROM transportermaster;", True, CONN)
            strSQL = "SELECT DISTINCT accountmaster.TRAN as TRASPORT FROM accountmaster order by TRASPORT;"
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.CommandTimeout = CONN.ConnectionTimeout
                adapter.Fill(TABLE_SCHEMA)
            End Using
            ImportProgress.Maximum = TABLE_SCHEMA.Rows.Count
            For Each row As DataRow In TABLE_SCHEMA.Rows
                strSQL = "INSERT INTO transportermaster(TrnasID,TrnsName) VALUES (@id,@name);"
                Using cmd As New MySqlCommand(strSQL, CONN)
                    ' The ID is fetched again for each row after the previous insert, so GetMaxNo
                    ' sees the rows already added in this loop.
                    cmd.Parameters.AddWithValue("@id", Services.GetMaxNo("transportermaster", "TrnasID", "", CONN))
                    cmd.Parameters.AddWithValue("@name", Mid(row("TRASPORT").ToString, 1, 30))
                    cmd.ExecuteNonQuery()
                End Using
                lbl_msg.Text = "Setting-up Transporter" & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                ImportProgress.Value += 1
                Application.DoEvents()
                ' The counter is compared before it is incremented. With 3 in txt_comtblk, rows 1
                ' to 3 raise it to 1, 2 and 3; row 4 finds 3, commits and resets it, so a commit
                ' follows every fourth row. A blank or 0 box gives Val 0, which equals the reset
                ' counter, so every row commits. A -1 from the TextChanged handler forces a commit
                ' on the next row. The box turns red on a commit row and white otherwise.
                If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                    COMMIT_SIZE = 0
                    Services.ExecuteQuery("COMMIT;", True, CONN)
                    txt_comtblk.BackColor = Color.Red
                Else
                    COMMIT_SIZE += 1
                    If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                End If
            Next
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GenerateTrasporterMaster]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Same pattern as the transporter pass, applied to cities. It clears citymaster and inserts
    ''' each distinct CityName from accountmaster, cut to 20 characters, so the city join in
    ''' UpdateAcGroups finds rows for the imported names.
    ''' </summary>
    Private Function GenerateCityMaster() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Re-arrange..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            Services.ExecuteQuery("DELETE FROM citymaster;", True, CONN)
            strSQL = "SELECT DISTINCT accountmaster.CityName as CITY FROM accountmaster order by CITY;"
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.CommandTimeout = CONN.ConnectionTimeout
                adapter.Fill(TABLE_SCHEMA)
            End Using
            ImportProgress.Maximum = TABLE_SCHEMA.Rows.Count
            For Each row As DataRow In TABLE_SCHEMA.Rows
                strSQL = "INSERT INTO citymaster(TrnasID,CityName) VALUES (@id,@name);"
                Using cmd As New MySqlCommand(strSQL, CONN)
                    cmd.Parameters.AddWithValue("@id", Services.GetMaxNo("citymaster", "TrnasID", "", CONN))
                    cmd.Parameters.AddWithValue("@name", Mid(row("CITY").ToString, 1, 20))
                    cmd.ExecuteNonQuery()
                End Using
                lbl_msg.Text = "Setting-up City Master" & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                ImportProgress.Value += 1
                Application.DoEvents()
                If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                    COMMIT_SIZE = 0
                    Services.ExecuteQuery("COMMIT;", True, CONN)
                    txt_comtblk.BackColor = Color.Red
                Else
                    COMMIT_SIZE += 1
                    If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                End If
            Next
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GenerateCityMaster]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Fills the derived group and type columns of each account. The query left-joins each account
    ''' to its group through AcTypeGrpID, which the account import takes from the DBF GR column and
    ''' which matches the group IDs from GROUP.DBF. It also joins the city and transporter rows. For
    ''' each result row, one UPDATE writes the type from GetACTYPE, the group name (or GROUP NOT
    ''' FOUND when no group matches) and the group type text.
    ''' </summary>
    Private Function UpdateAcGroups() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = ""
        Dim groupType As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            strSQL = "SELECT accountmaster.accode AS CODE,accountmaster.AcName AS AC_NAME, IFNULL(acgroupmaster.AcGpName, 'GROUP NOT FOUND') AS GRP_NAME, accountmaster.AcType AS AC_TYPE,accountmaster.TrnasID AS AC_ID, citymaster.TrnasID AS CITY_CODE,`transportermaster`.TrnasID AS TRN_CODE FROM accountmaster LEFT OUTER JOIN acgroupmaster ON (accountmaster.AcTypeGrpID = acgroupmaster.TrnasID) LEFT OUTER JOIN citymaster ON (accountmaster.CityName = citymaster.CityName) LEFT OUTER JOIN `transportermaster` ON (accountmaster.TRAN = `transportermaster`.TrnsName) ORDER BY AC_NAME;"
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Update..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.CommandTimeout = CONN.ConnectionTimeout
                adapter.Fill(TABLE_SCHEMA)
            End Using
            DataGrid.DataSource = Nothing
            DataGrid.DataSource = TABLE_SCHEMA
            ImportProgress.Maximum = TABLE_SCHEMA.Rows.Count
            For Each row As DataRow In TABLE_SCHEMA.Rows
                ' AC_TYPE 1, 2 and 3 map to the trading, profit and loss, and balance sheet texts,
                ' and 0 writes an empty type.
                Select Case Val(row("AC_TYPE"))
                    Case 1 : groupType = "TRADING ACCOUNT"
                    Case 2 : groupType = "PROFIT & LOSS ACCOUNT"
                    Case 3 : groupType = "BALANCE SHEET"
                    Case 0 : groupType = ""
                End Select
                ' The group name goes through validator.GetStringToSave with 35 and True before it
                ' is quoted; the type code is derived from the DOS account code in CODE.
                strSQL = "UPDATE accountmaster SET AC_TR_TYPE='" & GetACTYPE(CStr(row("CODE"))) & "',ACGPNAME='" & validator.GetStringToSave(CStr(row("GRP_NAME")), 35, True) & "',ACGPTYPE='" & groupType & "' WHERE TRNASID=" & Val(row("AC_ID")) & ";"
                Services.ExecuteQuery(strSQL, True, CONN)
                lbl_msg.Text = "Setting-up Account Groups" & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                ImportProgress.Value += 1
                Application.DoEvents()
                If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                    COMMIT_SIZE = 0
                    Services.ExecuteQuery("COMMIT;", True, CONN)
                    txt_comtblk.BackColor = Color.Red
                Else
                    COMMIT_SIZE += 1
                    If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                End If
            Next
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [UpdateAcGroups]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Maps an account code to a four-letter type after trimming and upper-casing it. A code
    ''' starting with G is decided by its first two letters: GC gives CASH and GB gives BANK. Other
    ''' codes use their first letter: C gives PURC, D SALE, B BRKR and L LADV. Anything else,
    ''' including an empty code or G5, stays OTHR. For example, c12 gives PURC and gb01 gives BANK.
    ''' </summary>
    Private Function GetACTYPE(ByVal pACCODE As String) As String
        Dim retStr As String = "OTHR"
        Try
            If Mid(pACCODE.Trim.ToUpper, 1, 1) <> "G" Then
                Select Case Mid(pACCODE.Trim.ToUpper, 1, 1)
                    Case "C" : retStr = "PURC"
                    Case "D" : retStr = "SALE"
                    Case "B" : retStr = "BRKR"
                    Case "L" : retStr = "LADV"
                End Select
            Else
                Select Case Mid(pACCODE.Trim.ToUpper, 1, 2)
                    Case "GC" : retStr = "CASH"
                    Case "GB" : retStr = "BANK"
                End Select
            End If
        Catch ex As Exception
            retStr = "OTHR"
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetACTYPE]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Turns the DOS broker code held in the broker column into the broker account's ID. The
    ''' self-join matches the trimmed broker code against the trimmed dos_ac_code of other accounts.
    ''' With no match IFNULL gives 0, so AcBrokerCode becomes 0. If several accounts carry the same
    ''' DOS code, each match yields a row for the account and one of those UPDATEs is the one left
    ''' stored.
    ''' </summary>
    Private Function UpdateAcBrokers() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            strSQL = "SELECT accountmaster.TrnasID AS AC_ID,IFNULL(BROKER.TrnasID,0) AS BR_ID FROM `accountmaster` LEFT OUTER JOIN `accountmaster` BROKER ON (TRIM(`accountmaster`.broker) = TRIM(BROKER.dos_ac_code));"
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Update..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.CommandTimeout = CONN.ConnectionTimeout
                adapter.Fill(TABLE_SCHEMA)
            End Using
            DataGrid.DataSource = Nothing
            DataGrid.DataSource = TABLE_SCHEMA
            ImportProgress.Maximum = TABLE_SCHEMA.Rows.Count
            For Each row As DataRow In TABLE_SCHEMA.Rows
                strSQL = "UPDATE accountmaster SET AcBrokerCode=" & row("BR_ID") & " WHERE TRNASID=" & Val(row("AC_ID")) & ";"
                Services.ExecuteQuery(strSQL, True, CONN)
                lbl_msg.Text = "Setting-up Account Brokers" & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                ImportProgress.Value += 1
                Application.DoEvents()
                ' This pass increments before comparing, so with 3 in the box the commits fall on
                ' rows 3, 6 and so on. With a blank or 0 box the incremented counter never equals
                ' 0, and no commit is issued inside the loop.
                COMMIT_SIZE += 1
                If Val(txt_comtblk.Text) = COMMIT_SIZE Then
                    COMMIT_SIZE = 0
                    Services.ExecuteQuery("COMMIT;", True, CONN)
                    txt_comtblk.BackColor = Color.Red
                Else
                    txt_comtblk.BackColor = Color.White
                End If
            Next
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [UpdateAcBrokers]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Sets acgrpid for accounts. Each account's DOS code is joined to the gcode of other accounts,
    ''' and a matching account's ID becomes grp_id; when no account lists that code as its gcode,
    ''' IFNULL falls back to the account's own ID. GROUP BY dos_ac_code returns one row per distinct
    ''' DOS code, so accounts sharing a code get one UPDATE between them.
    ''' </summary>
    Private Function UpdateAcPartyGps() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            strSQL = "select accountmaster.trnasid as ac_id,ifnull(acgrp.trnasid, accountmaster.trnasid) as grp_id from accountmaster left join accountmaster acgrp on (accountmaster.dos_ac_code = acgrp.gcode) group by accountmaster.dos_ac_code;"
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Update..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.CommandTimeout = CONN.ConnectionTimeout
                adapter.Fill(TABLE_SCHEMA)
            End Using
            DataGrid.DataSource = Nothing
            DataGrid.DataSource = TABLE_SCHEMA
            ImportProgress.Maximum = TABLE_SCHEMA.Rows.Count
            For Each row As DataRow In TABLE_SCHEMA.Rows
                strSQL = "update accountmaster set acgrpid=" & row("grp_id") & " where trnasid=" & Val(row("ac_id")) & ";"
                Services.ExecuteQuery(strSQL, True, CONN)
                lbl_msg.Text = "Setting-up Account Party Groups" & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                ImportProgress.Value += 1
                Application.DoEvents()
                If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                    COMMIT_SIZE = 0
                    Services.ExecuteQuery("COMMIT;", True, CONN)
                    txt_comtblk.BackColor = Color.Red
                Else
                    COMMIT_SIZE += 1
                    If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                End If
            Next
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [UpdateAcPartyGps]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Writes each account's transporter ID by joining its TRAN text to TrnsName in the table that
    ''' GenerateTrasporterMaster just rebuilt.
    ''' </summary>
    Private Function UpdateAcTransport() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            strSQL = "SELECT accountmaster.TrnasID AS AC_ID, transportermaster.TrnasID AS TR_ID FROM accountmaster LEFT OUTER JOIN transportermaster ON (accountmaster.TRAN = transportermaster.TrnsName);"
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Update..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.CommandTimeout = CONN.ConnectionTimeout
                adapter.Fill(TABLE_SCHEMA)
            End Using
            DataGrid.DataSource = Nothing
            DataGrid.DataSource = TABLE_SCHEMA
            ImportProgress.Maximum = TABLE_SCHEMA.Rows.Count
            For Each row As DataRow In TABLE_SCHEMA.Rows
                strSQL = "UPDATE accountmaster SET TrnsprtrCode=" & row("TR_ID") & " WHERE TRNASID=" & Val(row("AC_ID")) & ";"
                Services.ExecuteQuery(strSQL, True, CONN)
                lbl_msg.Text = "Setting-up Account Transporter" & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                ImportProgress.Value += 1
                Application.DoEvents()
                If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                    COMMIT_SIZE = 0
                    Services.ExecuteQuery("COMMIT;", True, CONN)
                    txt_comtblk.BackColor = Color.Red
                Else
                    COMMIT_SIZE += 1
                    If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                End If
            Next
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [UpdateAcTransport]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Stores the digits of every account code as a number in acd_num. It reads all of
    ''' accountmaster and issues one UPDATE per account; D-0042, for example, gives 42. This pass
    ''' does not use the batched commit counter.
    ''' </summary>
    Private Function UpdAcCode() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = "SELECT * FROM accountmaster;"
        Dim table As New DataTable
        Try
            lbl_msg.Text = "Reading Account Master..."
            Application.DoEvents()
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.Fill(table)
            End Using
            ImportProgress.Value = 0
            ImportProgress.Maximum = table.Rows.Count
            For Each row As DataRow In table.Rows
                lbl_msg.Text = "Updating Account Code: " & row("accode").ToString.ToUpper
                Application.DoEvents()
                strSQL = "UPDATE accountmaster SET acd_num=" & GetCodeNumericPart(CStr(row("accode"))) & " WHERE (TrnasID=" & row("TrnasID") & ");"
                Services.ExecuteQuery(strSQL, True, CONN)
                ImportProgress.Value += 1
                Application.DoEvents()
                retVal = True
            Next
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - UpdAcCode", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            table.Dispose()
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Links items to tax entries, but only when the VAT option is checked. Import_Items stores the
    ''' DOS TCD code in ADDLESS_DESC, and Import_TaxMaster stores the same code in ALRemark, so
    ''' GetAddLessData finds the tax row by that code. The item then gets the tax description in
    ''' place of the code, the tax ID, the tax behaviour as KIND, and VAT and POST set to 1. Items
    ''' with no matching tax row are not updated, and with the option unchecked the pass succeeds
    ''' without doing anything.
    ''' </summary>
    Private Function UpdateTCD() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = "SELECT * FROM itemmaster;"
        Dim table As New DataTable
        Try
            If CHK_VAT_ENBLED.Checked = False Then
                retVal = True
            Else
                lbl_msg.Text = "Reading Item Master Master..."
                Application.DoEvents()
                Using adapter As New MySqlDataAdapter(strSQL, CONN)
                    adapter.Fill(table)
                End Using
                ImportProgress.Value = 0
                ImportProgress.Maximum = table.Rows.Count
                For Each row As DataRow In table.Rows
                    lbl_msg.Text = "Updating TCD for Items: " & row("ITCODE").ToString.ToUpper
                    Application.DoEvents()
                    table = GetAddLessData(CStr(row("ADDLESS_DESC")))
                    If table.Rows.Count > 0 Then
                        ' After this UPDATE, ADDLESS_DESC holds the tax description instead of the
                        ' DOS code.
                        strSQL = "UPDATE itemmaster SET ADDLESS_DESC=@desc,ADDLESS_ID=@alid,ENABLE_VAT='1',KIND=@kind,POST='1' WHERE (TrnasID=@id);"
                        Using cmd As New MySqlCommand(strSQL, CONN)
                            cmd.Parameters.AddWithValue("@desc", table.Rows(0)("ALDescptn"))
                            cmd.Parameters.AddWithValue("@alid", table.Rows(0)("TRNASID"))
                            cmd.Parameters.AddWithValue("@kind", table.Rows(0)("ALBehavior"))
                            cmd.Parameters.AddWithValue("@id", row("TrnasID"))
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                    ImportProgress.Value += 1
                    Application.DoEvents()
                    retVal = True
                Next
                retVal = True
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - UpdateTCD", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            table.Dispose()
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Keeps, in order, only the characters that IsNumeric accepts and returns them through Val as
    ''' a number string: A-0042 gives 0042 and then 42, and a code with no digits gives 0. The
    ''' result goes unquoted into UpdAcCode's UPDATE, which is why it passes through Val at the end.
    ''' </summary>
    Private Function GetCodeNumericPart(ByVal paccode As String) As String
        Dim numPart As String = ""
        Dim ch As Char
        Try
            paccode = paccode.Trim
            For i As Integer = 1 To paccode.Length
                ch = CChar(Mid(paccode, i, 1))
                If IsNumeric(ch) Then numPart &= ch
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetCodeNumericPart", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return CStr(Val(numPart))
    End Function

    ''' <summary>
    ''' Runs only when STUDENT.DBF is in the chosen folder; otherwise it returns True. For each
    ''' student row it keeps the old code in dos_code and writes the code from GenerateStudentCode.
    ''' It also marks the account whose dos_ac_code equals the old code as a student account
    ''' (ac_tr_type STUD), linked by studnt_id. An empty student table also counts as success.
    ''' </summary>
    Private Function ManageStudentMaster() As Boolean
        Dim retVal As Boolean = False
        Dim strSQL As String = ""
        Dim dosCode As String = ""
        Dim newCode As String = ""
        Dim table As New DataTable
        Dim studentId As Integer = 0
        Try
            If Not File.Exists(txt_folder.Text & "STUDENT.DBF") Then
                retVal = True
                ' Exit Try skips the rest of the Try block, and Finally still disposes the table.
                Exit Try
            End If
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Update..."
            ImportProgress.Value = 0
            ImportProgress.Visible = True
            Application.DoEvents()
            strSQL = "select * from student order by trnasid;"
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.Fill(table)
            End Using
            ImportProgress.Maximum = table.Rows.Count
            If table.Rows.Count > 0 Then
                For Each row As DataRow In table.Rows
                    lbl_msg.Text = "Setting-up Student Master..."
                    studentId = CInt(row("trnasid"))
                    dosCode = CStr(row("code"))
                    newCode = GenerateStudentCode(dosCode)
                    ' MySQL evaluates single-table UPDATE assignments left to right, so dos_code
                    ' receives the old code before code is overwritten; swapping them would copy
                    ' the new code. Both statements run in one command with shared parameters,
                    ' each followed by COMMIT.
                    strSQL = "update student set dos_code=code,code=@code where (trnasid=@id); commit;"
                    strSQL = strSQL & "update accountmaster set studnt_id=@id,ac_tr_type='STUD' where (dos_ac_code=@doscode); commit;"
                    Using cmd As New MySqlCommand(strSQL, CONN)
                        cmd.Parameters.AddWithValue("@code", newCode)
                        cmd.Parameters.AddWithValue("@id", studentId)
                        cmd.Parameters.AddWithValue("@doscode", dosCode)
                        cmd.ExecuteNonQuery()
                    End Using
                    retVal = True
                    ImportProgress.Value += 1
                    Application.DoEvents()
                Next
            Else
                retVal = True
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [ManageStudentMaster]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            table.Dispose()
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Rebuilds a student code as its non-digit characters followed by its digits padded to five
    ''' places, after removing hyphens. AB-12 gives AB00012, and A1B2 also gives AB00012 because
    ''' letters and digits are gathered separately. More than five digits are kept in full. Digits
    ''' beyond the Integer range make CInt throw, which shows a message and returns an empty code.
    ''' </summary>
    Private Function GenerateStudentCode(ByVal studentcode As String) As String
        Dim newCode As String = ""
        Dim numPart As String = ""
        Dim numValue As Integer = 0
        Dim ch As String = ""
        Dim alphaPart As String = ""
        Try
            studentcode = studentcode.Replace("-", "")
            For i As Integer = 1 To studentcode.Length
                ch = Mid(studentcode, i, 1)
                If IsNumeric(ch) Then
                    numPart &= ch
                Else
                    alphaPart &= ch
                End If
            Next
            numValue = CInt(Val(numPart))
            newCode = alphaPart & numValue.ToString("00000")
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GenerateStudentCode]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return newCode
    End Function

#End Region

#Region "Import"

    ''' <summary>
    ''' Imports the MASTER.DBF rows shown in the grid into accountmaster, one INSERT for each row
    ''' with a non-blank NAME. The DELETE's condition 1=-1 matches no rows, so existing accounts
    ''' stay, and the call only decides whether the import goes ahead. TABLE_SCHEMA then holds the
    ''' accountmaster columns, so GetDataType can type each mapped column.
    ''' </summary>
    Private Function Import_AC_Master() As Boolean
        Dim retVal As Boolean = False
        Dim fieldName As String = ""
        Dim colNames As String = ""
        Dim colValues As String = ""
        Dim strSQL As String = ""
        Dim dataType As String = ""
        Dim cellValue As String = ""
        Dim accountIds As String = GetAccountIDs()
        Dim dosCode As String = ""
        Dim deleteSQL As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Import..."
            ImportProgress.Value = 0
            ImportProgress.Maximum = DataGrid.Rows.Count
            ImportProgress.Visible = True
            Application.DoEvents()
            deleteSQL = "DELETE FROM `accountmaster` where (1=-1);"
            If Services.ExecuteQuery(deleteSQL, True, CONN) Then
                Using adapter As New MySqlDataAdapter("SHOW COLUMNS FROM `accountmaster`;", CONN)
                    adapter.Fill(TABLE_SCHEMA)
                End Using
                With DataGrid
                    ' Rows come from the grid rather than the file, so rows removed with
                    ' Shift+Delete are not imported; row 0 is the header.
                    For rowIdx As Integer = 1 To .Rows.Count - 1
                        colNames = "TRNASID,"
                        ' The ID is fetched again for each row after the previous insert, so each
                        ' call sees the rows already added.
                        colValues = Services.GetMaxNo("accountmaster", "TRNASID", "", CONN).ToString & ","
                        dosCode = ""
                        If .GetDataDisplay(rowIdx, "NAME").Trim.Length > 0 Then
                            For colIdx As Integer = 0 To .Cols.Count - 1
                                ' GetMySQLField turns the DBF column name into an accountmaster
                                ' column; an empty result means the DBF column is not imported.
                                fieldName = GetMySQLField(.Cols(colIdx).Name, ImportEnum.AccountMaster)
                                If fieldName.Trim.Length > 0 Then
                                    colNames = colNames & fieldName & ","
                                    ' The type text comes from SHOW COLUMNS, for example
                                    ' varchar(35); GetSize takes the number inside the brackets,
                                    ' 35, as the length passed on below.
                                    dataType = GetDataType(fieldName)
                                    Select Case Mid(dataType, 1, 3).ToUpper
                                        Case "INT", "DOU"
                                            colValues = colValues & Val(.GetDataDisplay(rowIdx, colIdx)).ToString & ","
                                        Case "DAT"
                                            cellValue = Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType)))
                                            cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("`", "").Replace("%", "")
                                            If IsDate(cellValue) Then
                                                cellValue = DateTime.Parse(cellValue).ToString("yyyy/MM/dd")
                                            Else
                                                cellValue = New DateTime(1979, 5, 26).ToString("yyyy/MM/dd")
                                            End If
                                            colValues = colValues & "'" & cellValue & "',"
                                        Case Else
                                            ' The account code is handled separately. The stored
                                            ' ACCODE comes from validator.GetAccode with 6, while
                                            ' the original DOS code, upper-cased, goes to
                                            ' dos_ac_code through @doscode. dos_ac_code is the key
                                            ' later matched by UpdateAcBrokers, UpdateAcPartyGps,
                                            ' ManageStudentMaster and GetAccountID.
                                            If fieldName.Trim.ToUpper <> "ACCODE" Then
                                                cellValue = validator.GetStringToSave(.GetDataDisplay(rowIdx, colIdx), CInt(GetSize(dataType)), True)
                                                colValues = colValues & "'" & cellValue & "',"
                                            Else
                                                cellValue = validator.GetAccode(Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType))), 6)
                                                cellValue = validator.GetStringToSave(cellValue, 0, True)
                                                colValues = colValues & "'" & cellValue & "',"
                                                colNames &= "dos_ac_code,"
                                                dosCode = .GetDataDisplay(rowIdx, colIdx).ToUpper
                                                colValues = colValues & "@doscode,"
                                            End If
                                    End Select
                                End If
                            Next
                            colNames = Mid(colNames, 1, colNames.Length - 1)
                            colValues = Mid(colValues, 1, colValues.Length - 1)
                            strSQL = "INSERT INTO accountmaster(" & colNames & ") VALUES (" & colValues & ");"
                            ' The parameter is added for every row; when the DBF has no CODE
                            ' column the statement has no @doscode placeholder and dosCode stays
                            ' empty.
                            Using cmd As New MySqlCommand(strSQL, CONN)
                                cmd.Parameters.AddWithValue("@doscode", dosCode)
                                cmd.ExecuteNonQuery()
                            End Using
                            lbl_msg.Text = "Importing Account Master" & Space(3) & rowIdx.ToString & " / " & .Rows.Count.ToString & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                            ImportProgress.Value += 1
                            Application.DoEvents()
                            If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                                COMMIT_SIZE = 0
                                Services.ExecuteQuery("COMMIT;", True, CONN)
                                txt_comtblk.BackColor = Color.Red
                            Else
                                COMMIT_SIZE += 1
                                If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                            End If
                        End If
                    Next
                End With
                retVal = True
            Else
                retVal = False
                MessageBox.Show("Could not clear the existed Account Master entries.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_AC_Master]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            btn_import.Enabled = True
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Clears student and inserts each STUDENT.DBF grid row with a non-blank NAME. Under the
    ''' Students mapping, NAME and GR are renamed, the listed extras are dropped, and every other
    ''' column passes through under its own DBF name. Each such column therefore needs a student
    ''' column of the same name so GetDataType can find its type.
    ''' </summary>
    Private Function Import_Student_Master() As Boolean
        Dim retVal As Boolean = False
        Dim fieldName As String = ""
        Dim colNames As String = ""
        Dim colValues As String = ""
        Dim strSQL As String = ""
        Dim dataType As String = ""
        Dim cellValue As String = ""
        Dim deleteSQL As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Import..."
            ImportProgress.Value = 0
            ImportProgress.Maximum = DataGrid.Rows.Count
            ImportProgress.Visible = True
            Application.DoEvents()
            deleteSQL = "DELETE FROM `student`;"
            ' If the DELETE reports failure, nothing is inserted and the step returns False after
            ' a message.
            If Services.ExecuteQuery(deleteSQL, True, CONN) Then
                Using adapter As New MySqlDataAdapter("SHOW COLUMNS FROM `student`;", CONN)
                    adapter.Fill(TABLE_SCHEMA)
                End Using
                With DataGrid
                    For rowIdx As Integer = 1 To .Rows.Count - 1
                        colNames = "TRNASID,"
                        colValues = Services.GetMaxNo("student", "TRNASID", "", CONN).ToString & ","
                        If .GetDataDisplay(rowIdx, "NAME").Trim.Length > 0 Then
                            For colIdx As Integer = 0 To .Cols.Count - 1
                                fieldName = GetMySQLField(.Cols(colIdx).Name, ImportEnum.Students)
                                If fieldName.Trim.Length > 0 Then
                                    colNames = colNames & fieldName & ","
                                    dataType = GetDataType(fieldName)
                                    Select Case Mid(dataType, 1, 3).ToUpper
                                        Case "INT", "DOU"
                                            colValues = colValues & Val(.GetDataDisplay(rowIdx, colIdx)).ToString & ","
                                        Case "DAT"
                                            ' Unlike the other imports, the date text here is not
                                            ' cut to a column size before parsing.
                                            cellValue = .GetDataDisplay(rowIdx, colIdx)
                                            cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("`", "").Replace("%", "")
                                            If IsDate(cellValue) Then
                                                cellValue = DateTime.Parse(cellValue).ToString("yyyy/MM/dd")
                                            Else
                                                cellValue = New DateTime(1979, 5, 26).ToString("yyyy/MM/dd")
                                            End If
                                            colValues = colValues & "'" & cellValue & "',"
                                        Case Else
                                            cellValue = validator.GetStringToSave(.GetDataDisplay(rowIdx, colIdx), CInt(GetSize(dataType)), True)
                                            colValues = colValues & "'" & cellValue & "',"
                                    End Select
                                End If
                            Next
                            colNames = Mid(colNames, 1, colNames.Length - 1)
                            colValues = Mid(colValues, 1, colValues.Length - 1)
                            strSQL = "INSERT INTO `student` (" & colNames & ") VALUES (" & colValues & ");"
                            Services.ExecuteQuery(strSQL, True, CONN)
                            lbl_msg.Text = "Importing Student Master" & Space(3) & rowIdx.ToString & " / " & .Rows.Count.ToString & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                            ImportProgress.Value += 1
                            Application.DoEvents()
                            If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                                COMMIT_SIZE = 0
                                Services.ExecuteQuery("COMMIT;", True, CONN)
                                txt_comtblk.BackColor = Color.Red
                            Else
                                COMMIT_SIZE += 1
                                If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                            End If
                        End If
                    Next
                End With
                retVal = True
            Else
                retVal = False
                MessageBox.Show("Could not clear the existed Student Master entries.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_Student_Master]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            btn_import.Enabled = True
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Returns the distinct non-zero AcTrnasID values of menumaster as a comma-separated list; ids
    ''' 3 and 7, for example, give "3,7". With no rows, or after a failed query and its message, it
    ''' returns an empty string.
    ''' </summary>
    Private Function GetAccountIDs() As String
        Dim ids As String = ""
        Dim strSQL As String = ""
        Dim table As New DataTable
        Try
            strSQL = "SELECT DISTINCT menumaster.`AcTrnasID` as ID FROM `menumaster` where menumaster.`AcTrnasID`<>0;"
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.Fill(table)
            End Using
            For Each row As DataRow In table.Rows
                ids = ids & row("ID").ToString & ","
            Next
            ' The Contains check keeps Mid from being called with a negative length on an empty
            ' list.
            If ids.Contains(",") Then ids = Mid(ids, 1, ids.Length - 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            table.Dispose()
        End Try
        Return ids
    End Function

    ''' <summary>
    ''' Clears acgroupmaster and inserts each GROUP.DBF row with a non-blank NAME, with SHOW fixed
    ''' to 1. No ID is generated: the DBF GR column becomes TRNASID, which is the value accounts
    ''' carry in AcTypeGrpID, so UpdateAcGroups can join the two.
    ''' </summary>
    Private Function Import_AC_Groups() As Boolean
        Dim retVal As Boolean = False
        Dim fieldName As String = ""
        Dim colNames As String = ""
        Dim colValues As String = ""
        Dim strSQL As String = ""
        Dim dataType As String = ""
        Dim cellValue As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Import..."
            ImportProgress.Value = 0
            ImportProgress.Maximum = DataGrid.Rows.Count
            ImportProgress.Visible = True
            Application.DoEvents()
            If Services.ExecuteQuery("DELETE FROM `acgroupmaster`;", True, CONN) Then
                Using adapter As New MySqlDataAdapter("SHOW COLUMNS FROM `acgroupmaster`;", CONN)
                    adapter.Fill(TABLE_SCHEMA)
                End Using
                With DataGrid
                    For rowIdx As Integer = 1 To .Rows.Count - 1
                        ' SHOW is wrapped in backticks because it is also a MySQL keyword.
                        colNames = "`SHOW`,"
                        colValues = "'1',"
                        If .GetDataDisplay(rowIdx, "NAME").Trim.Length > 0 Then
                            For colIdx As Integer = 0 To .Cols.Count - 1
                                fieldName = GetMySQLField(.Cols(colIdx).Name, ImportEnum.GroupMaster)
                                If fieldName.Trim.Length > 0 Then
                                    colNames = colNames & fieldName & ","
                                    dataType = GetDataType(fieldName)
                                    Select Case Mid(dataType, 1, 3).ToUpper
                                        Case "INT", "DOU"
                                            colValues = colValues & Val(.GetDataDisplay(rowIdx, colIdx)).ToString & ","
                                        Case "DAT"
                                            cellValue = Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType)))
                                            cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("`", "").Replace("%", "")
                                            If IsDate(cellValue) Then
                                                cellValue = DateTime.Parse(cellValue).ToString("yyyy/MM/dd")
                                            Else
                                                cellValue = New DateTime(1979, 5, 26).ToString("yyyy/MM/dd")
                                            End If
                                            colValues = colValues & "'" & cellValue.Trim & "',"
                                        Case Else
                                            cellValue = validator.GetStringToSave(.GetDataDisplay(rowIdx, colIdx), CInt(GetSize(dataType)), True)
                                            colValues = colValues & "'" & cellValue & "',"
                                    End Select
                                End If
                            Next
                            colNames = Mid(colNames, 1, colNames.Length - 1)
                            colValues = Mid(colValues, 1, colValues.Length - 1)
                            strSQL = "INSERT INTO acgroupmaster(" & colNames & ") VALUES (" & colValues & ");"
                            Services.ExecuteQuery(strSQL, True, CONN)
                            lbl_msg.Text = "Importing Account Master Group" & Space(3) & rowIdx.ToString & " / " & .Rows.Count.ToString & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                            ImportProgress.Value += 1
                            Application.DoEvents()
                            If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                                COMMIT_SIZE = 0
                                Services.ExecuteQuery("COMMIT;", True, CONN)
                                txt_comtblk.BackColor = Color.Red
                            Else
                                COMMIT_SIZE += 1
                                If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                            End If
                        End If
                    Next
                End With
                retVal = True
            Else
                retVal = False
                MessageBox.Show("Could not clear the existed Account Group entries.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_AC_Groups]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            btn_import.Enabled = True
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Clears companymaster and inserts each COMPANY.DBF row with a non-blank CCODE, which itself
    ''' becomes TRNASID. Text values also pass through validator.RemoveNull with the column type.
    ''' After a success, btn_import_Click sets CoAYear and records the import, and SetCompanyMaster
    ''' later reads these rows ordered by TrnasID.
    ''' </summary>
    Private Function Import_CompanyMaster() As Boolean
        Dim retVal As Boolean = False
        Dim fieldName As String = ""
        Dim colNames As String = ""
        Dim colValues As String = ""
        Dim strSQL As String = ""
        Dim dataType As String = ""
        Dim cellValue As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Import..."
            ImportProgress.Value = 0
            ImportProgress.Maximum = DataGrid.Rows.Count
            ImportProgress.Visible = True
            Application.DoEvents()
            If Services.ExecuteQuery("DELETE FROM `companymaster`;", True, CONN) Then
                Using adapter As New MySqlDataAdapter("SHOW COLUMNS FROM `companymaster`;", CONN)
                    adapter.Fill(TABLE_SCHEMA)
                End Using
                With DataGrid
                    For rowIdx As Integer = 1 To .Rows.Count - 1
                        ' No ID column is prefilled here, because the DBF supplies TRNASID through
                        ' CCODE.
                        colNames = ""
                        colValues = ""
                        If .GetDataDisplay(rowIdx, "CCODE").Trim.Length > 0 Then
                            For colIdx As Integer = 0 To .Cols.Count - 1
                                fieldName = GetMySQLField(.Cols(colIdx).Name, ImportEnum.CompanyMaster)
                                If fieldName.Trim.Length > 0 Then
                                    colNames = colNames & fieldName & ","
                                    dataType = GetDataType(fieldName)
                                    Select Case Mid(dataType, 1, 3).ToUpper
                                        Case "INT", "DOU"
                                            colValues = colValues & Val(.GetDataDisplay(rowIdx, colIdx)).ToString & ","
                                        Case "DAT"
                                            cellValue = Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType)))
                                            cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("`", "").Replace("%", "")
                                            If IsDate(cellValue) Then
                                                cellValue = DateTime.Parse(cellValue).ToString("yyyy/MM/dd")
                                            Else
                                                cellValue = New DateTime(1979, 5, 26).ToString("yyyy/MM/dd")
                                            End If
                                            colValues = colValues & "'" & cellValue.Trim & "',"
                                        Case Else
                                            cellValue = validator.GetStringToSave(.GetDataDisplay(rowIdx, colIdx), CInt(GetSize(dataType)), True)
                                            colValues += "'" + validator.RemoveNull(dataType, cellValue) + "',"
                                    End Select
                                End If
                            Next
                            colNames = Mid(colNames, 1, colNames.Length - 1)
                            colValues = Mid(colValues, 1, colValues.Length - 1)
                            strSQL = "INSERT INTO companymaster(" & colNames & ") VALUES (" & colValues & ");"
                            Services.ExecuteQuery(strSQL, True, CONN)
                            lbl_msg.Text = "Importing Company Master " & Space(3) & rowIdx.ToString & " / " & .Rows.Count.ToString & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                            ImportProgress.Value += 1
                            Application.DoEvents()
                            If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                                COMMIT_SIZE = 0
                                Services.ExecuteQuery("COMMIT;", True, CONN)
                                txt_comtblk.BackColor = Color.Red
                            Else
                                COMMIT_SIZE += 1
                                If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                            End If
                        End If
                    Next
                End With
                retVal = True
            Else
                retVal = False
                MessageBox.Show("Could not clear the existed Company Master entries.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_CompanyMaster]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            btn_import.Enabled = True
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Clears addless_master and imports each TAX.DBF row with a non-blank TNM, rewriting some
    ''' columns. TCD goes to ALRemark through a parameter. A BASE of % becomes Percentage and
    ''' anything else Default. KIND S becomes LESS and A becomes ADD. The DOS account code becomes
    ''' an account ID through GetAccountID, so the account master must be imported first. After the
    ''' INSERT, a second statement writes ALFormula for the new row.
    ''' </summary>
    Private Function Import_TaxMaster() As Boolean
        Dim retVal As Boolean = False
        Dim fieldName As String = ""
        Dim colNames As String = ""
        Dim colValues As String = ""
        Dim strSQL As String = ""
        Dim dataType As String = ""
        Dim cellValue As String = ""
        Dim newId As Integer = 0
        Dim formula As String = ""
        Dim taxCode As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Import..."
            ImportProgress.Value = 0
            ImportProgress.Maximum = DataGrid.Rows.Count
            ImportProgress.Visible = True
            Application.DoEvents()
            If Services.ExecuteQuery("DELETE FROM `addless_master`;", True, CONN) Then
                Using adapter As New MySqlDataAdapter("SHOW COLUMNS FROM `addless_master`;", CONN)
                    adapter.Fill(TABLE_SCHEMA)
                End Using
                With DataGrid
                    For rowIdx As Integer = 1 To .Rows.Count - 1
                        colNames = "TRNASID,"
                        colValues = Services.GetMaxNo("addless_master", "TRNASID", "", CONN).ToString & ","
                        ' Val stops at the first comma, so colValues "5," gives 5, this row's ID,
                        ' which the formula UPDATE below targets.
                        newId = CInt(Val(colValues))
                        formula = ""
                        taxCode = ""
                        If .GetDataDisplay(rowIdx, "TNM").Trim.Length > 0 Then
                            For colIdx As Integer = 0 To .Cols.Count - 1
                                fieldName = GetMySQLField(.Cols(colIdx).Name, ImportEnum.TaxMaster)
                                If fieldName.Trim.Length > 0 Then
                                    colNames = colNames & fieldName & ","
                                    dataType = GetDataType(fieldName)
                                    Select Case Mid(dataType, 1, 3).ToUpper
                                        Case "INT", "DOU"
                                            If fieldName.ToUpper <> "ACTRNASID" Then
                                                colValues = colValues & Val(.GetDataDisplay(rowIdx, colIdx)).ToString & ","
                                            Else
                                                ' ACTRNASID is not read from its own cell: the
                                                ' accode cell is looked up among the accounts'
                                                ' dos_ac_code values, giving 0 when none matches.
                                                colValues = colValues & GetAccountID(.GetDataDisplay(rowIdx, "accode")).ToString & ","
                                            End If
                                        Case "DAT"
                                            cellValue = Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType)))
                                            cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("`", "").Replace("%", "")
                                            If IsDate(cellValue) Then
                                                cellValue = DateTime.Parse(cellValue).ToString("yyyy/MM/dd")
                                            Else
                                                cellValue = New DateTime(1979, 5, 26).ToString("yyyy/MM/dd")
                                            End If
                                            colValues = colValues & "'" & cellValue.Trim & "',"
                                        Case Else
                                            ' These three fields read their source by DBF name
                                            ' (TCD, BASE, KIND) rather than by the current column
                                            ' index; they only reach this point when their MySQL
                                            ' type is neither numeric nor date.
                                            Select Case fieldName.ToUpper
                                                Case "ALREMARK"
                                                    cellValue = .GetDataDisplay(rowIdx, "TCD")
                                                    taxCode = cellValue
                                                    colValues = colValues & "@tcd,"
                                                Case "ALOUTPUT"
                                                    cellValue = .GetDataDisplay(rowIdx, "BASE")
                                                    If cellValue = "%" Then
                                                        formula = "%"
                                                        colValues &= "'Percentage',"
                                                    Else
                                                        formula = ""
                                                        colValues &= "'Default',"
                                                    End If
                                                Case "ALBEHAVIOR"
                                                    cellValue = .GetDataDisplay(rowIdx, "KIND")
                                                    If cellValue = "S" Then
                                                        colValues &= "'LESS',"
                                                    ElseIf cellValue = "A" Then
                                                        colValues &= "'ADD',"
                                                    Else
                                                        colValues &= "'',"
                                                    End If
                                                Case Else
                                                    cellValue = validator.GetStringToSave(.GetDataDisplay(rowIdx, colIdx), CInt(GetSize(dataType)), True)
                                                    colValues = colValues & "'" & cellValue & "',"
                                            End Select
                                    End Select
                                End If
                            Next
                            colNames = Mid(colNames, 1, colNames.Length - 1)
                            colValues = Mid(colValues, 1, colValues.Length - 1)
                            strSQL = "INSERT INTO addless_master(" & colNames & ") VALUES (" & colValues & ");"
                            Using cmd As New MySqlCommand(strSQL, CONN)
                                cmd.Parameters.AddWithValue("@tcd", taxCode)
                                cmd.ExecuteNonQuery()
                            End Using
                            ' Percentage entries store the formula text for OnAmount times
                            ' RateAmount divided by 100, and others store the text for OnAmount
                            ' plus RateAmount; the UPDATE ends with COMMIT.
                            If formula = "%" Then
                                formula = "OnAmount;*;RateAmount;/;100"
                                strSQL = "update addless_master set ALFormula='" & formula & "' where (TrnasID=" & newId & "); commit;"
                            Else
                                formula = "OnAmount;+;RateAmount"
                                strSQL = "update addless_master set ALFormula='" & formula & "' where (TrnasID=" & newId & "); commit;"
                            End If
                            Services.ExecuteQuery(strSQL, True, CONN)
                            lbl_msg.Text = "Importing Tax Master " & Space(3) & rowIdx.ToString & " / " & .Rows.Count.ToString & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                            ImportProgress.Value += 1
                            Application.DoEvents()
                            If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                                COMMIT_SIZE = 0
                                Services.ExecuteQuery("COMMIT;", True, CONN)
                                txt_comtblk.BackColor = Color.Red
                            Else
                                COMMIT_SIZE += 1
                                If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                            End If
                        End If
                    Next
                End With
                retVal = True
            Else
                retVal = False
                MessageBox.Show("Could not clear the existed Tax entries.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_TaxMaster]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            btn_import.Enabled = True
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Inserts each QUAL.DBF row with a non-blank QNAME1 into itemmaster. Unlike the other imports,
    ''' itemmaster is not cleared first, so existing items stay. The DOS tax code lands in
    ''' ADDLESS_DESC for UpdateTCD to resolve later. RATE1 to RATE5 are only imported when the
    ''' rate-level option is checked.
    ''' </summary>
    Private Function Import_Items() As Boolean
        Dim retVal As Boolean = False
        Dim fieldName As String = ""
        Dim colNames As String = ""
        Dim colValues As String = ""
        Dim strSQL As String = ""
        Dim dataType As String = ""
        Dim cellValue As String = ""
        COMMIT_SIZE = 0
        Try
            TABLE_SCHEMA.Reset()
            btn_import.Enabled = False
            lbl_msg.Text = "Preparing to Import..."
            ImportProgress.Value = 0
            ImportProgress.Maximum = DataGrid.Rows.Count
            ImportProgress.Visible = True
            Application.DoEvents()
            Using adapter As New MySqlDataAdapter("SHOW COLUMNS FROM `itemmaster`;", CONN)
                adapter.Fill(TABLE_SCHEMA)
            End Using
            With DataGrid
                For rowIdx As Integer = 1 To .Rows.Count - 1
                    colNames = "TRNASID,"
                    colValues = Services.GetMaxNo("itemmaster", "TRNASID", "", CONN).ToString & ","
                    If .GetDataDisplay(rowIdx, "QNAME1").Trim.Length > 0 Then
                        For colIdx As Integer = 0 To .Cols.Count - 1
                            fieldName = GetMySQLField(.Cols(colIdx).Name, ImportEnum.ItemMaster)
                            If fieldName.Trim.Length > 0 Then
                                colNames = colNames & fieldName & ","
                                dataType = GetDataType(fieldName)
                                Select Case Mid(dataType, 1, 3).ToUpper
                                    Case "INT", "DOU"
                                        colValues = colValues & Val(.GetDataDisplay(rowIdx, colIdx)).ToString & ","
                                    Case "DAT"
                                        cellValue = Mid(.GetDataDisplay(rowIdx, colIdx), 1, CInt(GetSize(dataType)))
                                        cellValue = cellValue.Replace(",", "").Replace("'", "").Replace("`", "").Replace("%", "")
                                        If IsDate(cellValue) Then
                                            cellValue = DateTime.Parse(cellValue).ToString("yyyy/MM/dd")
                                        Else
                                            cellValue = New DateTime(1979, 5, 26).ToString("yyyy/MM/dd")
                                        End If
                                        colValues = colValues & "'" & cellValue & "',"
                                    Case Else
                                        cellValue = validator.GetStringToSave(.GetDataDisplay(rowIdx, colIdx), CInt(GetSize(dataType)), True)
                                        colValues = colValues & "'" & cellValue & "',"
                                End Select
                            End If
                        Next
                        colNames = Mid(colNames, 1, colNames.Length - 1)
                        colValues = Mid(colValues, 1, colValues.Length - 1)
                        strSQL = "INSERT INTO itemmaster(" & colNames & ") VALUES (" & colValues & ");"
                        Services.ExecuteQuery(strSQL, True, CONN)
                        lbl_msg.Text = "Importing Item Master" & Space(3) & rowIdx.ToString & " / " & .Rows.Count.ToString & Space(5) & (ImportProgress.Value / ImportProgress.Maximum * 100).ToString("0") & " %"
                        ImportProgress.Value += 1
                        Application.DoEvents()
                        If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                            COMMIT_SIZE = 0
                            Services.ExecuteQuery("COMMIT;", True, CONN)
                            txt_comtblk.BackColor = Color.Red
                        Else
                            COMMIT_SIZE += 1
                            If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                        End If
                    End If
                Next
            End With
            retVal = True
        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [Import_Items]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lbl_msg.Text = ""
            ImportProgress.Value = 0
            ImportProgress.Visible = False
            btn_import.Enabled = True
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Looks up tax entries whose ALRemark equals the given DOS tax code, as stored by
    ''' Import_TaxMaster; the code is passed as a parameter.
    ''' </summary>
    Private Function GetAddLessData(ByVal pTCD As String) As DataTable
        Dim strSQL As String = ""
        Dim table As New DataTable
        Try
            strSQL = "select * from addless_master where (ALRemark=@tcd);"
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.Parameters.AddWithValue("@tcd", pTCD)
                adapter.Fill(table)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetAddLessData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            table.Dispose()
        End Try
        Return table
    End Function

    ''' <summary>
    ''' Returns the TrnasID of the first account whose dos_ac_code equals the given code, or 0 when
    ''' none matches or the lookup fails.
    ''' </summary>
    Public Function GetAccountID(ByVal doscode As String) As Integer
        Dim accountId As Integer = 0
        Dim strSQL As String = ""
        Dim table As New DataTable
        Try
            strSQL = "select trnasid from accountmaster where (dos_ac_code=@doscode);"
            Using adapter As New MySqlDataAdapter(strSQL, CONN)
                adapter.SelectCommand.Parameters.AddWithValue("@doscode", doscode)
                adapter.Fill(table)
            End Using
            If table.Rows.Count > 0 Then accountId = CInt(Val(table.Rows(0)("TrnasID")))
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetAccountID]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            table.Dispose()
        End Try
        Return accountId
    End Function

#End Region

#Region "Enum"
    ''' <summary>
    ''' Chooses which column mapping GetMySQLField applies. Each value matches one import step;
    ''' ArrangeDefaultsas is used by SetCompanyMaster and Students by the student import.
    ''' </summary>
    Public Enum ImportEnum
        AccountMaster = 0
        GroupMaster = 1
        TaxMaster = 2
        ItemMaster = 3
        CompanyMaster = 4
        ArrangeDefaultsas = 5
        Students = 6
    End Enum
#End Region

#Region "Get/Set Fields"
    ''' <summary>
    ''' Maps a source column name, compared upper-cased, to the MySQL column for the chosen table;
    ''' an empty result tells the import loops to leave that column out. For every table except
    ''' Students, unlisted names give an empty string. For Students, unlisted names pass through
    ''' unchanged and the listed extras are dropped. The five item rate columns are only mapped when
    ''' CHK_RATELVL is checked.
    ''' </summary>
    Private Overloads Function GetMySQLField(ByVal dbfColName As String, ByVal typeEmum As ImportMasterForm.ImportEnum) As String
        'Purpose : Get mysql database feild name to set MYSQL database.
        Dim retStr As String = ""
        Try
            Select Case typeEmum
                Case ImportEnum.AccountMaster
                    Select Case dbfColName.ToUpper
                        ' Besides ACCODE, Import_AC_Master also keeps the original code in
                        ' dos_ac_code.
                        Case "CODE" : retStr = "ACCODE"
                        Case "GCODE" : retStr = "GCODE"
                        Case "NAME" : retStr = "ACNAME"
                        Case "ADD1" : retStr = "ACFLATNO"
                        Case "ADD2" : retStr = "ACSTREETRD"
                        Case "ADD3" : retStr = "ACOTHERS"
                        Case "CITY" : retStr = "CITYNAME"
                        Case "PANO" : retStr = "ACPAN"
                        Case "PHONE" : retStr = "ACPHONE"
                        Case "DHARA" : retStr = "ACDHARA"
                        Case "SDAYS" : retStr = "ACSDAYS"
                        Case "EMAIL" : retStr = "ACEMAIL"
                        Case "FAX" : retStr = "ACFAX"
                        Case "PERSON" : retStr = "ACPERSON"
                        Case "MOBILE" : retStr = "MOBILE"
                        Case "BROKER" : retStr = "BROKER"
                        Case "TYPE" : retStr = "ACTYPE"
                        ' GR carries the group number that UpdateAcGroups joins to
                        ' acgroupmaster.TrnasID.
                        Case "GR" : retStr = "ACTYPEGRPID"
                        Case "TDSNO" : retStr = "ACTAN"
                        Case "EX_NO" : retStr = "ACEXISENO"
                        Case "GST" : retStr = "ACGSTTIN"
                        Case "CST" : retStr = "ACCSTTIN"
                        Case "PIN" : retStr = "ACPIN"
                        Case "TDS" : retStr = "ACTDS"
                        Case "DAYS" : retStr = "ACDAYS"
                        Case "TRAN" : retStr = "TRAN"
                        Case "TERMS" : retStr = "ACTERMS"
                        Case "STCODE" : retStr = "STCODE"
                    End Select
                Case ImportEnum.GroupMaster
                    Select Case dbfColName.ToUpper
                        Case "NAME" : retStr = "ACGPNAME"
                        Case "TYPE" : retStr = "ACGPTYPE"
                        Case "GR" : retStr = "TRNASID"
                    End Select
                Case ImportEnum.ItemMaster
                    Select Case dbfColName.ToUpper
                        Case "QNAME1" : retStr = "ITEMNAME"
                        Case "PER" : retStr = "PER"
                        Case "RATE" : retStr = "ITEMSALERATE"
                        Case "CUT" : retStr = "CUT"
                        Case "QCODE" : retStr = "ITCODE"
                        ' The DOS tax code sits in the item's description column until UpdateTCD
                        ' replaces it.
                        Case "TCD" : retStr = "ADDLESS_DESC"
                        Case "RATE1" : If CHK_RATELVL.Checked = True Then retStr = "RL_01" Else retStr = ""
                        Case "RATE2" : If CHK_RATELVL.Checked = True Then retStr = "RL_02" Else retStr = ""
                        Case "RATE3" : If CHK_RATELVL.Checked = True Then retStr = "RL_03" Else retStr = ""
                        Case "RATE4" : If CHK_RATELVL.Checked = True Then retStr = "RL_04" Else retStr = ""
                        Case "RATE5" : If CHK_RATELVL.Checked = True Then retStr = "RL_05" Else retStr = ""
                    End Select
                Case ImportEnum.TaxMaster
                    Select Case dbfColName.ToUpper
                        Case "TNM" : retStr = "ALDESCPTN"
                        Case "BASE" : retStr = "ALOUTPUT"
                        Case "RT" : retStr = "RATEAMOUNT"
                        Case "TCD" : retStr = "ALREMARK"
                        Case "KIND" : retStr = "ALBEHAVIOR"
                        ' This target is filled from GetAccountID rather than copied from the
                        ' cell.
                        Case "ACCODE" : retStr = "ACTRNASID"
                    End Select
                Case ImportEnum.CompanyMaster
                    Select Case dbfColName.ToUpper
                        ' The DOS company code becomes the row ID directly.
                        Case "CCODE" : retStr = "TRNASID"
                        Case "ACODE" : retStr = "ACCODE"
                        Case "CMODE" : retStr = "DESTINATION"
                        Case "SHORT" : retStr = "COSHTNAME"
                        Case "CNM" : retStr = "CONAME"
                        Case "CADD1" : retStr = "COSHOPNO"
                        Case "CADD2" : retStr = "COSTREETRD"
                        Case "CITY" : retStr = "COOTHERS"
                        Case "PHONE" : retStr = "COPHONE"
                        Case "CST" : retStr = "COCENTRALTIN"
                        Case "GST" : retStr = "COSTATETIN"
                        Case "TDSNO" : retStr = "COTAN"
                        Case "PANO" : retStr = "COPAN"
                    End Select
                Case ImportEnum.ArrangeDefaultsas
                    Select Case dbfColName.ToUpper
                        Case "CONAME" : retStr = "CONAME"
                        Case "COSHTNAME" : retStr = "COSHTNAME"
                        ' The company's ID in companymaster is stored as COID in
                        ' existedcompanyinfo.
                        Case "TRNASID" : retStr = "COID"
                        Case "COAYEAR" : retStr = "COAYEAR"
                        Case "COPAN" : retStr = "PANNO"
                    End Select
                Case ImportEnum.Students
                    Select Case dbfColName.ToUpper
                        Case "NAME" : retStr = "ST_NAME"
                        Case "GR" : retStr = "ACTYPEGRPID"
                        Case "DOS_CODE" : retStr = ""
                        Case "IMG_NAME" : retStr = ""
                        Case "VH_TYPE" : retStr = ""
                        Case "EMAIL" : retStr = ""
                        Case "MOB" : retStr = ""
                        Case "GENDER" : retStr = ""
                        Case "TYPE" : retStr = ""
                        Case Else : retStr = dbfColName
                    End Select
            End Select
            Return retStr
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetMySQLField]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return retStr
        End Try
    End Function

    Private Function GetSize(ByVal flddatatype As String) As String
        'Purpose : Get the size of field size [char(20) = 20]
        Dim strSIZE As String = ""
        Try
            ' Returns the text between the first pair of brackets, so char(20) gives 20. A type
            ' with no bracket, such as text, makes the index fail; a message is shown and an empty
            ' string comes back.
            strSIZE = flddatatype.Split("(")(1).Split(")")(0)
            Return strSIZE
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetSize]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return strSIZE
        End Try
    End Function

    ''' <summary>
    ''' Looks the column up in TABLE_SCHEMA, so the right SHOW COLUMNS result must be loaded first,
    ''' and returns its Type text, such as varchar(35). DataTable.Select compares strings
    ''' case-insensitively by default, so the upper-case names from GetMySQLField match mixed-case
    ''' columns. An unknown column shows a message and returns three spaces, which the callers'
    ''' switch treats as text.
    ''' </summary>
    Private Function GetDataType(ByVal fldName As String) As String
        Dim strtype As String = Space(3)
        Dim Rows() As DataRow = Nothing
        Try
            Rows = TABLE_SCHEMA.Select("Field='" & fldName & "'")
            strtype = CStr(Rows(0).Item("Type"))
            Return strtype
        Catch ex As Exception
            strtype = Space(3)
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetDataType]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return strtype
        Finally
            Rows = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Each option's handler reloads the grid from its own DBF when it becomes checked; this is how
    ''' btn_import_Click's move to the next option brings in the next file.
    ''' </summary>
    Private Sub rb_mster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_mster.CheckedChanged
        If rb_mster.Checked = True Then
            btn_import.Text = "&Import [F8]"
            LoadDBFData()
        End If
    End Sub

    Private Sub rb_group_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_group.CheckedChanged
        If rb_group.Checked = True Then
            btn_import.Text = "&Import [F8]"
            LoadDBFData()
        End If
    End Sub

    Private Sub rb_items_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_items.CheckedChanged
        If rb_items.Checked = True Then
            btn_import.Text = "&Import [F8]"
            LoadDBFData()
        End If
    End Sub

    ''' <summary>
    ''' Arrange changes the button caption, which LoadDBFData reads to show accountmaster instead of
    ''' a DBF; unchecking Arrange puts the import caption back.
    ''' </summary>
    Private Sub rb_arrange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_arrange.CheckedChanged
        If rb_arrange.Checked = True Then
            btn_import.Text = "&Arrange [F8]"
            LoadDBFData()
        Else
            btn_import.Text = "&Import [F8]"
        End If
    End Sub

    Private Sub rb_company_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_company.CheckedChanged
        If rb_company.Checked = True Then
            btn_import.Text = "&Import [F8]"
            LoadDBFData()
        End If
    End Sub

    ''' <summary>
    ''' Any edit to the block size sets the counter to -1; in the passes that compare before
    ''' incrementing, the next row then commits and counting restarts from 0.
    ''' </summary>
    Private Sub txt_comtblk_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_comtblk.TextChanged
        COMMIT_SIZE = -1
    End Sub

    Private Sub rb_addless_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_addless.CheckedChanged
        If rb_addless.Checked = True Then
            btn_import.Text = "&Import [F8]"
            LoadDBFData()
        End If
    End Sub

    ''' <summary>
    ''' Shift+Delete alone, after a confirmation that defaults to No, removes the current grid row;
    ''' since the imports read the grid, that row is then left out.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If (e.Control = False) And (e.Shift = True) And (e.Alt = False) And (e.KeyCode = Keys.Delete) Then
            Dim d As DialogResult = MessageBox.Show("Are you sure you want to delete this row?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If d = Windows.Forms.DialogResult.Yes Then
                DataGrid.Rows.Remove(DataGrid.Row)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads STUDENT.DBF into the grid when the student option becomes checked.
    ''' </summary>
    Private Sub rb_STUDENTS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_STUDENTS.CheckedChanged
        If rb_STUDENTS.Checked = True Then
            btn_import.Text = "&Import [F8]"
            LoadDBFData()
        End If
    End Sub

End Class
