' Creates a new accounting-year MySQL database and fills it from a source year, or from the
' "schemasas" template when no year database exists yet. LoadMe fills the start-year choices, sets
' the source and target database names, checks for the MySQL command-line tools in the server's
' bin folder and then shows the form modally. The create button runs a fixed chain in which each
' step runs only if the one before returned True: a schema-only dump, CREATE DATABASE, restore of
' the dump, copying of listed tables, rewriting of the company dates, re-registering the companies
' in "defaultsas", and copying of the option rows. All the steps share the one connection opened
' in the constructor and switch its current database with ChangeDatabase. Option Compare Text
' makes every string "=" and Select Case comparison in the file case-insensitive.
Option Compare Text

Imports GARRETRA.Core
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services

Public Class newyearform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built for "defaultsas"; supplies the server, user, port and password for the command-line
    ''' tools, and is used for ExecuteQuery and GetMaxNo.
    ''' </summary>
    Private Services As Fetch
    ''' <summary>
    ''' Opened in the constructor and kept for the form's lifetime; the steps move it between the
    ''' source, target and "defaultsas" databases, and FormClosing closes it.
    ''' </summary>
    Private CONN As MySqlConnection
    Private NEW_YEAR_DB As String
    ''' <summary>
    ''' The database whose structure is dumped and whose rows are copied; LoadMe sets it to
    ''' "schemasas" when no year database exists.
    ''' </summary>
    Private SOURCE_YEAR_DB As String
    ''' <summary>
    ''' Temp dump path that GenerateStructure writes, RestStructure reads, and btn_create_Click
    ''' deletes after a successful restore.
    ''' </summary>
    Private SQL_FILE As String
    ''' <summary>
    ''' The server's bin folder; GenerateStructure and RestStructure overwrite it with the
    ''' GetShortPathName result, so later calls reuse that value.
    ''' </summary>
    Private BASE_DIR As String
    Private SYSMANGE As sysmanage.APIImplements
    Private _COMNFNC As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Set by btn_create_Click and returned by LoadMe once ShowDialog returns; it becomes True only
    ''' in the innermost branch of the create chain.
    ''' </summary>
    Private RETURN_VALUE As Boolean
    ''' <summary>
    ''' "start-end" year such as "2025-2026"; it is written to COAYEAR, pCoAYear and AC_YEAR, and
    ''' its two halves give the company dates.
    ''' </summary>
    Private NEW_YEAR As String

    ''' <summary>
    ''' Opens the connection immediately, so a server that cannot be reached makes construction
    ''' throw before LoadMe can run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        NEW_YEAR_DB = ""
        SOURCE_YEAR_DB = ""
        BASE_DIR = ""
        NEW_YEAR = ""

        SYSMANGE = New sysmanage.APIImplements
        _COMNFNC = New comfunc
        SQL_FILE = ""
        RETURN_VALUE = False
        ' The progress bar stays hidden through the dump, create and restore steps and is shown
        ' only for the row-copy steps.
        pbar.Visible = False

        Services = New Fetch("defaultsas")
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub



    ''' <summary>
    ''' newyear and sourceyear are "start-end" strings, e.g. "2024-2025", which gives database
    ''' "garretra20242025". The dialog is shown only when both mysql.exe and mysqldump.exe are in the
    ''' server's bin folder. Returns True only when every step of the create sequence succeeded.
    ''' </summary>
    Public Function LoadMe(ByVal parent As Form, ByVal newyear As String, ByVal sourceyear As String, ByVal isAnyDBExist As Boolean) As Boolean
        Text = "Create New Database for " & newyear
        lbl_pro_text.Text = ""
        lbl_process.Text = ""

        CMB_NYR1.BeginUpdate()
        Dim _dbnme As String = ""
        ' Offers start years 2015 through 2024 whose database does not exist yet, e.g. 2015 checks
        ' "garretra20152016".
        Dim _yr As Integer = 2015
        For _i As Integer = 1 To 10
            _dbnme = "garretra" & _yr.ToString & (_yr + 1).ToString
            If _COMNFNC.IsDatabaseExisted(_dbnme, CONN) = False Then
                CMB_NYR1.Items.Add(_yr.ToString)
            End If
            _yr += 1
        Next
        ' The requested start year is added after the loop whether or not its database exists, and
        ' it is added as the number from Val, e.g. "2025-2026" adds 2025.
        CMB_NYR1.Items.Add(Val(newyear.Split("-")(0)))
        CMB_NYR1.EndUpdate()


        ' With newyear "2025-2026" and sourceyear "2024-2025" this gives combo "2025", label
        ' "-2026", source "garretra20242025" and target "garretra20252026".
        If isAnyDBExist = True Then
            lbl_source_year.Text = sourceyear
            CMB_NYR1.Text = newyear.Split("-")(0)
            lbl_newyear.Text = "-" & newyear.Split("-")(1)
            SOURCE_YEAR_DB = "garretra" & sourceyear.Replace("-", "")
            NEW_YEAR_DB = "garretra" & newyear.Replace("-", "")
        Else
            lbl_source_year.Text = "Default Meta Data"
            CMB_NYR1.Text = Now.Year.ToString
            lbl_newyear.Text = "-" & (Now.Year + 1).ToString
            SOURCE_YEAR_DB = "schemasas"
            NEW_YEAR_DB = "garretra" & CMB_NYR1.Text & lbl_newyear.Text.Replace("-", "")
        End If

        ' The Server object is used only to read BaseDirectory and is disposed straight after.
        Using CORE As New Server("defaultsas")
            BASE_DIR = CORE.BaseDirectory & "\bin"
        End Using

        ' Stores the path with backslashes; ToolExists and DoProcess turn them back into "/" where
        ' that is the separator.
        BASE_DIR = BASE_DIR.Replace("/", "\")
        ' ShowDialog blocks until the form closes, so the Return below gives whatever
        ' btn_create_Click left in RETURN_VALUE.
        If ToolExists("mysql.exe") = True Then
            If ToolExists("mysqldump.exe") = True Then
                Me.ShowDialog(parent)
            Else
                RETURN_VALUE = False
                MessageBox.Show("mysqldump.exe missing from " & BASE_DIR & ".",
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                Return RETURN_VALUE
            End If
        Else
            RETURN_VALUE = False
            MessageBox.Show("mysql.exe missing from " & BASE_DIR & ".",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return RETURN_VALUE
        End If

        Return RETURN_VALUE
    End Function

    ''' <summary>
    ''' Where "/" separates paths (Mono on Linux) the server's tools are named without ".exe".
    ''' </summary>
    Private Function ToolExists(ByVal name As String) As Boolean
        ' E.g. "C:\srv\bin" checks "C:\srv\bin\mysql.exe", while "\srv\bin" checks
        ' "/srv/bin/mysql".
        If IO.Path.DirectorySeparatorChar = "\"c Then Return IO.File.Exists(BASE_DIR & "\" & name)
        Return IO.File.Exists((BASE_DIR & "\" & name).Replace("\", "/").Replace(".exe", ""))
    End Function

    Private Sub newyearform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Exceptions here are swallowed, so the Finally block still gets to close the connection.
        Try
            SYSMANGE = Nothing
            _COMNFNC = Nothing

            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' ConnectionState.Closed is 0, so any other state counts as True and leads to Close.
            If CONN.State Then
                CONN.Close()
            End If
        End Try
    End Sub

    Private Sub newyearform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 acts as Cancel and F8 acts as Create, both by clicking the button so that the same
        ' handlers run.
        If e.KeyCode = Keys.F9 Then
            btn_cancel.PerformClick()
        End If
        If e.KeyCode = Keys.F8 Then
            btn_create.PerformClick()
        End If
    End Sub

    Private Sub btn_create_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles _
        btn_create.Enter, btn_cancel.Enter
        ' Both buttons share this handler and the Leave handler, which together show the focused
        ' button in red.
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_create_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles _
        btn_create.Leave, btn_cancel.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' mysqldump with -d writes only the table definitions and no rows, and --routines adds the
    ''' stored routines; the shell's "&gt;" writes the output into SQL_FILE.
    ''' </summary>
    Private Function GenerateStructure() As Boolean
        Dim ret_val As Boolean = False
        Dim cont As String = ""
        Try
            lbl_pro_text.Text = "Process:"
            lbl_process.Text = "Creating Database Structure Model for " & NEW_YEAR & "..."
            Application.DoEvents()
            ' The command line is unquoted and split on spaces, so the tool path is built from the
            ' GetShortPathName result instead of the raw folder.
            BASE_DIR = SYSMANGE.GetShortPathName(BASE_DIR, sysmanage.APIImplements.DirectoryPathLength.Length256)
            ' The name comes from the current second and millisecond, e.g. "DMP_7_250.sasdmp" in the
            ' temp folder (a drive root such as c:\ is not there on every system).
            SQL_FILE = IO.Path.GetTempPath() & "DMP_" & Now.Second.ToString & "_" & Now.Millisecond.ToString & ".sasdmp"
            ' E.g. "...\mysqldump.exe -d  -hdbhost -uroot -P3306 garretra20242025 --routines >
            ' ...DMP_7_250.sasdmp"; the server name is lower-cased, and no password appears
            ' because DoProcess supplies it through MYSQL_PWD.
            cont = BASE_DIR & "\mysqldump.exe -d  " & _
                "-h" & Services.GetServer.ToLower & " " & _
                "-u" & Services.GetUser & " " & _
                "-P" & Services.GetPort.ToString & " " & _
                SOURCE_YEAR_DB & " --routines > " & SQL_FILE

            ' DoProcess returns True once the shell has started and exited; it does not read the
            ' tool's exit code.
            ret_val = DoProcess(cont)
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GenerateStructure", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Feeds the dump into NEW_YEAR_DB through "&lt;". The database must already exist, which is
    ''' why CreateDatabase runs before this step.
    ''' </summary>
    Private Function RestStructure() As Boolean
        Dim ret_val As Boolean = False
        Dim cont As String = ""
        Try
            lbl_pro_text.Text = "Process:"
            lbl_process.Text = "Restoring Structure to New Database " & NEW_YEAR & "..."
            Application.DoEvents()
            BASE_DIR = SYSMANGE.GetShortPathName(BASE_DIR, sysmanage.APIImplements.DirectoryPathLength.Length256)
            cont = BASE_DIR & "\mysql.exe" & _
                  " -h" & Services.GetServer.ToLower & " " & _
                  "-u" & Services.GetUser & " " & _
                  "-P" & Services.GetPort.ToString & " " & _
                  NEW_YEAR_DB & " < " & SQL_FILE

            ret_val = DoProcess(cont)
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - RestStructure", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' arg is a whole shell line, redirection included, so it runs through a shell and not as a
    ''' direct executable.
    ''' </summary>
    Private Function DoProcess(ByVal arg As String) As Boolean
        Dim ret_val As Boolean = False
        Dim myProcess As New Process
        Dim MyProcess2 As New Process

        Try
            With MyProcess2
                ' No cmd.exe where "/" separates paths (Mono on Linux): /bin/sh runs the line there under
                ' setsid (no terminal, as cmd.exe has no window), its backslashes read as separators and
                ' the programs named without ".exe".
                .StartInfo.FileName = If(IO.Path.DirectorySeparatorChar = "\"c, "cmd.exe", "setsid")
                ' E.g. "\srv\bin\mysql.exe -hdb ..." becomes "/srv/bin/mysql -hdb ..." inside
                ' single quotes, with any embedded ' written as '\''. Only ".exe" followed by a
                ' space is removed.
                .StartInfo.Arguments = If(IO.Path.DirectorySeparatorChar = "\"c, " /c " & arg, "-w /bin/sh -c '" & arg.Replace("\", "/").Replace(".exe ", " ").Replace("'", "'\''") & "'")
                .StartInfo.UseShellExecute = False
                ' MySQL client programs read MYSQL_PWD as the password, which keeps it off the
                ' command line. Setting EnvironmentVariables requires UseShellExecute to be False.
                .StartInfo.EnvironmentVariables("MYSQL_PWD") = Services.Password
                .StartInfo.CreateNoWindow = True
                .StartInfo.RedirectStandardOutput = False
                .Start()
                ' Blocks the UI thread until the tool finishes; the status labels were repainted
                ' with DoEvents just before this call.
                .WaitForExit()
                ret_val = True
            End With
        Catch ex As ComponentModel.Win32Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Win32Exception [DoProcess]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Exception [DoProcess]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            MyProcess2.Dispose()
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Returns the result of ExecuteQuery. After an exception the function reaches End Function
    ''' without a Return, which in VB yields False.
    ''' </summary>
    Private Function CreateDatabase() As Boolean
        Try
            lbl_pro_text.Text = "Process:"
            lbl_process.Text = "Creating Database for " & NEW_YEAR & "..."
            Application.DoEvents()
            Return Services.ExecuteQuery("CREATE DATABASE " & NEW_YEAR_DB & ";", True, CONN)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - CreateDatabase", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' The order is required: the dump needs the source database, CREATE must come before the
    ''' restore, and the tables must exist before any INSERT ... SELECT. Button2 makes "No" the
    ''' default answer.
    ''' </summary>
    Private Sub btn_create_Click(sender As Object, e As EventArgs) Handles btn_create.Click
        RETURN_VALUE = False
        If MessageBox.Show("You are about to create new Database for " & NEW_YEAR & "." & vbCrLf &
                           "Are you sure you want to create?",
                           My.Application.Info.Title & " - Confirm Database Creation",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question,
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Try
                btn_create.Enabled = False
                btn_cancel.Enabled = False

                If GenerateStructure() Then
                    If CreateDatabase() Then
                        If RestStructure() Then
                            ' The dump file is deleted only after a successful restore; failures
                            ' before that point leave it in the temp folder.
                            IO.File.Delete(SQL_FILE)

                            pbar.Visible = True
                            If TransferEntries() Then
                                If SettingCompanyMaster() Then
                                    If SettingDefaultsas() Then
                                        If SettingOptions() Then
                                            RETURN_VALUE = True
                                            With New GARRETRA.License.Licx
                                                If .IsLicxExisted(Me.CONN) Then .ExtendDay(CONN, "", 60)
                                            End With
                                        End If
                                    End If
                                End If
                            End If

                            ' The form closes whenever the restore succeeded, even if a later step
                            ' failed; RETURN_VALUE then stays False.
                            pbar.Visible = False
                            Me.Close()
                        End If
                    End If
                End If
            Catch ex As Exception
            Finally
                ' Buttons are re-enabled here whatever the outcome, so after a failure in the
                ' first three steps the form stays open and the user can retry.
                btn_create.Enabled = True
                btn_cancel.Enabled = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the rows of each listed source table into the same-named table of the new database.
    ''' INSERT ... SELECT * matches columns by position, and this works because the target tables
    ''' were restored from the source's own dump.
    ''' </summary>
    Private Function TransferEntries() As Boolean
        Dim ret_val As Boolean = False
        Dim DT As New DataTable
        Dim SQL As String = ""
        Try
            CONN.ChangeDatabase(SOURCE_YEAR_DB)
            Using CMD As New MySqlDataAdapter("SHOW TABLES;", CONN)
                CMD.Fill(DT)
            End Using

            pbar.Value = 0
            pbar.Maximum = DT.Rows.Count
            If DT.Rows.Count > 0 Then
                lbl_pro_text.Text = "Process:"
                lbl_process.Text = "Exporting Data.."
                Application.DoEvents()

                ' The statements name both databases explicitly, so the current database matters
                ' only to the connection.
                CONN.ChangeDatabase(NEW_YEAR_DB)
                For Each dr As DataRow In DT.Rows
                    If IsTableCanTransfer(dr(0).ToString) = True Then
                        If dr(0).ToString.ToUpper = "PRODUCTIONMST" Then
                            'completed purchase does'nt copy in new year
                            SQL = "INSERT `" & NEW_YEAR_DB & "`.`" & dr(0).ToString & "` SELECT * FROM " & _
                                  "`" & SOURCE_YEAR_DB & "`.`" & dr(0).ToString & "` WHERE (`UPD`='0');"
                        Else
                            SQL = "INSERT `" & NEW_YEAR_DB & "`.`" & dr(0).ToString & "` SELECT * FROM " & _
                                  "`" & SOURCE_YEAR_DB & "`.`" & dr(0).ToString & "`;"
                        End If
                        ' The return value is not checked, so a failed insert does not stop the
                        ' loop; only an exception ends it.
                        Services.ExecuteQuery(SQL, True, CONN)
                    End If
                    ' The bar advances for every table, copied or not, so it ends at Maximum,
                    ' which is the table count.
                    pbar.Value += 1
                    Application.DoEvents()
                Next
            End If

            ret_val = True
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - TransferEntries", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
            ' Leaves the connection on "defaultsas", whatever happened above.
            CONN.ChangeDatabase("defaultsas")
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Trimmed, upper-cased whitelist, e.g. "ItemMaster " gives "ITEMMASTER" and returns True.
    ''' Tables not listed keep only the structure from the restore and start empty.
    ''' </summary>
    Private Function IsTableCanTransfer(ByVal tblename As String) As Boolean
        Dim ret_val As Boolean = False
        Try
            Select Case tblename.Trim.ToUpper
                Case "OPENINGMST", "PRINTMASTER", "REPORTSETTING", "SETTINGS", "BANKMST",
                        "ACCOUNTMASTER", "ACGROUPMASTER", "ADDLESS_MASTER", "AREAMASTER",
                        "CITYMASTER", "COMAPNYTYPEMASTER", "COMPANYMASTER", "DESIGNMASTER",
                        "HASTEMASTER", "HOLIDAYS", "INPUTDESIGN_CHILD", "INPUTDESIGN_MASTER",
                        "ITEM_SUB", "ITEMMASTER", "MENUMASTER", "MESSAGING", "PARTY_GWHT",
                        "PARTY_ITEM_TRANS", "STATEMASTER", "TRANSPORTERMASTER", "MENU_RUN",
                        "UNITMST", "ITEM_RLVL", "STKTYPE", "PRODUCTIONMST", "SMS", "SLABS",
                        "SUBITEMGRP", "TERMS_AG", "SALESMAN", "COLORMST", "CATLOG",
                        "CHEQUEMASTER", "ACCSUB", "LABLES", "SMSFRM", "ACMST_SUB", "CATLOGTRANS",
                        "DYEINGMSTR", "GSTSLBMST", "STSTICAL", "STUDENT", "XLIMPSTRUC",
                        "TRETMST", "HSNMST", "GST_STATES", "PURCHERMST", "PURCHER_TRANS",
                        "SIZEMST", "DIAG_ITEMS"
                    ret_val = True
                Case Else
                    ret_val = False
            End Select
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - IsTableCanTransfer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' For each company row, keeps the day and month of fromdt and todate and replaces the year
    ''' with NEW_YEAR's start and end year respectively.
    ''' </summary>
    Private Function SettingCompanyMaster() As Boolean
        Dim ret_val As Boolean = False
        Dim DT As New DataTable
        Dim SQL As String = ""

        Dim _fdt As String = ""
        Dim _tdate As String = ""
        Dim _year As Integer = 0
        Dim _tyear As Integer = 0

        Try
            pbar.Value = 0
            pbar.Maximum = 1

            lbl_pro_text.Text = "Process:"
            lbl_process.Text = "Setting-up Accounting Period..."
            Application.DoEvents()
            CONN.ChangeDatabase(NEW_YEAR_DB)

            SQL = "SELECT * FROM companymaster;"

            Using CMD As New MySqlDataAdapter(SQL, CONN)
                CMD.Fill(DT)
            End Using

            If DT.Rows.Count > 0 Then
                For Each dr As DataRow In DT.Rows
                    ' E.g. fromdt 1 Apr 2024 becomes "01/04/2024"; Mid keeps "01/04/", NEW_YEAR
                    ' "2025-2026" adds "2025", and the value is stored as "2025/04/01". A todate
                    ' of 31 Mar 2025 becomes "2026/03/31" the same way.
                    _fdt = Date.Parse(dr("fromdt").ToString).ToString("dd/MM/yyyy")
                    _year = Val(NEW_YEAR.Split("-")(0))
                    _fdt = Mid(_fdt, 1, 6) & _year.ToString
                    _fdt = Date.Parse(_fdt).ToString("yyyy/MM/dd")

                    _tdate = Date.Parse(dr("todate").ToString).ToString("dd/MM/yyyy")
                    _tyear = Val(NEW_YEAR.Split("-")(1))
                    _tdate = Mid(_tdate, 1, 6) & _tyear.ToString
                    _tdate = Date.Parse(_tdate).ToString("yyyy/MM/dd")

                    SQL = "UPDATE COMPANYMASTER SET COAYEAR='" & NEW_YEAR & "'," & _
                          "fromdt='" & _fdt & "',todate='" & _tdate & "',closed='0' " & _
                          "where (TrnasID=" & dr("TrnasID").ToString & ");"
                    ' ret_val is overwritten on every row, so the function returns the last row's
                    ' result. With no rows it stays False and the chain stops after the message.
                    ret_val = Services.ExecuteQuery(SQL, True, CONN)
                Next
            Else
                MessageBox.Show("Company Master is empty!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            pbar.Value += 1
            Application.DoEvents()
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SettingCompanyMaster", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
            CONN.ChangeDatabase("defaultsas")
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Rebuilds the rows in defaultsas.existedcompanyinfo for NEW_YEAR_DB, one per company in the
    ''' new database. nature comes from defaultsas.conature and falls back to 'TRADERS' when no row
    ''' matches.
    ''' </summary>
    Private Function SettingDefaultsas() As Boolean
        Dim ret_val As Boolean = False
        Dim DT As New DataTable
        Dim SQL As String = ""

        Try
            pbar.Value = 0
            lbl_pro_text.Text = "Process:"
            lbl_process.Text = "Updating Default Database..."
            Application.DoEvents()
            CONN.ChangeDatabase(NEW_YEAR_DB)
            SQL = "SELECT `companymaster`.*,IFNULL(`defaultsas`.`conature`.nature,'TRADERS') AS nature " & _
                  "FROM `companymaster` LEFT OUTER JOIN `defaultsas`.`conature` ON " & _
                  "(`companymaster`.CoNatureBuss = `defaultsas`.`conature`.TrnasID) ORDER BY TrnasID;"
            Using CMD As New MySqlDataAdapter(SQL, CONN)
                CMD.Fill(DT)
            End Using

            CONN.ChangeDatabase("defaultsas")
            ' Deleting first means a repeated run replaces the rows for this database instead of
            ' adding a second set.
            SQL = "DELETE FROM existedcompanyinfo WHERE DatabaseNme='" & NEW_YEAR_DB & "';"
            Services.ExecuteQuery(SQL, True, CONN)

            If DT.Rows.Count > 0 Then
                pbar.Maximum = DT.Rows.Count
                Using cmd As New MySqlCommand("Insert_ExistedCompanies", CONN)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandTimeout = CONN.ConnectionTimeout
                    For Each dr As DataRow In DT.Rows
                        With cmd
                            ' A fresh key comes from GetMaxNo for each row, after the previous
                            ' row's insert. pCoID is the company's TrnasID in the new database.
                            .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("existedcompanyinfo", "TrnasID", "", CONN))
                            .Parameters.AddWithValue("pCoName", dr("CoName"))
                            .Parameters.AddWithValue("pCoShtName", dr("CoShtName"))
                            .Parameters.AddWithValue("pCoID", dr("TrnasID"))
                            .Parameters.AddWithValue("pCoAYear", NEW_YEAR)
                            .Parameters.AddWithValue("pDatabaseNme", NEW_YEAR_DB)
                            .Parameters.AddWithValue("pPANNo", dr("CoPAN"))
                            .Parameters.AddWithValue("pCompanyNature", dr("nature"))
                            .ExecuteNonQuery()
                            ' Clearing the parameters lets the same command be reused; without it
                            ' AddWithValue would keep adding a second set of the same parameter
                            ' names.
                            .Parameters.Clear()

                            pbar.Value += 1
                            Application.DoEvents()
                        End With
                    Next
                End Using
            End If

            ret_val = True
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SettingDefaultsas", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' Copies the sasopt rows of the source year into new rows for NEW_YEAR, after deleting any
    ''' rows NEW_YEAR already has. It queries whatever database CONN is on, which is "defaultsas"
    ''' after SettingDefaultsas.
    ''' </summary>
    Private Function SettingOptions() As Boolean
        Dim ret_val As Boolean = False
        Dim DT As New DataTable
        Dim SQL As String = ""
        Dim col As String = ""
        Dim val As String = ""

        Try
            pbar.Value = 0
            lbl_pro_text.Text = "Process:"
            lbl_process.Text = "Updating Option Settngs..."
            Application.DoEvents()

            SQL = "SELECT * FROM sasopt WHERE AC_YEAR='" & MySqlHelper.EscapeString(lbl_source_year.Text) & "'"
            Using CMD As New MySqlDataAdapter(SQL, CONN)
                CMD.Fill(DT)
            End Using

            SQL = "DELETE FROM sasopt WHERE AC_YEAR='" & NEW_YEAR & "';"
            Services.ExecuteQuery(SQL, True, CONN)

            If DT.Rows.Count > 0 Then
                pbar.Maximum = DT.Rows.Count
                For Each dr As DataRow In DT.Rows
                    ' Builds the column and value lists in matching order: ID comes from GetMaxNo,
                    ' AC_YEAR becomes NEW_YEAR, and every other column becomes an escaped quoted
                    ' string (a DBNull becomes '').
                    For Each dc As DataColumn In DT.Columns
                        col &= dc.ColumnName & ","
                        Select Case dc.ColumnName.ToUpper
                            Case "ID"
                                val &= Services.GetMaxNo("sasopt", "ID", "", CONN).ToString & ","
                            Case "AC_YEAR"
                                val &= "'" & NEW_YEAR & "',"
                            Case Else
                                val &= "'" & MySqlHelper.EscapeString(dr(dc).ToString) & "',"
                        End Select
                    Next
                    ' Drops the trailing comma, e.g. "ID,AC_YEAR,OPT," becomes "ID,AC_YEAR,OPT".
                    ' For a row (5,'2024-2025','Y') the statement is "INSERT INTO sasopt
                    ' (ID,AC_YEAR,OPT) VALUES (<GetMaxNo>,'2025-2026','Y');".
                    col = Mid(col, 1, col.Length - 1)
                    val = Mid(val, 1, val.Length - 1)
                    SQL = "INSERT INTO sasopt (" & col & ") VALUES (" & val & ");"
                    Services.ExecuteQuery(SQL, True, CONN)
                    ' Both lists are reset so that the next row starts from empty strings.
                    col = ""
                    val = ""
                    pbar.Value += 1
                    Application.DoEvents()
                Next
            End If

            ret_val = True
        Catch ex As Exception
            ret_val = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SettingOptions", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try

        Return ret_val
    End Function

    ''' <summary>
    ''' This is the only place NEW_YEAR is set. E.g. choosing "2024" gives "-2025", database
    ''' "garretra20242025" and year "2024-2025".
    ''' </summary>
    Private Sub CMB_NYR1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_NYR1.SelectedIndexChanged
        lbl_newyear.Text = "-" & (Val(CMB_NYR1.Text) + 1).ToString
        NEW_YEAR_DB = "garretra" & CMB_NYR1.Text & lbl_newyear.Text.Replace("-", "")
        NEW_YEAR = CMB_NYR1.Text & "-" & (Val(CMB_NYR1.Text) + 1).ToString
        Me.Text = "Create New Database for " & NEW_YEAR
    End Sub

End Class
