' Imports pending bills from the DOS version's DBF files into the MySQL billmaster table of a
' chosen company, through a modal form. The caller builds the form with a database name and
' company nature, then calls ShowMeNow, which stores the source company id, adds any missing
' tracking columns and lists the target companies. Choosing a folder opens an OLE DB dBASE
' connection and writes a SELECT for the checked mode into txt_sql; running it fills the flx grid.
' Importing walks the grid rows and builds one INSERT per row, mapping column names with
' GetMySQLCol and formatting values by the billmaster schema. Mill outward rows also get btrans
' and takas rows, both import paths send periodic COMMIT statements, and two further tools update
' sales remarks and delete imported bills by menu type.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms.DialogResult

Public Class pendingtransform
    ''' <summary>
    ''' DBF source connection. SetOledb replaces it whenever a folder is chosen, ExecuteQuery and
    ''' the take read in ImportMillOutward run against it, and CloseMe closes it. It stays Nothing
    ''' until a folder has been accepted.
    ''' </summary>
    Dim oledbconn As OleDbConnection = Nothing
    ''' <summary>
    ''' Built from the database name; every lookup, id allocation and statement on the MySQL side
    ''' goes through this object together with CONN.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch  '// For accessning RaldaDor.dll
    ''' <summary>
    ''' Single MySQL connection, opened in the constructor and kept open while the form lives. Every
    ''' MySQL adapter, command and Services call in this class uses it, and CloseMe closes it.
    ''' </summary>
    Dim CONN As MySqlConnection

    '//Veriable
    Dim CO_ID As Integer = 0    '// Company ID; Send From Main Form
    Dim USER_ID As Integer = 0  '// User ID; Send From Main Form
    ''' <summary>
    ''' Counts rows processed since the last COMMIT statement. Both import loops reset it to 0 at
    ''' the start, and txt_comtblk_TextChanged sets it to -1 so that the next processed row forces a
    ''' COMMIT.
    ''' </summary>
    Dim COMMIT_SIZE As Integer = 0
    ''' <summary>
    ''' Reset and refilled from SHOW COLUMNS at the start of each import, so GetDataType and GetSize
    ''' always read the column types of the current table.
    ''' </summary>
    Dim DTBLE_SCHEMA As DataTable 'Holds billmaster table schema
    Dim validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' Account codes from the DBF that matched no accountmaster row during the current import, each
    ''' stored once. It is cleared when an import is confirmed and displayed by ShowMissingCodes.
    ''' </summary>
    Dim mCodeAry As ArrayList
    ''' <summary>
    ''' True when the company nature starts with AGE in any letter case. Agency mode limits the form
    ''' to purchases, swaps the two account columns used for CCD and SCD, negates voucher numbers
    ''' and passes each saved bill on to BillSaver.
    ''' </summary>
    Dim _ISAGENCY As Boolean
    ''' <summary>
    ''' Opens CONN here, before ShowMeNow runs, because GetCompanies and InitialUpdate need a live
    ''' connection. Open is not inside a Try, so a connection failure reaches the code that creates
    ''' the form.
    ''' </summary>
    Public Sub New(ByVal database As String, ByVal CompanyNature As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Mid takes the first three characters of the upper-cased nature. For example, 'Agency'
        ' gives 'AGE' and sets the flag, while a shorter value such as 'AG' leaves it False.
        _ISAGENCY = (Mid(CompanyNature.ToUpper, 1, 3) = "AGE")
        mCodeAry = New ArrayList
        DTBLE_SCHEMA = New DataTable

        '// Add any initialization after the InitializeComponent() call.
        validator = New GARRETRA.Validators.verify


        Services = New RaldaDor.Services.Fetch(database)

        ' The connection string comes from Services, so that object has to exist before this line
        ' runs.
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()

    End Sub

    ''' <summary>
    ''' Runs when the form closes. It releases the helper objects, then closes both connections in
    ''' Finally even if a release step threw; errors from the release steps are ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try


            'Release all objects here
            mCodeAry = Nothing
            DTBLE_SCHEMA.Dispose()
            Me.validator = Nothing
            Me.Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)


        Catch ex As Exception

        Finally
            ' Only closes the DBF connection if one was opened, since it is Nothing until a folder
            ' has been chosen.
            If Not IsNothing(oledbconn) Then
                If oledbconn.State = ConnectionState.Closed Then
                Else
                    oledbconn.Close()
                End If
            End If
            If Not CONN.State = ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Maps the checked mode radio button to the menu type that is written into billmaster.MenuType
    ''' and used in every lookup and delete. It returns 0 when no mode is checked, which makes both
    ''' import functions skip all rows. Agency purchases get 10001 and ordinary purchases get 100,
    ''' so the two kinds of purchase import never match each other's bills.
    ''' </summary>
    Private Function GetWinMenuType() As Integer
        Dim lMenuType As Integer = 0
        Try
            If rb_purchase.Checked Then
                If Not _ISAGENCY Then
                    lMenuType = 100
                Else
                    lMenuType = 10001 ' for new version only
                End If
            End If
            If rb_sales.Checked Then lMenuType = 200
            If rb_greypurchase.Checked Then lMenuType = 1100
            If rb_mills.Checked Then lMenuType = 3200

        Catch ex As Exception

        End Try
        Return lMenuType
    End Function
    ''' <summary>
    ''' Menu caption for the menumaster row that btn_import_Click adds for this menu type after a
    ''' successful import; empty when no mode is checked.
    ''' </summary>
    Private Function GetWinMenuDesc() As String
        Dim MenuDesc As String = ""
        Try
            If rb_purchase.Checked Then MenuDesc = "OLD YEAR PURCHASES"
            If rb_sales.Checked Then MenuDesc = "OLD YEAR SALES"
            If rb_greypurchase.Checked Then MenuDesc = "OLD YEAR GREY PURCHASES"
            If rb_mills.Checked Then MenuDesc = "OLD YEAR SEND TO MILL"

        Catch ex As Exception

        End Try
        Return MenuDesc
    End Function
    ''' <summary>
    ''' Parent menu name stored in that same menumaster row.
    ''' </summary>
    Private Function GetWinMenuParant() As String
        Dim MenuDesc As String = ""
        Try
            If rb_purchase.Checked Then MenuDesc = "Purchases"
            If rb_sales.Checked Then MenuDesc = "Sales"
            If rb_greypurchase.Checked Then MenuDesc = "Purchase"
            If rb_mills.Checked Then MenuDesc = "Mill Outward"

        Catch ex As Exception

        End Try
        Return MenuDesc
    End Function
    ''' <summary>
    ''' Transaction direction for the menumaster row: purchases and grey purchases are INWARD, while
    ''' sales and mill sends are OUTWARD.
    ''' </summary>
    Private Function GetWinMenuTrType() As String
        Dim MenuDesc As String = ""
        Try
            If rb_purchase.Checked Then MenuDesc = "INWARD"
            If rb_sales.Checked Then MenuDesc = "OUTWARD"
            If rb_greypurchase.Checked Then MenuDesc = "INWARD"
            If rb_mills.Checked Then MenuDesc = "OUTWARD"

        Catch ex As Exception

        End Try
        Return MenuDesc
    End Function
    ''' <summary>
    ''' Opens the chosen folder as an OLE DB dBASE IV source and refreshes the query text. With
    ''' these providers the Data Source is the folder itself and each .DBF file in it acts as a
    ''' table, which is why GetQuery can name BILL and MBILL directly.
    ''' </summary>
    Private Sub SetOledb()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A previous connection that is still open is disposed before being replaced, so
            ' switching folders does not leave the old one open.
            If Not IsNothing(oledbconn) Then
                If Not oledbconn.State = ConnectionState.Closed Then
                    oledbconn.Dispose()
                End If
            End If

            Dim connstr As String = ""

            ' Uses the Jet 4.0 provider on a 32-bit OS and the ACE 12.0 provider on a 64-bit OS;
            ' the chosen provider has to be installed on the machine.
            If Environment.Is64BitOperatingSystem = False Then
                connstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txt_folder.Text & ";Extended Properties=dBASE IV;"
            Else
                connstr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & txt_folder.Text & ";Extended Properties=dBASE IV;"
            End If

            oledbconn = New OleDbConnection(connstr)
            oledbconn.Open()
            ' Writing txt_sql raises its TextChanged handler, which enables btn_exec only when the
            ' query is not blank.
            txt_sql.Text = GetQuery()
        Catch ex As Exception
            ' Clearing the query on failure disables btn_exec through that same handler, so no
            ' query can be run against a connection that did not open.
            txt_sql.Text = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [SetOledb]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds the DBF SELECT for the checked mode. As a side effect it relabels btnClean and puts
    ''' into its Tag the menu type that CleanImportedData deletes by. Each query keeps only rows
    ''' whose UPD starts with F, whose TYPE is one of the mode's codes and whose COCD equals CO_ID,
    ''' so ShowMeNow must have set CO_ID first. It returns an empty string when no mode is checked.
    ''' </summary>
    Private Function GetQuery() As String
        Dim pQuery As String = ""
        Try
            ' The remark button is disabled here and turned on again only for sales, because
            ' UpdatePRemark changes only MenuType 200 bills.
            btn_upd_rec_remark.Enabled = False
            If rb_sales.Checked Then
                btnClean.Text = "Clean Imported Sales"
                btnClean.Tag = 200
                pQuery = "SELECT * FROM BILL WHERE (UPD LIKE 'F%') AND (TYPE LIKE '1' OR TYPE LIKE 'C' OR TYPE LIKE 'S') AND (COCD=" & CO_ID.ToString & ");"
                btn_upd_rec_remark.Enabled = True
            ElseIf rb_purchase.Checked Then
                btnClean.Text = "Clean Imported Purchases"
                btnClean.Tag = 100
                pQuery = "SELECT * FROM BILL WHERE (UPD LIKE 'F%') AND (TYPE LIKE 'Q' OR TYPE LIKE '2') AND (COCD=" & CO_ID.ToString & ");"
            ElseIf rb_greypurchase.Checked Then
                btnClean.Text = "Clean Imported Grey Purchases"
                btnClean.Tag = 1100
                pQuery = "SELECT * FROM BILL WHERE (UPD LIKE 'F%') AND (TYPE LIKE 'P') AND (COCD=" & CO_ID.ToString & ");"
            ElseIf rb_mills.Checked Then
                btnClean.Text = "Clean Imported Mill Outward"
                btnClean.Tag = 3200
                ' Mill outward reads MBILL instead of BILL, and ImportMillOutward later reads the
                ' matching take rows from mctran in the same folder.
                pQuery = "SELECT * FROM MBILL WHERE (UPD LIKE 'F%') AND (TYPE LIKE '6') AND (COCD=" & CO_ID.ToString & ");"
            End If
        Catch ex As Exception
            pQuery = ""
        End Try
        Return pQuery
    End Function
    ''' <summary>
    ''' Every way of closing the form, including the Close at the end of UpdatePRemark, goes through
    ''' CloseMe.
    ''' </summary>
    Private Sub pendingtransform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Entry point for the caller. It stores the source company and user, sets up the mode controls
    ''' for agency or normal companies, prepares the table and the company list, then shows the form
    ''' modally over parant. CO_ID is set before rb_purchase.Checked changes, because that change
    ''' raises the CheckedChanged handler, which builds a query containing CO_ID.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form, ByVal coid As Integer, ByVal userid As Integer)
        Me.Text = "Import Pending Transactions"
        CO_ID = coid 'Save COID
        USER_ID = userid '//Save UserId
        txt_sql.Enabled = False
        lbl_pro_msg.Text = ""
        pbar.Value = 0

        ' Agency companies can only import purchases, so the other modes and the mill controls are
        ' disabled and purchase is selected in advance.
        rb_sales.Enabled = Not _ISAGENCY
        rb_greypurchase.Enabled = Not _ISAGENCY
        rb_mills.Enabled = Not _ISAGENCY
        chk_MillOut.Enabled = Not _ISAGENCY
        Label5.Enabled = Not _ISAGENCY
        txtSendMill.Enabled = Not _ISAGENCY
        rb_purchase.Checked = _ISAGENCY


        ' GetCompanies must come after the CO_ID assignment because it preselects the company
        ' named by CO_ID. InitialUpdate must run before any import because every INSERT writes the
        ' db, remv_flg and old_billid columns.
        GetCompanies()
        InitialUpdate()
        Me.ShowDialog(parant)
    End Sub
    ''' <summary>
    ''' Function key shortcuts: F9 closes, F6 imports and F3 runs the query. Each one goes through
    ''' the button's click, so the same handlers run.
    ''' </summary>
    Private Sub pendingtransform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then btn_close.PerformClick()
        If e.KeyCode = Keys.F6 Then btn_import.PerformClick()
        If e.KeyCode = Keys.F3 Then btn_exec.PerformClick()
    End Sub

    Private Sub pendingtransform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btn_upd_rec_remark.Enabled = True 'Hiden. Optional. Do not need
    End Sub

    ''' <summary>
    ''' Fills cmb_imprtto with every company in companymaster, using CoName as the text and TrnasID
    ''' as the item id, then selects the entry whose text exactly matches CO_ID's company name.
    ''' Setting SelectedIndex raises cmb_imprtto_SelectedIndexChanged, which copies the id into the
    ''' combo Tag that all inserts use as CoID. If no name matches, FindStringExact returns -1,
    ''' nothing is selected and this method leaves the Tag unset.
    ''' </summary>
    Private Sub GetCompanies()
        Dim strSQl As String = ""

        Dim DT As DataTable = New DataTable
        Dim combo As ComboBox

        Try
            strSQl = "SELECT * FROM companymaster ORDER BY TrnasID;"


            Using da As New MySqlDataAdapter(strSQl, CONN)
                da.Fill(DT)
            End Using

            combo = cmb_imprtto
            ' BeginUpdate and EndUpdate stop repainting while the items are added.
            combo.BeginUpdate()
            combo.Items.Clear()

            For Each row As DataRow In DT.Rows
                combo.Items.Add(New ItemData1(row("CoName"), Val(row("TrnasID")), ""))
            Next

            combo.EndUpdate()
            combo.SelectedIndex = combo.FindStringExact(Services.GetCompanyName(CO_ID, CONN, ""))
            combo = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [GetCompanies]", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Finally

            DT.Dispose()
        End Try
    End Sub
    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Lets the user pick the DBF folder and checks that the expected file is there. Sales and
    ''' agency companies need BILL.DBF, and every other mode needs MBILL.DBF. The query box is
    ''' enabled only when the file exists, and the Finally block opens the DBF connection only in
    ''' that case. Cancelling or a missing file therefore leaves the previous connection and query
    ''' as they were.
    ''' </summary>
    Private Sub btn_browse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        Try
            txt_sql.Enabled = False
            Using dlg As New FolderBrowserDialog
                dlg.ShowNewFolderButton = False

                If rb_sales.Checked Then
                    dlg.Description = "Browse BILL.DBF file location"
                ElseIf _ISAGENCY Then
                    dlg.Description = "Browse BILL.DBF file location"
                Else
                    dlg.Description = "Browse MBILL.DBF file location"
                End If

                ' The dialog always starts at the root of drive C, not at the folder chosen
                ' before.
                dlg.SelectedPath = "C:\"

                Dim dlgres As DialogResult = dlg.ShowDialog()
                If dlgres = Windows.Forms.DialogResult.OK Then
                    txt_folder.Text = dlg.SelectedPath
                Else
                    ' Exit Sub still runs the Finally block, but txt_sql was disabled at the top,
                    ' so SetOledb is not called.
                    Exit Sub
                End If
            End Using

            If rb_sales.Checked Then
                If Not IO.File.Exists(txt_folder.Text & "\BILL.DBF") Then
                    MessageBox.Show("BILL.DBF not found in the specified location.", My.Application.Info.Title & " - DOS Version Data Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btn_browse.Focus()
                Else
                    txt_sql.Enabled = True
                End If
            Else
                If Not _ISAGENCY Then
                    If Not IO.File.Exists(txt_folder.Text & "\MBILL.DBF") Then
                        MessageBox.Show("MBILL.DBF not found in the specified location.", My.Application.Info.Title & " - DOS Version Data Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        btn_browse.Focus()
                    Else
                        txt_sql.Enabled = True
                    End If
                Else
                    If Not IO.File.Exists(txt_folder.Text & "\BILL.DBF") Then
                        MessageBox.Show("BILL.DBF not found in the specified location.", My.Application.Info.Title & " - DOS Version Data Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        btn_browse.Focus()
                    Else
                        txt_sql.Enabled = True
                    End If
                End If
            End If


        Catch ex As Exception
            txt_sql.Enabled = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If txt_sql.Enabled = True Then
                SetOledb()
            End If
        End Try
    End Sub

    Private Sub txt_sql_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_sql.TextChanged
        btn_exec.Enabled = (txt_sql.Text.Trim.Length > 0)
    End Sub

    Private Sub btn_exec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_exec.Click
        ExecuteQuery()
    End Sub
    ''' <summary>
    ''' Adds the four tracking columns that import and re-import depend on. db records the source,
    ''' remv_flg decides whether a re-import may delete a bill, and old_billid and dos_type hold old
    ''' year data. Each ALTER runs in its own Try, so the error MySQL raises for a column that
    ''' already exists is swallowed without stopping the other statements. Running this every time
    ''' the form opens leaves existing columns as they are.
    ''' </summary>
    Private Sub InitialUpdate()
        Try
            Using cmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `db` varchar(11) DEFAULT ' ';", CONN)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try

        Try
            ' The default '0' means the bill can be removed. CanRemove reads this flag, and every
            ' imported bill is written with '0'.
            Using cmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `remv_flg` varchar(1) default '0' COMMENT 'Is this transferred bill can be removed (0-YES 1-NO)';", CONN)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try

        Try
            Using cmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `old_billid` int(11) default '0' COMMENT 'Old year bill id';", CONN)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try

        Try
            Using cmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `dos_type` varchar(5) default '0' COMMENT 'Old year bill type';", CONN)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs the text in txt_sql, which the user may have edited, against the DBF connection and
    ''' binds the result to the flx grid. The grid's first row is the header, so more than one row
    ''' means at least one data row, and only then is Import enabled.
    ''' </summary>
    Private Sub ExecuteQuery()
        Dim DT As DataTable = New DataTable
        Try
            btn_import.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Unbinding first clears the old rows even when the new query fails.
            flx.DataSource = Nothing

            Using da As New OleDbDataAdapter(txt_sql.Text, oledbconn)
                da.Fill(DT)
            End Using
            flx.DataSource = DT

            btn_import.Enabled = (flx.Rows.Count > 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [ExecuteQuery]", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then runs the import for the checked mode: ImportMillOutward for mill
    ''' outward and ImportBills for every other mode. After a successful run it lists the unresolved
    ''' account codes and adds a menumaster entry for the menu type if none exists yet, marked 'T'
    ''' for bills and 'I' for mill outward. The group boxes are disabled during the run so the mode
    ''' and folder cannot change mid-import. The Finally block turns them back on for every path,
    ''' including the early exit and a No answer.
    ''' </summary>
    Private Sub btn_import_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_import.Click
        Dim pSql As String = ""
        Try

            If flx.Rows.Count <= 1 Then
                MessageBox.Show("There is nothing to import.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else

                ' The default button is No, so pressing Enter does not start an import.
                If MessageBox.Show("Are you sure you want to import pending transactions from GARRETRA DOS Version?", My.Application.Info.Title & " - Confirm Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Clearing the missing-code list here means it reports only the codes found in
                    ' this run.
                    mCodeAry.Clear()
                    txt_miss_code.Clear()
                    btn_import.Enabled = False
                    UltraGroupBox1.Enabled = False
                    UltraGroupBox2.Enabled = False

                    If Not rb_mills.Checked Then 'sales
                        If ImportBills() Then
                            ShowMissingCodes()
                            If Services.EntryExist("menumaster", "MenuType", GetWinMenuType.ToString, Nothing, False) <= 0 Then
                                ' The new TrnasID comes from Services.GetMaxNo on menumaster. The
                                ' MenuType text matches the value just looked up, so a second
                                ' import of the same mode finds the entry and adds no new one.
                                pSql = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'" & GetWinMenuDesc() & "','T','" & GetWinMenuType.ToString & "','" & GetWinMenuParant() & "','" & GetWinMenuTrType() & "');"
                                Services.ExecuteQuery(pSql, True, CONN)
                            End If
                            MessageBox.Show("Bills have been imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    Else 'mill outward
                        If ImportMillOutward() Then
                            ShowMissingCodes()
                            If Services.EntryExist("menumaster", "MenuType", GetWinMenuType.ToString, Nothing, False) <= 0 Then
                                pSql = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'" & GetWinMenuDesc() & "','I','" & GetWinMenuType.ToString & "','" & GetWinMenuParant() & "','" & GetWinMenuTrType() & "');"
                                Services.ExecuteQuery(pSql, True, CONN)
                            End If

                            MessageBox.Show("MIll outward have been imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception

        Finally
            btn_import.Enabled = True
            UltraGroupBox1.Enabled = True
            UltraGroupBox2.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Shared by all four mode radios. It runs both for the radio being unchecked and for the one
    ''' being checked. Each time it empties the grid down to its header row, disables Import and
    ''' rebuilds the query text, so rows loaded for one mode cannot be imported under another mode's
    ''' menu type.
    ''' </summary>
    Private Sub rb_sales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_sales.CheckedChanged, rb_mills.CheckedChanged, rb_purchase.CheckedChanged, rb_greypurchase.CheckedChanged
        flx.DataSource = Nothing
        flx.Rows.Count = 1
        btn_import.Enabled = False

        txt_sql.Text = GetQuery()
    End Sub

    ''' <summary>
    ''' Any edit to the commit block size sets the counter to -1. The running import loop then sends
    ''' a COMMIT on its next row and starts counting from 0 again against the new size.
    ''' </summary>
    Private Sub txt_comtblk_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_comtblk.TextChanged
        COMMIT_SIZE = -1
    End Sub

    ''' <summary>
    ''' Stores the selected company's id in the combo Tag and shows it in lbl_cocd. Inserts, lookups
    ''' and remark updates all read the Tag with Val and use it as CoID.
    ''' </summary>
    Private Sub cmb_imprtto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_imprtto.SelectedIndexChanged
        If cmb_imprtto.SelectedIndex >= 0 Then
            Dim r As ItemData1
            r = cmb_imprtto.Items.Item(cmb_imprtto.SelectedIndex)
            lbl_cocd.Text = r.ItemDataID.ToString
            cmb_imprtto.Tag = r.ItemDataID
        End If
    End Sub
    ''' <summary>
    ''' Translates a DBF column name, in any letter case, into the billmaster column it fills. Names
    ''' that are not listed return an empty string, and the import loops skip those columns. BDATE
    ''' and DATE swap roles when millimport is True: for bills, BDATE fills BILLDATE and DATE fills
    ''' CREATEDON, while for mill outward DATE fills BILLDATE and BDATE fills CREATEDON. The result
    ''' is upper-cased, and the callers' Select Case labels are written in upper case to match.
    ''' </summary>
    Private Function GetMySQLCol(ByVal dbfCols As String, Optional ByVal millimport As Boolean = False) As String

        Dim mysqlCol As String = ""
        Try
            Select Case dbfCols.ToUpper
                Case "VNO"
                    mysqlCol = "VOUCHERNO"
                Case "BNO"
                    mysqlCol = "BILL"
                Case "BDATE"
                    If Not millimport Then
                        mysqlCol = "BILLDATE"
                    Else
                        mysqlCol = "CREATEDON"
                    End If
                Case "DATE"
                    If millimport Then
                        mysqlCol = "BILLDATE"
                    Else
                        mysqlCol = "CREATEDON"
                    End If
                Case "CHNO"
                    mysqlCol = "CHALLN"
                Case "CHDATE"
                    mysqlCol = "CHDT"
                Case "CCD"
                    mysqlCol = "CCD"
                Case "SCD"
                    mysqlCol = "SCD"
                Case "BCD"
                    mysqlCol = "BCD"
                Case "GCODE"
                    mysqlCol = "GCODE"
                Case "COCD"
                    mysqlCol = "COCD"
                Case "LRNO"
                    mysqlCol = "LRNUMBER"
                Case "LRDT"
                    mysqlCol = "LRDATE"
                Case "C_NO"
                    mysqlCol = "CASENO"
                Case "WEIGHT"
                    mysqlCol = "WEIGHT"
                Case "FRE"
                    mysqlCol = "FREIGHT"
                Case "PCS"
                    mysqlCol = "TOT_PCS"
                Case "MTS"
                    mysqlCol = "TOT_QTY"
                Case "GAMT"
                    mysqlCol = "GAMT"
                Case "BAMT"
                    mysqlCol = "NETAMOUNT"
                Case "RG_AMT"
                    mysqlCol = "RG_AMT"
                Case "RG_RECD"
                    mysqlCol = "RG_PAID"
                Case "RECD_AMT"
                    mysqlCol = "RECPAYAMOUNT"
                ' TYPE reaches DOS_TYPE through the callers' generic branch, which is what lets
                ' the re-import lookups match on dos_type.
                Case "TYPE"
                    mysqlCol = "DOS_TYPE"

                Case "LOTNO"
                    mysqlCol = "LOTNO" 'Issue

                Case "PRMK"
                    mysqlCol = "BREMARK"

                Case "RMK"
                    mysqlCol = "REMARKS"

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetMySQLCol]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return mysqlCol.ToUpper
    End Function
    ''' <summary>
    ''' Returns the MySQL type text of a billmaster column from DTBLE_SCHEMA, such as varchar(11) or
    ''' int(11), so the schema must already be loaded. When the column is missing, rows(0) throws, a
    ''' warning is shown and three spaces are returned. The callers' switch on the first three
    ''' letters then falls through to its string branch.
    ''' </summary>
    Private Function GetDataType(ByVal fldName As String) As String
        Dim dtype As String = Space(3)
        Dim rows() As DataRow

        Try
            rows = DTBLE_SCHEMA.Select("Field='" & fldName & "'")
            dtype = rows(0)("Type")
        Catch ex As Exception
            dtype = Space(3)
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetDataType]", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            rows = Nothing
        End Try
        Return dtype
    End Function
    ''' <summary>
    ''' Extracts the length from a type text: 'date' gives 10, and 'varchar(20)' gives the text
    ''' inside the first parentheses, 20. A type without parentheses throws inside the Try, shows a
    ''' warning and returns an empty string.
    ''' </summary>
    Private Function GetSize(ByVal flddatatype As String) As String
        Dim size As String = ""
        Try
            If flddatatype.ToUpper = "DATE" Then
                size = "10"
            Else
                size = flddatatype.Split("(")(1).Split(")")(0)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [GetSize]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return size
    End Function

    ''' <summary>
    ''' 0-yes, 1-no
    ''' </summary>
    Private Function CanRemove(ByVal billid As Integer) As Boolean
        ' Reads remv_flg for the bill with this TrnasID and returns True only when a row exists
        ' and its flag is '0'. No row, a NULL flag or any other value leaves the result False. If
        ' several rows match, the last one read decides.
        CanRemove = False
        Dim pSql As String = "SELECT remv_flg FROM billmaster WHERE (TrnasID=" & billid & ");"
        Dim DR As MySqlDataReader = Nothing
        Try
            Using mComm As New MySqlCommand(pSql, CONN)
                DR = mComm.ExecuteReader
            End Using

            If DR.HasRows Then
                While DR.Read
                    If Not DR.IsDBNull(0) Then
                        CanRemove = (DR.GetString("remv_flg") = "0")
                    End If
                End While
            End If

        Catch ex As Exception
            CanRemove = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import DOS Data [CanRemove]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(DR) Then DR.Close()
        End Try
    End Function
    ''' <summary>
    ''' Asks before running UpdatePRemark, which closes the form when it finishes.
    ''' </summary>
    Private Sub btn_upd_rec_remark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_upd_rec_remark.Click
        If MessageBox.Show("Are you sure you want to Update Payment/Receipt Remark?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            UpdatePRemark()
        End If

    End Sub

    ''' <summary>
    ''' Imports every data row of the grid as a billmaster row for the current non-mill mode. For
    ''' each row it first looks for a bill from an earlier import with the same account code, menu
    ''' type, 'O'-prefixed bill number, DOS type and target company. A removable match is deleted
    ''' and its TrnasID reused, a match that cannot be removed means the row is skipped, and with no
    ''' match a new id is taken from Services.GetMaxNo. The column list and the value list are built
    ''' side by side, then closed with fixed tracking values. Returns True once the loop finishes,
    ''' even if some single inserts failed.
    ''' </summary>
    Public Function ImportBills() As Boolean
        ImportBills = False

        Dim sSql As String = ""
        Dim sCols As String = ""
        Dim sValues As String = ""
        Dim sMySqlCol As String = ""
        Dim sDataTYpe As String = ""
        Dim dateValue As String = ""


        Dim bDate As Date

        Dim pMenuType As Integer = GetWinMenuType()
        Dim pAcTransID As Integer = 0
        Dim pOldBillID As Integer = 0
        Dim isSaved As Boolean = True

        Dim BillSaver As GARRETRA.Common.DataSaver = New GARRETRA.Common.DataSaver

        Dim cocd As Integer = 0
        Dim chno As Integer = 0
        Dim [ctype] As Integer = 0
        Dim vno As Integer = 0
        Dim dos_ctype As String = ""
        Dim nettotal As Double = 0
        Dim clot As String = ""
        Try
            'first check that sales billmaster table contains all required columns.
            'we can do that by running a query in mysql to fetch folder table column names into datatable.

            pbar.Value = 0
            lbl_pro_msg.Text = "Preparing..."
            pbar.Maximum = flx.Rows.Count
            ' Reset drops the previous import's columns and rows, so Fill does not add a second
            ' copy of the schema.
            DTBLE_SCHEMA.Reset()
            COMMIT_SIZE = 0 'Reset commit size
            Application.DoEvents()

            If pMenuType > 0 Then

                ' SHOW COLUMNS returns one row per column, with the Field name and Type text that
                ' GetDataType and GetSize read.
                Using da As New MySqlDataAdapter("SHOW COLUMNS FROM `billmaster`;", CONN)
                    da.Fill(DTBLE_SCHEMA)
                End Using

                With flx
                    For r As Integer = 1 To .Rows.Count - 1
                        ' A row is imported only when it has a bill number or a positive voucher
                        ' number. Other rows still move the progress bar and the commit counter
                        ' forward.
                        If .GetDataDisplay(r, "BNO").Trim.Length > 0 Or Val(.GetDataDisplay(r, "VNO")) > 0 Then
                            ' The Bill value here is 'O' plus BNO, the same form in which the BILL
                            ' column is written below, so a bill imported earlier is found again:
                            ' BNO 123, for example, is stored and searched as O123. The dos_type
                            ' match depends on the TYPE column having been written to DOS_TYPE.
                            pOldBillID = Services.EntryExist("billmaster", "CATYPE='" & MySqlHelper.EscapeString(.GetDataDisplay(r, "CCD")) & "' AND MenuType=" & GetWinMenuType() & " AND Bill='O" & MySqlHelper.EscapeString(.GetDataDisplay(r, "BNO")) & "' AND dos_type='" & MySqlHelper.EscapeString(.GetDataDisplay(r, "TYPE")) & "' AND CoID=" & Val(cmb_imprtto.Tag).ToString, CONN, False)
                            'Delete existing bill
                            If pOldBillID > 0 Then

                                ' Reusing the deleted bill's TrnasID keeps its id the same across
                                ' re-imports. A bill whose remv_flg is not '0' is left in place
                                ' and this row is not imported.
                                If CanRemove(pOldBillID) Then
                                    Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & pOldBillID & " AND MenuType=" & GetWinMenuType() & ";", CONN)
                                    sCols = "TRNASID,"
                                    sValues = pOldBillID.ToString & ","
                                    ' chno carries this bill's TrnasID into SaveGARRETRAAgency.
                                    If sCols = "TRNASID," Then chno = pOldBillID
                                    isSaved = True
                                Else
                                    isSaved = False
                                End If
                            Else
                                sCols = "TRNASID,"
                                ' The id from Services.GetMaxNo becomes both the TRNASID value and
                                ' chno.
                                sValues = Services.GetMaxNo("billmaster", "TRNASID", "", CONN).ToString & ","
                                If sCols = "TRNASID," Then chno = CInt(sValues)
                                isSaved = True
                            End If

                            If isSaved Then

                                sCols &= "MenuType,"
                                sValues &= GetWinMenuType.ToString & ","
                                'Run columns loop to import data for specified columns
                                For c As Integer = 0 To .Cols.Count - 1
                                    pAcTransID = 0
                                    ' Each grid column is mapped to a billmaster column. sCols and
                                    ' sValues each grow by one matching entry per mapped column,
                                    ' and each entry ends in a comma.
                                    sMySqlCol = GetMySQLCol(.Cols(c).Name) 'dbf col to mysql col
                                    If sMySqlCol.Trim.Length > 0 Then
                                        Select Case sMySqlCol
                                            ' The customer code is turned into an account id
                                            ' through accountmaster.dos_ac_code. Whatever the
                                            ' lookup returns is written, including zero or below
                                            ' for an unknown code, and such codes are collected
                                            ' once each in mCodeAry. Agency companies store the
                                            ' customer in mnuAcTransID and normal companies in
                                            ' AcTrnasID; the SCD branch uses the reverse pair.
                                            Case "CCD" 'Customer
                                                If _ISAGENCY Then
                                                    sCols &= "mnuAcTransID,"
                                                Else
                                                    sCols &= "AcTrnasID,"
                                                End If
                                                pAcTransID = Services.EntryExist("accountmaster", "dos_ac_code", .GetDataDisplay(r, c), CONN, False)
                                                If pAcTransID <= 0 Then
                                                    If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                        mCodeAry.Add(.GetDataDisplay(r, c))
                                                    End If
                                                End If
                                                sValues &= pAcTransID.ToString & ","

                                                sCols &= "CATYPE,"
                                                ' CATYPE keeps the raw code in upper case, and the
                                                ' re-import lookup above matches on it.
                                                sValues &= "'" & MySqlHelper.EscapeString(.GetDataDisplay(r, c).ToUpper) & "',"
                                                [ctype] = pAcTransID

                                            Case "SCD" 'sale to
                                                If _ISAGENCY Then
                                                    sCols &= "AcTrnasID,"
                                                Else
                                                    sCols &= "mnuAcTransID,"
                                                End If

                                                pAcTransID = Services.EntryExist("accountmaster", "dos_ac_code", .GetDataDisplay(r, c), CONN, False)
                                                If pAcTransID <= 0 Then
                                                    If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                        mCodeAry.Add(.GetDataDisplay(r, c))
                                                    End If
                                                End If
                                                sValues &= pAcTransID.ToString & ","
                                                ' vno gets the resolved sale-to account id here, not
                                                ' a voucher number, and passes it to the agency
                                                ' save.
                                                vno = pAcTransID
                                            Case "BCD" 'Broker
                                                sCols &= "BrokerCode,"
                                                ' A blank broker code writes 0 without a lookup and
                                                ' is not reported as missing.
                                                If .GetDataDisplay(r, c).Trim.Length > 0 Then
                                                    pAcTransID = Services.EntryExist("accountmaster", "dos_ac_code", .GetDataDisplay(r, c), CONN, False)
                                                    If pAcTransID <= 0 Then
                                                        If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                            mCodeAry.Add(.GetDataDisplay(r, c))
                                                        End If
                                                    End If
                                                    sValues &= pAcTransID.ToString & ","
                                                Else
                                                    sValues &= "0,"
                                                End If

                                            Case "GCODE" 'Grevence Cell
                                                sCols &= "GCODE,"
                                                If .GetDataDisplay(r, c).Trim.Length > 0 Then
                                                    pAcTransID = Services.EntryExist("accountmaster", "dos_ac_code", .GetDataDisplay(r, c), CONN, False)
                                                    If pAcTransID <= 0 Then
                                                        If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                            mCodeAry.Add(.GetDataDisplay(r, c))
                                                        End If
                                                    End If
                                                    sValues &= pAcTransID.ToString & ","
                                                Else
                                                    sValues &= "0,"
                                                End If
                                            ' CoID always comes from the chosen target company,
                                            ' not from the DBF COCD value, so rows are imported
                                            ' into whichever company is selected in cmb_imprtto.
                                            Case "COCD"
                                                sCols &= "CoID,"
                                                sValues &= Val(cmb_imprtto.Tag).ToString & ","

                                            Case "BILL"
                                                sCols &= "BILL,"
                                                ' Bill numbers are stored trimmed and with an 'O'
                                                ' prefix; ' 123', for example, becomes 'O123'.
                                                sValues &= "'O" & MySqlHelper.EscapeString(.GetDataDisplay(r, c).Trim) & "',"
                                                dos_ctype = "'O" & .GetDataDisplay(r, c).Trim

                                            Case "VOUCHERNO" 'INCLUDE
                                                ' Agency voucher numbers are stored negated. For
                                                ' example, VNO 57 is saved as -57, and the same
                                                ' value goes into cocd for SaveGARRETRAAgency.
                                                If _ISAGENCY Then
                                                    sCols &= "VoucherNo,"
                                                    sValues &= (Val(.GetDataDisplay(r, c)) * -1) & ","
                                                    cocd = (Val(.GetDataDisplay(r, c)) * -1)
                                                Else
                                                    sCols &= "VoucherNo,"
                                                    sValues &= Val(.GetDataDisplay(r, c)).ToString & ","
                                                End If

                                            Case "LOTNO"
                                                sCols &= "LOTNO,"
                                                ' A blank lot number is written as empty rather than
                                                ' as a lone 'O'.
                                                If .GetDataDisplay(r, c).Trim.Length = 0 Then
                                                    sValues &= "'',"
                                                Else
                                                    sValues &= "'O" & MySqlHelper.EscapeString(.GetDataDisplay(r, c)) & "',"
                                                End If

                                            Case "REMARKS"
                                                sCols &= "Remarks,"
                                                sValues &= "'" & MySqlHelper.EscapeString(.GetDataDisplay(r, c)) & "',"
                                                clot = .GetDataDisplay(r, c).Trim
                                            ' NetAmount keeps its sign, while numeric columns in
                                            ' the generic branch below are written as absolute
                                            ' values.
                                            Case "NETAMOUNT"
                                                sCols &= "NetAmount,"
                                                sValues &= Val(.GetDataDisplay(r, c)) & ","
                                                nettotal = Val(.GetDataDisplay(r, c))

                                            Case "BILLDATE"
                                                sCols &= sMySqlCol & ","
                                                sDataTYpe = GetDataType(sMySqlCol)
                                                ' GetSize gives 10 for a date column, so only the
                                                ' first ten characters of the display text are
                                                ' tested. For example, '2003-08-15 10:30:00' is cut
                                                ' to '2003-08-15' and written as 2003/08/15. Text
                                                ' that is not a date is replaced with a fixed
                                                ' fallback date.
                                                dateValue = Mid(.GetDataDisplay(r, c), 1, GetSize(sDataTYpe))
                                                If IsDate(dateValue) Then
                                                    dateValue = Date.Parse(dateValue).ToString("yyyy/MM/dd")
                                                Else
                                                    dateValue = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
                                                End If
                                                ' bDate is set only by a BILLDATE column. If the
                                                ' query has none, SaveGARRETRAAgency receives the
                                                ' default Date value.
                                                bDate = dateValue
                                                sValues &= "'" & dateValue & "',"

                                            ' Generic branch, where the first three letters of the
                                            ' column's MySQL type choose the format. INT and DOU
                                            ' types are written as absolute numbers, so -15.5
                                            ' becomes 15.5. DAT types go through the same
                                            ' cut-and-parse as BILLDATE. Any other type, such as
                                            ' VAR, is passed with the column's declared size to
                                            ' validator.GetStringToSave, and the result is quoted.
                                            Case Else
                                                sCols &= sMySqlCol & ","
                                                sDataTYpe = GetDataType(sMySqlCol)
                                                Select Case Mid(sDataTYpe, 1, 3).ToUpper
                                                    Case "INT", "DOU"
                                                        sValues &= Math.Abs(Val(.GetDataDisplay(r, c))).ToString & ","
                                                    Case "DAT"
                                                        dateValue = Mid(.GetDataDisplay(r, c), 1, GetSize(sDataTYpe))
                                                        If IsDate(dateValue) Then
                                                            dateValue = Date.Parse(dateValue).ToString("yyyy/MM/dd")
                                                        Else
                                                            dateValue = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
                                                        End If
                                                        sValues &= "'" & dateValue & "',"
                                                    Case Else
                                                        dateValue = validator.GetStringToSave(.GetDataDisplay(r, c), GetSize(sDataTYpe), True)
                                                        sValues &= "'" & dateValue & "',"
                                                End Select
                                        End Select
                                    End If
                                Next

                                ' Every imported bill is tagged with DOSDBF as its source, given
                                ' old_billid 0 and marked removable with remv_flg '0', so a later
                                ' import of the same bill may replace it.
                                sCols &= "db,"
                                sValues &= "'DOSDBF',"

                                sCols &= "remv_flg,"
                                sValues &= "'0',"
                                sCols &= "old_billid,"
                                sValues &= "'0',"

                                ' Drops the trailing comma that the last appended entry left in
                                ' both lists.
                                sCols = Mid(sCols, 1, sCols.Length - 1)
                                sValues = Mid(sValues, 1, sValues.Length - 1)

                                'create insert statement here
                                sSql = "INSERT INTO billmaster(" & sCols & ") VALUES (" & sValues & ");"

                                ' The agency save runs only when the billmaster insert succeeded,
                                ' using the values collected from this row.
                                If Services.ExecuteQuery(sSql, True, CONN) Then
                                    ''// do for abgency here.
                                    If _ISAGENCY Then
                                        BillSaver.SaveGARRETRAAgency(True, GetWinMenuType(), cocd, chno, dos_ctype, [ctype], vno, nettotal, Val(cmb_imprtto.Tag), bDate, 0, 0, clot, 0, bDate, "", CONN, True)
                                    End If
                                End If
                            End If
                        End If
                        lbl_pro_msg.Text = "Importing Bills [" & r.ToString & "/" & .Rows.Count.ToString & "]"
                        pbar.Value += 1
                        Application.DoEvents()

                        ' Commit pacing: with block size N in txt_comtblk, the counter runs 0, 1
                        ' up to N, and the row that finds it equal to N sends COMMIT and resets
                        ' it. A COMMIT therefore goes out on rows N+1, 2N+2 and so on; with N = 3
                        ' that is rows 4, 8 and 12. An empty or zero box gives Val 0 and a COMMIT
                        ' on every row, and the -1 from an edit forces one at once. The box turns
                        ' red on rows that commit and white on the others.
                        If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                            COMMIT_SIZE = 0
                            txt_comtblk.BackColor = Color.Red
                            Services.ExecuteQuery("COMMIT;", True, CONN)
                        Else
                            COMMIT_SIZE += 1
                            If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                        End If

                    Next
                End With
                ImportBills = True
            End If
        Catch ex As Exception
            ImportBills = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [ImportBills]", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        Finally
            ' The progress display is cleared after success and after failure alike.
            pbar.Value = 0
            lbl_pro_msg.Text = ""
            BillSaver = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Shows the collected unresolved account codes as one comma-separated line, such as A12,B7.
    ''' The final comma is removed only when the list is not empty.
    ''' </summary>
    Private Sub ShowMissingCodes()
        Try
            txt_miss_code.Clear()
            For i As Integer = 0 To mCodeAry.Count - 1
                txt_miss_code.Text &= mCodeAry.Item(i).ToString & ","
            Next

            If txt_miss_code.Text.Contains(",") Then txt_miss_code.Text = Mid(txt_miss_code.Text, 1, txt_miss_code.Text.Length - 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [ShowMissingCodes]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Mill outward counterpart of ImportBills. It needs a send-to-mill account chosen in
    ''' txtSendMill and writes that account as mnuAcTransID for every row. A bill found from an
    ''' earlier import is deleted along with its btrans and takas rows, without checking remv_flg,
    ''' and its TrnasID is reused. After each successful insert, SaveBtrans adds one line item; when
    ''' chk_MillOut is checked, the take rows are read from mctran in the DBF folder and saved one
    ''' at a time.
    ''' </summary>
    Public Function ImportMillOutward() As Boolean
        ImportMillOutward = False

        Dim sSql As String = ""
        Dim sCols As String = ""
        Dim sValues As String = ""
        Dim sMySqlCol As String = ""
        Dim sDataTYpe As String = ""
        Dim dateValue As String = ""


        Dim pMenuType As Integer = GetWinMenuType()
        Dim pAcTransID As Integer = 0
        Dim pOldBillID As Integer = 0
        Dim isSaved As Boolean = True

        Try
            'first check that sales billmaster table contains all required columns.
            'we can do that by running a query in mysql to fetch folder table column names into datatable.

            If txtSendMill.Tag = 0 Then
                ' A Tag of 0 means txtSendMill_TextChanged resolved no account, so the import
                ' stops before touching any table.
                MessageBox.Show("Send to Mill account not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSendMill.Focus()
                Exit Function
            End If

            pbar.Value = 0
            lbl_pro_msg.Text = "Preparing..."
            pbar.Maximum = flx.Rows.Count
            DTBLE_SCHEMA.Reset()
            COMMIT_SIZE = 0 'Reset commit size
            Application.DoEvents()

            If pMenuType > 0 Then

                Using da As New MySqlDataAdapter("SHOW COLUMNS FROM `billmaster`;", CONN)
                    da.Fill(DTBLE_SCHEMA)
                End Using

                With flx
                    For r As Integer = 1 To .Rows.Count - 1
                        ' Existing mill bills are matched on a challan stored as the negated chno,
                        ' together with menu type, DOS type and target company. For example, chno
                        ' 45 is looked up as '-45'.
                        pOldBillID = Services.EntryExist("billmaster", "MenuType=" & GetWinMenuType() & " AND Challn='" & Val(.GetDataDisplay(r, "chno")) * -1 & "' AND dos_type='" & MySqlHelper.EscapeString(.GetDataDisplay(r, "TYPE")) & "' AND CoID=" & Val(cmb_imprtto.Tag).ToString, CONN, False)
                        'Delete existing bill, btrans and takas data
                        If pOldBillID > 0 Then
                            ' The child tables are cleared for the same id, so the reused TrnasID
                            ' does not leave old line items or takes attached to the new bill.
                            Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & pOldBillID & " AND MenuType=" & GetWinMenuType() & ";", True, CONN)
                            Services.ExecuteQuery("DELETE FROM btrans WHERE BILLTRANSID=" & pOldBillID & " AND MENU_TYPE=" & GetWinMenuType() & ";", True, CONN)
                            Services.ExecuteQuery("DELETE FROM takas WHERE billid=" & pOldBillID & ";", True, CONN)

                            sCols = "TRNASID,"
                            sValues = pOldBillID.ToString & ","

                            isSaved = True

                        Else
                            sCols = "TRNASID,"
                            ' The new id is also kept in pOldBillID, because SaveBtrans and the
                            ' take rows link to it.
                            pOldBillID = Services.GetMaxNo("billmaster", "TRNASID", "", CONN).ToString
                            sValues = pOldBillID.ToString & ","
                            isSaved = True
                        End If

                        If isSaved Then
                            sCols &= "MenuType,"
                            sValues &= GetWinMenuType.ToString & ","
                            'Run columns loop to import data for specified columns
                            For c As Integer = 0 To .Cols.Count - 1
                                pAcTransID = 0
                                ' Passing True swaps BDATE and DATE in the mapping, so the DBF
                                ' DATE column becomes BILLDATE.
                                sMySqlCol = GetMySQLCol(.Cols(c).Name, True) 'dbf col to mysql col
                                If sMySqlCol.Trim.Length > 0 Then
                                    Select Case sMySqlCol

                                        Case "CCD" 'Customer
                                            sCols &= "AcTrnasID,"
                                            pAcTransID = Services.EntryExist("accountmaster", "dos_ac_code", .GetDataDisplay(r, c), CONN, False)
                                            If pAcTransID <= 0 Then
                                                If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                    mCodeAry.Add(.GetDataDisplay(r, c))
                                                End If
                                            End If
                                            sValues &= pAcTransID.ToString & ","

                                        ' The sale-to code in the DBF is not looked up. The
                                        ' account chosen in txtSendMill is written instead, and
                                        ' the DBF code is recorded as missing only when that id is
                                        ' not positive.
                                        Case "SCD" 'sale to
                                            sCols &= "mnuAcTransID,"
                                            pAcTransID = Val(txtSendMill.Tag)
                                            If pAcTransID <= 0 Then
                                                If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                    mCodeAry.Add(.GetDataDisplay(r, c))
                                                End If
                                            End If
                                            sValues &= pAcTransID.ToString & ","

                                        Case "BCD" 'Broker
                                            sCols &= "BrokerCode,"
                                            If .GetDataDisplay(r, c).Trim.Length > 0 Then
                                                pAcTransID = Services.EntryExist("accountmaster", "dos_ac_code", .GetDataDisplay(r, c), CONN, False)
                                                If pAcTransID <= 0 Then
                                                    If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                        mCodeAry.Add(.GetDataDisplay(r, c))
                                                    End If
                                                End If
                                                sValues &= pAcTransID.ToString & ","
                                            Else
                                                sValues &= "0,"
                                            End If

                                        Case "GCODE" 'Grevence Cell
                                            sCols &= "GCODE,"
                                            If .GetDataDisplay(r, c).Trim.Length > 0 Then
                                                pAcTransID = Services.EntryExist("accountmaster", "dos_ac_code", .GetDataDisplay(r, c), CONN, False)
                                                If pAcTransID <= 0 Then
                                                    If Not mCodeAry.Contains(.GetDataDisplay(r, c)) Then
                                                        mCodeAry.Add(.GetDataDisplay(r, c))
                                                    End If
                                                End If
                                                sValues &= pAcTransID.ToString & ","
                                            Else
                                                sValues &= "0,"
                                            End If
                                        Case "COCD"
                                            sCols &= "CoID,"
                                            sValues &= Val(cmb_imprtto.Tag).ToString & ","

                                        Case "VNO" 'Challan No
                                            sCols &= "VoucherNo,"
                                            sValues &= Val(.GetDataDisplay(r, c)).ToString & ","
                                            sCols &= "BILL,"
                                            sValues &= "'O" & MySqlHelper.EscapeString(.GetDataDisplay(r, c)) & "',"

                                        Case "LOTNO"
                                            sCols &= "LOTNO,"
                                            sValues &= "'O" & MySqlHelper.EscapeString(.GetDataDisplay(r, c)) & "',"

                                        Case Else
                                            sCols &= sMySqlCol & ","
                                            sDataTYpe = GetDataType(sMySqlCol)
                                            Select Case Mid(sDataTYpe, 1, 3).ToUpper
                                                Case "INT", "DOU"
                                                    sValues &= Math.Abs(Val(.GetDataDisplay(r, c))).ToString & ","
                                                Case "DAT"
                                                    dateValue = Mid(.GetDataDisplay(r, c), 1, GetSize(sDataTYpe))
                                                    If IsDate(dateValue) Then
                                                        dateValue = Date.Parse(dateValue).ToString("yyyy/MM/dd")
                                                    Else
                                                        dateValue = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
                                                    End If
                                                    sValues &= "'" & dateValue & "',"
                                                Case Else
                                                    dateValue = validator.GetStringToSave(.GetDataDisplay(r, c), GetSize(sDataTYpe), True)
                                                    sValues &= "'" & dateValue & "',"
                                            End Select
                                    End Select
                                End If
                            Next

                            sCols &= "db,"
                            sValues &= "'DOSDBF',"

                            sCols &= "remv_flg,"
                            sValues &= "'0',"
                            sCols &= "old_billid,"
                            sValues &= "'0',"

                            sCols = Mid(sCols, 1, sCols.Length - 1)
                            sValues = Mid(sValues, 1, sValues.Length - 1)

                            'create insert statement here
                            sSql = "INSERT INTO billmaster(" & sCols & ") VALUES (" & sValues & ");"
                            If Services.ExecuteQuery(sSql, True, CONN) Then

                                ' The line item is saved only after the bill insert succeeded, and
                                ' takes from mctran are saved only after the line item was saved.
                                If SaveBtrans(r, pOldBillID, .GetDataDisplay(r, "LOTNO")) Then
                                    If chk_MillOut.Checked Then

                                        Dim sDT As DataTable = New DataTable
                                        Dim pSql As String = ""

                                        Dim pitemCode As Integer = 0

                                        Dim pSrno As String = ""
                                        Dim pSrIndex As Integer = 0
                                        Dim pDQty As Integer = 0
                                        Dim pDMtrs As Double = 0


                                        ' These values from the current grid row select the
                                        ' matching mctran rows by company, type and voucher
                                        ' number. vno is converted inside the inner Try, so a
                                        ' failure there or in the mctran read shows a message and
                                        ' the loop moves on to the next bill.
                                        Dim cocd As Integer = .GetDataDisplay(r, "cocd")
                                        Dim chno As String = .GetDataDisplay(r, "chno")
                                        Dim [ctype] As Integer = .GetDataDisplay(r, "type")
                                        Dim vno As Integer

                                        Try
                                            vno = .GetDataDisplay(r, "vno")
                                            pSql = "select * from mctran where (cocd=" & cocd & ") and (type='" & [ctype] & "') and (VNO=" & vno & ");"
                                            Using da As New OleDbDataAdapter(pSql, oledbconn)
                                                da.Fill(sDT)
                                            End Using

                                            If sDT.Rows.Count > 0 Then
                                                For Each dr As DataRow In sDT.Rows
                                                    pSrIndex += 1
                                                    pDQty = IIf(IsDBNull(dr("RATE")), 0, 0)
                                                    ' Each take gets a row key made of the bill id
                                                    ' padded to 15 digits, a dot, and its position
                                                    ' padded to 3 digits. For example, bill 1234 and the
                                                    ' second take give 000000000001234.002.
                                                    pSrno = Strings.Format(pOldBillID, Replace(Space(15), " ", "0")) & "." & Strings.Format(pSrIndex, Replace(Space(3), " ", "0"))
                                                    ' The item code comes from the bill row's QCD, so
                                                    ' every take of one bill uses the same item.
                                                    pitemCode = Services.EntryExist("itemmaster", "ITCODE='" & MySqlHelper.EscapeString(.GetDataDisplay(r, "QCD")) & "'", CONN, False)
                                                    ' The pieces and metres of the mctran row fill both
                                                    ' the dispatched and the stock quantities of the
                                                    ' take.
                                                    SaveTakas(pOldBillID, IIf(IsDBNull(dr("LOTNO")), "", dr("LOTNO")), dr("PCS"), dr("mts"), dr("PCS"), dr("mts"), pitemCode, pDQty, pDQty * Val(dr("mts")), pSrno)
                                                Next
                                            End If
                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Finally
                                            sDT.Dispose()
                                        End Try
                                    End If

                                End If
                            End If


                        End If
                        lbl_pro_msg.Text = "Importing Bills [" & r.ToString & "/" & .Rows.Count.ToString & "]"
                        pbar.Value += 1
                        Application.DoEvents()

                        If COMMIT_SIZE = -1 Or COMMIT_SIZE = Val(txt_comtblk.Text) Then
                            COMMIT_SIZE = 0
                            txt_comtblk.BackColor = Color.Red
                            Services.ExecuteQuery("COMMIT;", True, CONN)
                        Else
                            COMMIT_SIZE += 1
                            If txt_comtblk.BackColor <> Color.White Then txt_comtblk.BackColor = Color.White
                        End If

                    Next

                End With
                ImportMillOutward = True
            End If
        Catch ex As Exception
            ImportMillOutward = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [ImportMillOutward]", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        Finally
            pbar.Value = 0
            lbl_pro_msg.Text = ""

        End Try
    End Function

    ''' <summary>
    ''' Writes the single btrans line item for a mill outward bill, taken from grid row pFlxRow.
    ''' Pieces and metres are the row's totals minus the returned amounts: MTS 120.5 and R_DMTS 20
    ''' give 100.5 metres, PCS 10 and R_PCS 2 give 8 pieces, and at GRATE 40 the amount is 4020.
    ''' When chk_MillOut is unchecked it also saves one take for the whole quantity, priced by RATE.
    ''' When it is checked it saves only the line item and leaves the takes to ImportMillOutward.
    ''' Returns the result of the last statement it ran.
    ''' </summary>
    Private Function SaveBtrans(ByVal pFlxRow As Integer, ByVal pbillid As Integer, ByVal lotno As String) As Boolean
        SaveBtrans = False
        Dim sSql As String = ""
        ' The line item key is the bill id padded to 12 digits followed by .001; bill 1234, for
        ' example, gives 000000001234.001. It serves as the btrans TRNASID and as the takarow of
        ' the single take.
        Dim pBTSrno As String = Strings.Format(pbillid, Replace(Space(12), " ", "0")) & "." & Strings.Format(1, Replace(Space(3), " ", "0"))
        Dim pitemCode As Integer = 0
        Dim pDpcs As Integer = 0
        Dim pDMtrs As Double = 0
        'ItemCode

        Try

            With flx
                pitemCode = Services.EntryExist("itemmaster", "ITCODE='" & MySqlHelper.EscapeString(.GetDataDisplay(pFlxRow, "QCD")) & "'", CONN, False)
                pDMtrs = Val(.GetDataDisplay(pFlxRow, "MTS")) - Val(.GetDataDisplay(pFlxRow, "R_DMTS"))
                pDpcs = Val(.GetDataDisplay(pFlxRow, "PCS")) - Val(.GetDataDisplay(pFlxRow, "R_PCS"))

                ' Desc1 is cut to the first 30 characters of QNAME, the lot number gets the 'O'
                ' prefix unless it is blank, and PARTY_ID is the account whose dos_ac_code equals
                ' W_CD.
                sSql = ("INSERT INTO btrans (TRNASID,BillTransID,SrNo,Desc1,Desc2,Pcs,Qty,SPcs,SQty,Rate,ACITEMRATE,Amount,ItemCode,CompanyID,itcode,MENU_TYPE,LOTNO,rpcs,rqty,PARTY,PARTY_ID) " &
                "VALUES ('" & pBTSrno & "'," & pbillid & "," & 1 & ",'" & MySqlHelper.EscapeString(Mid(.GetDataDisplay(pFlxRow, "QNAME"), 1, 30)) & "',' '," & pDpcs & "," & pDMtrs & "," & pDpcs & "," & pDMtrs & "," & Val(.GetDataDisplay(pFlxRow, "GRATE")) & "," & Val(.GetDataDisplay(pFlxRow, "GRATE")) & "," & pDMtrs * Val(.GetDataDisplay(pFlxRow, "GRATE")) & "," & pitemCode & "," & Val(cmb_imprtto.Tag) & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(pFlxRow, "QCD")) & "'," & GetWinMenuType() & ",'" & IIf(lotno.Trim.Length = 0, "", "O" & MySqlHelper.EscapeString(lotno)) & "'," & 0 & "," & 0 & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(pFlxRow, "W_NAME")) & "'," & Services.EntryExist("accountmaster", "dos_ac_code='" & MySqlHelper.EscapeString(.GetDataDisplay(pFlxRow, "W_CD")) & "'", CONN, False) & ");")

                If Not chk_MillOut.Checked Then
                    If Services.ExecuteQuery(sSql, True, CONN) Then
                        SaveBtrans = SaveTakas(pbillid, IIf(lotno.Trim.Length = 0, "", "O" & lotno), pDpcs, pDMtrs, pDpcs, pDMtrs, pitemCode, Val(.GetDataDisplay(pFlxRow, "RATE")), pDMtrs * Val(.GetDataDisplay(pFlxRow, "RATE")), pBTSrno)
                    End If
                Else
                    SaveBtrans = Services.ExecuteQuery(sSql, True, CONN)
                End If

            End With

        Catch ex As Exception
            SaveBtrans = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [SaveBtrans]", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function
    ''' <summary>
    ''' Inserts one take row of type GOUT for bill pbillid, with a new trnasid from
    ''' Services.GetMaxNo on takas and taka number 1. dpcs and dMtrs fill the dpcs and dqty columns,
    ''' while ppcs and pmts fill both the spcs/sqty pair and the pcs/qty pair. A non-blank lot
    ''' number gets an 'O' prefix added here. Returns the insert's result, or False after showing
    ''' the error.
    ''' </summary>
    Private Function SaveTakas(ByVal pbillid As Integer, ByVal lotno As String, ByVal dpcs As Integer, ByVal dMtrs As Double, ByVal ppcs As Integer, ByVal pmts As Double, ByVal pqid As Integer, ByVal prate As Double, ByVal pamt As Double, ByVal ptakarow As String) As Boolean
        SaveTakas = False
        Dim sSql As String = ""
        Try
            With flx
                sSql = "INSERT INTO takas (trnasid,trtype,takarow,taka,itemcode,billid,lotno,dpcs,dqty,spcs,sqty,pcs,qty,rate,amount) " & _
            "VALUES ( " & Services.GetMaxNo("takas", "trnasid", "", CONN) & ",'GOUT','" & ptakarow & "'," & 1 & "," & pqid & "," & pbillid & ",'" & IIf(lotno.Trim.Length = 0, "", "O" & MySqlHelper.EscapeString(lotno)) & "'," & dpcs & "," & dMtrs & "," & ppcs & "," & pmts & "," & ppcs & "," & pmts & "," & prate & "," & pamt & ");"
                SaveTakas = Services.ExecuteQuery(sSql, True, CONN)
            End With
        Catch ex As Exception
            SaveTakas = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [SaveTakas]", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function
    ''' <summary>
    ''' Copies each grid row's PRMK remark into bremark of the imported sales bill with the same
    ''' 'O'-prefixed bill number in the target company, keeping at most the first 100 characters,
    ''' trimmed. Rows with a blank remark are skipped. The return value reflects only the last
    ''' update that ran, and the form closes once all rows are done.
    ''' </summary>
    Private Function UpdatePRemark() As Boolean
        UpdatePRemark = False
        Dim pSql As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx
                pbar.Value = 0
                pbar.Maximum = .Rows.Count
                lbl_pro_msg.Text = "Updating Remark.."
                Application.DoEvents()

                For r As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(r, "PRMK").Trim.Length > 0 Then
                        ' MenuType is fixed at 200, the sales menu type, whatever mode is checked;
                        ' GetQuery enables the button only in sales mode.
                        pSql = "UPDATE billmaster SET bremark='" & MySqlHelper.EscapeString(Mid(.GetDataDisplay(r, "PRMK"), 1, 100).Trim) & "' WHERE CoID=" & Val(cmb_imprtto.Tag).ToString & " AND Bill='O" & MySqlHelper.EscapeString(.GetDataDisplay(r, "BNO")) & "' AND MenuType=200;"
                        UpdatePRemark = Services.ExecuteQuery(pSql, True, CONN)
                    End If

                    '////Prograss
                    lbl_pro_msg.Text = "Updating Bill O" & .GetDataDisplay(r, "BNO")
                    pbar.Value += 1
                    Application.DoEvents()

                Next
            End With
            MessageBox.Show("Finished")
            Me.Close()
        Catch ex As Exception
            UpdatePRemark = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [UpdatePRemark]", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' btnClean.Tag holds the menu type that GetQuery set for the checked mode. A Tag of zero or
    ''' none means no mode has been chosen yet.
    ''' </summary>
    Private Sub btnClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClean.Click
        If Val(btnClean.Tag) > 0 Then
            If MessageBox.Show("Old year imported data will be cleaned. Are you sure you want to clean?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If CleanImportedData() Then
                    MessageBox.Show("Data have been cleaned.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            End If
        Else
            MessageBox.Show("Invalid Menu selection", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub
    ''' <summary>
    ''' Deletes, one bill at a time, every billmaster row whose MenuType equals btnClean.Tag,
    ''' together with its btrans and takas rows. The select filters only on MenuType, so any bill of
    ''' that type is removed whatever its db or remv_flg value. The btrans delete runs only after
    ''' the bill delete succeeded, and the takas delete only after that. Returns True after the
    ''' loop, or False when there was nothing to delete or an error occurred.
    ''' </summary>
    Private Function CleanImportedData() As Boolean
        CleanImportedData = False
        Dim DT As DataTable = New DataTable
        Dim sSql As String = ""

        Try
            btnClean.Enabled = False
            pbar.Value = 0
            lbl_pro_msg.Text = "Preparing to clean..."
            Application.DoEvents()

            sSql = "select * from billmaster where (MenuType=" & btnClean.Tag.ToString & ") order by TrnasID;"

            Using da As New MySqlDataAdapter(sSql, CONN)
                da.Fill(DT)
            End Using

            If DT.Rows.Count > 0 Then
                pbar.Maximum = DT.Rows.Count

                For Each dr As DataRow In DT.Rows
                    lbl_pro_msg.Text = "Cleaning Data ID " & dr("TrnasID").ToString & "."
                    If Services.ExecuteQuery("delete from billmaster where TrnasID=" & dr("TrnasID").ToString & ";", True, CONN) Then
                        If Services.ExecuteQuery("delete from btrans where BILLTRANSID=" & dr("TrnasID").ToString & ";", True, CONN) Then
                            If Services.ExecuteQuery("delete from takas where billid=" & dr("TrnasID").ToString & ";", True, CONN) Then
                            End If
                        End If
                    End If
                    pbar.Value += 1
                    Application.DoEvents()

                Next
                CleanImportedData = True
            Else
                MessageBox.Show("There are no data to clean.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Catch ex As Exception
            CleanImportedData = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - DOS Version Data Import [CleanImportedData]", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            DT.Dispose()
            btnClean.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Resolves the send-to-mill account. Clearing the box sets Tag to 0, which ImportMillOutward
    ''' refuses. Typing the first character opens the account lister with that character and the
    ''' current Tag; if the lister returns a row, Tag becomes its TrnasID and the box shows its
    ''' Account name. Setting Text raises this handler again, which does nothing for a name longer
    ''' than one character, and text of any other length keeps the current Tag.
    ''' </summary>
    Private Sub txtSendMill_TextChanged(sender As Object, e As EventArgs) Handles txtSendMill.TextChanged
        Dim DT As DataTable = New DataTable
        Try
            If txtSendMill.Text.Length = 0 Then
                txtSendMill.Tag = 0
            ElseIf txtSendMill.Text.Length = 1 Then

                Dim frm As New accountLister.listerfrm
                DT = frm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.CUSTOMER, txtSendMill.Text, "0", 1, CONN, 0, Val(txtSendMill.Tag))


                If DT.Rows.Count > 0 Then
                    txtSendMill.Tag = DT.Rows(0)("TrnasID")
                    txtSendMill.Text = DT.Rows(0)("Account")
                Else
                    txtSendMill.Tag = 0
                End If

            End If
        Catch ex As Exception

        Finally
            DT.Dispose()
        End Try
    End Sub
End Class
