' Builds an ageing report of party balances in a Windows form, splitting each account's balance
' into day buckets that count back from the To date. LoadMe must be called first: it checks the
' user's privilege, fills default dates, sets the decimal mask and the company filter, and only
' then shows the form. Three picker buttons share one GridList overlay, and its Validating handler
' writes the chosen ids back into the filter strings strAccount, strComp and strAcGrpType. On OK,
' CheckNewYearExisted chooses the source table, which is either garretra itself or a temp table
' merged with the following years' databases. LoadReport then totals each account and runs five
' dated sub-queries per account to fill the bucket columns.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Public Class frmAgeningRpt90Days
    Private MySqlDataAdapter As MySqlDataAdapter
    ''' <summary>
    ''' Shared connection that LoadMe and btnOk_Click each replace with a freshly opened one and
    ''' close again in their Finally blocks. The picker handlers fill through it while it is closed,
    ''' which works because a MySqlDataAdapter opens a closed connection for the Fill and closes it
    ''' afterwards.
    ''' </summary>
    Private Conn As MySqlConnection
    ''' <summary>
    ''' Account filter held as a parenthesised id list such as "( 3, 7 )", or empty for no filter.
    ''' The picker strips two characters from each end to get the bare list, and LoadReport splices
    ''' the whole string after "in".
    ''' </summary>
    Private strAccount As String = ""
    ''' <summary>
    ''' Company filter in the same "( id, ... )" form. LoadMe seeds it with the single company
    ''' passed in, so the report is limited to that company until the user picks others.
    ''' </summary>
    Private strComp As String = ""
    ''' <summary>
    ''' Account-group filter in the same "( id, ... )" form, matched against b.ActypeGrpID in both
    ''' the summary query and the bucket queries.
    ''' </summary>
    Private strAcGrpType As String = ""
    ''' <summary>
    ''' Passed to LoadCursor by the company and schedule pickers, and reset to 0 after each of those
    ''' pickers runs.
    ''' </summary>
    Private nCompid As Integer = 0
    ''' <summary>
    ''' Database name given to the constructor, kept so that SlReport can be built against the same
    ''' database.
    ''' </summary>
    Private dtname As String = ""
    ''' <summary>
    ''' Fraction part of every numeric column mask. It defaults to two places and LoadMe rebuilds it
    ''' from the company's decimal setting.
    ''' </summary>
    Private coDecimalFormat As String = ""
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Company id from LoadMe, used for the period-end lookup and for building the report.
    ''' </summary>
    Private iCompanyid As Integer
    Private _GolbalDate As String
    ''' <summary>
    ''' Provides the company period end that CheckNewYearExisted compares with the To date.
    ''' FormClosing sets it to Nothing.
    ''' </summary>
    Private validate As GARRETRA.Validators.verify
    ''' <summary>
    ''' Stores the database name and builds the helper objects bound to it. coDecimalFormat is set
    ''' to two places here so it has a value before LoadMe replaces it.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        coDecimalFormat = "0.00"
        validate = New GARRETRA.Validators.verify()
        Services = New RaldaDor.Services.Fetch(databaseName)
    End Sub
    ''' <summary>
    ''' Entry point that callers use instead of Show. The form becomes visible only when the
    ''' privilege check passes and no step throws; on a denial or an exception the method returns
    ''' early and the form stays hidden.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)
        Dim sql As String = ""
        Try
            ' A fresh connection is opened for the privilege check and the company lookups, and
            ' the Finally block closes it again.
            Conn = New MySqlConnection(Services.GetConnectionString)
            Conn.Open()
            'Check Authorization...
            Using privilege As New GARRETRA.Users.Privileges
                ' The check is made against the PrintGoDown standard privilege on the open
                ' connection. The Exit Sub here leaves the Try, so the Finally block still runs
                ' before the method returns.
                If privilege.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.PrintGoDown, Conn) = False Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Conn.Close()
                    Exit Sub
                End If
            End Using
            iCompanyid = pCompanyid
            ' The form is attached as an MDI child of the given parent before it is shown.
            MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Turns the company's decimal count into a mask: a count of 3 gives Space(3), the
            ' three spaces become "000", and the result is "0.000". A count of 0 leaves just "0.".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0")
            ' The From date defaults to 01-04 of the year formed by the first four characters of
            ' the global date. Date.Parse reads the "dd-MM-yyyy" text using the current culture.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            ' The To date defaults to today. The bucket windows are counted back from this date.
            txtToDate.Text = Date.Now.Date.Date.ToString("dd-MM-yyyy")
            ' Rows(0) throws when no CompanyMaster row matches the id. The Catch block then shows
            ' the error and the form is not displayed.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0)
            ' For company 5 this gives "( 5 )", the same wrapped form that the picker and
            ' LoadReport expect.
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
            ' Exit Sub here skips the Me.Show below, so a failed load never shows a half-filled
            ' form.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            If Not IsNothing(Conn) Then
                If Conn.State <> ConnectionState.Closed Then Conn.Close()
            End If
        End Try
        ' Reached only when the privilege check passed and no exception occurred.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Opens the account picker over the whole account list. GridList1_Validating calls this same
    ''' handler after a selection, and on that pass the strAccount it has just set is turned into
    ''' the label text.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim sql As String = ""
        Dim dt_Source As DataTable = New DataTable
        ' The column set here matches the filtered query below, so the picker and the label lookup
        ' read the same columns in the same order.
        sql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " & _
                     " order by 2;"
        Using da As New MySqlDataAdapter(sql, Conn)
            da.Fill(dt_Source)
        End Using
        ' The current selection string is passed in along with the source table.
        GridList1.LoadCursor(dt_Source, , , , , strAccount, "SELECTION", "sFieldText")
        ' An empty selection means the account filter is off, so the label reads "All".
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Removes the two-character wrappers, so "( 3, 7 )" (length 8) becomes Substring(2, 4)
            ' = "3, 7".
            Dim sTemp As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dt_Selected As DataTable = New DataTable
            sql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " & _
                " where a.trnasId in (" & sTemp & ") order by 2;"
            Using da As New MySqlDataAdapter(sql, Conn)
                da.Fill(dt_Selected)
            End Using
            ' With no comma in the list exactly one id was chosen, so the label shows that
            ' account's name from column 1 (AcName).
            If strAccount.Split(",").Length = 1 Then
                If dt_Selected.Rows.Count > 0 Then
                    lblAccount.Text = dt_Selected.Rows(0).Item(1)
                End If
            Else
                ' Picking every account shows "All", but strAccount stays non-empty, so LoadReport
                ' still filters by the full list.
                If dt_Selected.Rows.Count = dt_Source.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt_Selected.Dispose()
        End If
        ' Shows the picker overlay. This runs both on a direct click and when Validating re-enters
        ' the handler.
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Company picker, built on the same pattern as the account picker but with the CompanyMaster
    ''' list and lblCompany.
    ''' </summary>
    Private Sub btnCompany_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim sql As String = ""
        Dim dt_Source As DataTable = New DataTable
        sql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " & _
                     " order by 2;"
        Using da As New MySqlDataAdapter(sql, Conn)
            da.Fill(dt_Source)
        End Using
        ' Unlike the account picker, this call passes True and nCompid as extra arguments.
        GridList1.LoadCursor(dt_Source, , True, nCompid, , strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            ' Strips the wrappers, so LoadMe's default "( 5 )" (length 5) becomes Substring(2, 1)
            ' = "5".
            Dim sTemp As String = strComp.Substring(2, strComp.Length - 4)
            Dim dt_Selected As DataTable = New DataTable
            sql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " & _
                " where a.trnasId in (" & sTemp & ") order by 2;"
            Using da As New MySqlDataAdapter(sql, Conn)
                da.Fill(dt_Selected)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dt_Selected.Rows.Count > 0 Then
                    lblCompany.Text = dt_Selected.Rows(0).Item(1)
                End If
            Else
                If dt_Selected.Rows.Count = dt_Source.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dt_Selected.Dispose()
        End If
        GridListValid(sender)
        ' nCompid is cleared after each run, so the next company or schedule picker receives 0.
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Account-group picker, wired to btnSchedules. It fills strAcGrpType and lblSchedules in the
    ''' same way as the other two pickers.
    ''' </summary>
    Private Sub btnGrpType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchedules.Click
        Dim sql As String = ""
        Dim dt_Source As DataTable = New DataTable
        sql = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a " & _
              " order by 2"
        Using da As New MySqlDataAdapter(sql, Conn)
            da.Fill(dt_Source)
        End Using

        ' nCompid is passed here as well. It is 0 unless it was set somewhere between runs.
        GridList1.LoadCursor(dt_Source, , True, nCompid, , strAcGrpType, "SELECTION", "sFieldText")
        If strAcGrpType = "" Then
            lblSchedules.Text = "All"
        Else
            Dim sTemp As String = strAcGrpType.Substring(2, strAcGrpType.Length - 4)
            Dim dt_Selected As DataTable = New DataTable
            sql = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a " & _
                  " where a.trnasId in (" & sTemp & ") order by 2;"
            Using da As New MySqlDataAdapter(sql, Conn)
                da.Fill(dt_Selected)
            End Using
            If strAcGrpType.Split(",").Length = 1 Then
                If dt_Selected.Rows.Count > 0 Then
                    lblSchedules.Text = dt_Selected.Rows(0).Item(1)
                End If
            Else
                If dt_Selected.Rows.Count = dt_Source.Rows.Count Then
                    lblSchedules.Text = "All"
                Else
                    lblSchedules.Text = "Selective"
                End If
            End If
            dt_Selected.Dispose()
        End If
        GridListValid(sender)
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Closes the picker overlay without reading the grid, clears its search text so the next
    ''' opening starts unfiltered, and brings back OK and Cancel.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Lays the picker over Panel1 and swaps the button sets, so the report cannot be started while
    ''' a selection is open.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        ' The Tag stores the clicked button's caption. Validating dispatches on the exact captions
        ' "Account", "Company" and "Schedules", so changing a caption stops its selection from
        ' being saved.
        GridList1.Tag = CType(sender, Button).Text
        ' The offsets place the grid just inside Panel1's bounds, slightly smaller than the panel.
        GridList1.Top = Panel1.Top - 2
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5
        ' The guard avoids indexing a column that does not exist when the grid has three or fewer
        ' columns.
        If GridList1.flx.Cols.Count > 3 Then
            GridList1.flx.Cols(3).Width = 200
        End If
        btnBack.Visible = True
        ' Back is placed relative to the client area, 100 pixels up from the bottom and 200 pixels
        ' in from the right edge.
        btnBack.Top = Me.ClientSize.Height - 100
        btnBack.Left = Me.ClientSize.Width - 200
        btnBack.BringToFront()

        btnOk.Visible = False
        btnCancel.Visible = False

        ' The grid is brought to the front and the search box takes focus, so typing filters the
        ' list at once.
        GridList1.BringToFront()
        GridList1.txt_search.Focus()

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the picker. It turns the grid's chosen values into the filter string
    ''' through ArrayToStrList, then re-enters the matching click handler so that the label is
    ''' refreshed.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        ' Once Back has hidden the grid, leaving it no longer overwrites any filter string.
        If GridList1.Visible = True Then
            If GridList1.Tag = "Account" Then
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnCompany_Click(btnCompany, Nothing)
            ElseIf GridList1.Tag = "Schedules" Then
                strAcGrpType = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnGrpType_Click(btnSchedules, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops the helper and closes the shared connection if a handler left it open.
    ''' </summary>
    Private Sub frmAgeningRpt90Days_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        validate = Nothing
        If Not IsNothing(Conn) Then
            If Conn.State <> ConnectionState.Closed Then Conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Escape and F9 act like the Back button, closing the picker without saving a selection.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then btnBack_Click(btnBack, Nothing)
    End Sub
    ''' <summary>
    ''' Opens a new shared connection, checks the first bucket size and builds the report. The
    ''' connection stays open until the report has been built and shown.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim sql As String = ""
        Try
            Conn = New MySqlConnection(Services.GetConnectionString)
            Conn.Open()
            ' Val returns 0 for empty or non-numeric text such as "abc", so such input is
            ' rejected. The Exit Sub still runs the Finally block, which re-enables the button and
            ' closes the connection.
            If Val(TXT_DAY1.Text) = 0 Then
                MessageBox.Show("Day not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_DAY1.Select()
                TXT_DAY1.Focus()
                Exit Sub
            End If
            ' OK is disabled and the form repainted before the long run, so the user cannot start
            ' a second run.
            btnOk.Enabled = False
            Refresh()
            Cursor = Cursors.WaitCursor
            ' Conn must already be open here, because CheckNewYearExisted reads Conn.Database and
            ' the period-end lookup uses this connection. Its Boolean result is not used.
            CheckNewYearExisted()
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed only after LoadReport returns, so the report object built
            ' during that call was given an open connection.
            btnOk.Enabled = True
            Refresh()
            If Not IsNothing(Conn) Then
                If Conn.State <> ConnectionState.Closed Then Conn.Close()
            End If
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the data source. When the To date falls after the company's period end, the
    ''' following years' databases are merged into a temp table; otherwise the report reads garretra
    ''' directly. The function returns False on every path.
    ''' </summary>
    Private Function CheckNewYearExisted() As Boolean
        CheckNewYearExisted = False
        ' The year digits are taken from the database name, so "garretra20232024" becomes
        ' "20232024".
        Dim str_dbname As String = Conn.Database.Replace("garretra", "")
        Dim str_table_name As String = ""
        Dim str_db_name As String = ""
        Dim str_selected_db As String = ""
        Dim addtemptable As Boolean = True
        Dim bResult As Boolean
        Try
            ' Mid is 1-based, so the first four characters give 2023 in the example above; adding
            ' one makes 2024 and the next number 2025.
            Dim year_firstno As Integer = Val(Mid(str_dbname, 1, 4)) + 1
            Dim year_secondno As Integer = year_firstno + 1

            'For year Loop...
            If Date.Parse(txtToDate.Text) > validate.GetCompanyPediodEnd(iCompanyid, Conn) Then
                ' Two passes check the next two year databases. In the example they are
                ' "garretra20242025" and then "garretra20252026".
                For y = 1 To 2
                    ' The second pass only appends rows, so the temp table built on the first pass
                    ' is kept.
                    If y = 2 Then
                        addtemptable = False
                    End If
                    str_db_name = "garretra" & year_firstno.ToString & year_secondno.ToString
                    ' A database that does not exist is skipped, and bResult keeps its earlier
                    ' value. str_selected_db names the accountmaster of the last database found.
                    If IsDBExisted(str_db_name) = True Then
                        str_selected_db = str_db_name & ".accountmaster"
                        bResult = GenerateTempTable(str_db_name, addtemptable)
                    End If
                    year_firstno = year_firstno + 1
                    year_secondno = year_secondno + 1
                Next
                ' The report runs only when the last merge reported success. If neither database
                ' exists, bResult stays at its default of False and no report and no message
                ' follow.
                If bResult = True Then
                    ' The report reads the merged temp table and joins it to the account master of
                    ' the newest year database found.
                    Call LoadReport("temp", str_selected_db)
                End If

            Else
                ' The To date lies within the current period, so the report reads garretra and the
                ' default accountmaster directly.
                Call LoadReport("garretra")
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds or extends the table named temp. In create mode it copies garretra's structure and
    ''' rows and then appends the other database's rows; in append mode it only adds that database's
    ''' rows. It returns False when a step fails.
    ''' </summary>
    Private Function GenerateTempTable(ByVal newdbname As String, Optional ByVal addtemptable As Boolean = True) As Boolean
        GenerateTempTable = False
        Dim sqlscript As String = ""
        Try
            If addtemptable = True Then
                'Create temp table....
                sqlscript = "drop table if exists temp; commit;"
                ' The temp table copies the structure of garretra, including its indexes.
                sqlscript = sqlscript & "create table temp like garretra; commit;"
                ' Dropping the primary key lets rows copied from two databases sit together even
                ' when their key values are the same.
                sqlscript = sqlscript & "drop index `primary` on temp;"
                ' If building the table fails, the function exits and returns False before any
                ' rows are copied.
                GenerateTempTable = Services.ExecuteQuery(sqlscript, True, Conn)
                If GenerateTempTable = True Then
                    sqlscript = "insert into temp select * from garretra; commit;"
                    ' Rows with billid -100 are left out of the other year's data only; the
                    ' current year's rows are copied unfiltered.
                    sqlscript = sqlscript & "insert into temp select * from " & newdbname & "." & "garretra where (billid<>-100); commit;"
                Else
                    Exit Function
                End If
            Else
                ' In append mode the other year's rows, minus billid -100, go into the existing
                ' temp table.
                sqlscript = sqlscript & "insert into temp select * from " & newdbname & "." & "garretra where (billid<>-100); commit;"
            End If
            ' The row-copy script runs through this call. Its result becomes the function's return
            ' value, which CheckNewYearExisted uses to decide whether to report.
            GenerateTempTable = Services.ExecuteQuery(sqlscript, True)
        Catch ex As Exception
            GenerateTempTable = False
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Checks whether a database with the given name exists on the server. It returns False and
    ''' shows the error when the query fails.
    ''' </summary>
    Private Function IsDBExisted(ByVal newdbname As String) As Boolean
        IsDBExisted = False
        Try
            ' SHOW DATABASES LIKE returns one row for each matching name, so a count above 0 means
            ' the database is present.
            IsDBExisted = Services.ExecuteQuery("show databases like '" & newdbname & "';", Conn).Tables(0).Rows.Count > 0
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the form, which makes FormClosing close the shared connection.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs one summary query for the account balances in the From..To range, then five dated
    ''' queries per account to split each balance across the bucket columns. It also accumulates
    ''' totals and shows the report. TableName and MasterTable come from CheckNewYearExisted.
    ''' </summary>
    Private Sub LoadReport(ByVal TableName As String, Optional ByVal MasterTable As String = "accountmaster")
        Dim sql As String = ""
        Dim dt_Find As DataTable = New DataTable
        ' First bucket size in days, used for the column labels. The other sizes come from
        ' TXT_DAY2 and TXT_DAY3.
        Dim _dayInterval As Integer = Val(TXT_DAY1.Text)
        Dim con As String = ""
        Try
            ' The radio buttons filter the grouped balance: debit balances above 0, credit
            ' balances below 0, or any balance that is not zero.
            If rbGreaterZero.Checked = True Then
                con = "(balance>0)"
            ElseIf rdSmallerZero.Checked = True Then
                con = "(balance<0)"
            Else
                con = "(balance<>0)"
            End If

            ' Groups the entries by account within From..To, applying the account, company and
            ' group filters when they are set. The Balance is debit minus credit, so it is signed;
            ' PhoneNo joins mobile and phone with a comma, so an empty mobile leaves a leading
            ' comma.
            sql = " select b.AcName, b.trnasid, b.accode, " & _
                  " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, CONCAT(ifnull(b.`mobile`,''),',' , ifnull(b.`AcPhone`,'')) as PhoneNo  , ifnull(b.`AcEMAIL`,'') as AcEMAIL, ifnull(d.`CityName`,'') as CityName,  " & _
                  " sum(a.dramount) - sum(a.cramount) Balance " & _
                  " from " & TableName & " a " & _
                 " left join " & MasterTable & " b on a.`AcTrnasID` = b.`TrnasID`  left join companymaster c on a.`CompanyID` = c.trnasid  left join citymaster d on b.`CityCode` = d.trnasid  where (a.acdate between '" & CDate(txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy/MM/dd") & "') " & _
                 IIf(strAccount <> "", " and (b.trnasid in " & strAccount & ") ", "") & _
                        IIf(strComp <> "", " and (c.trnasid in " & strComp & ")", "") & _
                        IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "") & _
                  " group by b.trnasid, b.`mobile`, b.`acphone`, b.`AcEMAIL`, d.`CityName` " & _
                  " having " & con & " order by b.acname "

            ' Fill runs on the connection opened in btnOk_Click.
            Using da As New MySqlDataAdapter(sql, Conn)
                da.Fill(dt_Find)
            End Using

            ' When the filters match no balances, only a message is shown and no report is built.
            If dt_Find.Rows.Count > 0 Then

                Dim pRpt As New SlReport(dtname, iCompanyid, Conn)
                ' n totals the signed balances. The n_ variables total each bucket over all
                ' accounts for the final row.
                Dim n As Double = 0
                Dim n_lngRec30Until As Double = 0
                Dim n_lngRec1To60 As Double = 0
                Dim n_lngRec60Until As Double = 0
                Dim n_lngRec61to90 As Double = 0
                Dim n_lngRecAbove90 As Double = 0
                Dim n_lngRecTotal As Double = 0
                Dim dt_Temp As DataTable = New DataTable
                ' The day counts are negated so that AddDays counts back from the To date. With
                ' 30, 60 and 120, the offsets are -30, -60 and -120.
                Dim nIntervalDateNo1 As Integer = Val(TXT_DAY1.Text) * -1
                Dim nIntervalDateNo2 As Integer = Val(TXT_DAY2.Text) * -1
                Dim nIntervalDateNo3 As Integer = Val(TXT_DAY3.Text) * -1
                ' With 30/60/120 the labels read "Below 30", "30 to 60", "Below 60", "Above 60",
                ' "60 to 120" and "Above 120". Each label is also the column key used by Fields.
                Dim lbl_IntervalDateNo1 As String = "Below " & Math.Abs(_dayInterval).ToString
                Dim lbl_IntervalDateNo2 As String = Math.Abs(_dayInterval).ToString & " to " & Math.Abs(nIntervalDateNo2).ToString
                Dim lbl_IntervalDateNo3 As String = "Below " & Math.Abs(nIntervalDateNo2).ToString
                Dim lbl_IntervalDateNo4 As String = "Above " & Math.Abs(nIntervalDateNo2).ToString
                Dim lbl_IntervalDateNo5 As String = Math.Abs(nIntervalDateNo2).ToString & " to " & Math.Abs(nIntervalDateNo3).ToString
                Dim lbl_IntervalDateNo6 As String = "Above " & Math.Abs(nIntervalDateNo3).ToString

                ' Three text and number columns come first, then six bucket columns formatted with
                ' the company mask, then the contact columns.
                pRpt.AddColumn("Party", "Party", "C", 30)
                pRpt.AddColumn("Code", "Code", "C", 10)
                pRpt.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat)

                pRpt.AddColumn(lbl_IntervalDateNo1, lbl_IntervalDateNo1, "N", 12, "########" & coDecimalFormat)
                pRpt.AddColumn(lbl_IntervalDateNo2, lbl_IntervalDateNo2, "N", 12, "########" & coDecimalFormat)
                ' "Below d2" and "Above d2" are subtotal columns. They are filled from the other
                ' buckets, not from queries of their own.
                pRpt.AddColumn(lbl_IntervalDateNo3, lbl_IntervalDateNo3, "N", 12, "########" & coDecimalFormat)
                pRpt.AddColumn(lbl_IntervalDateNo4, lbl_IntervalDateNo4, "N", 12, "########" & coDecimalFormat)
                pRpt.AddColumn(lbl_IntervalDateNo5, lbl_IntervalDateNo5, "N", 12, "########" & coDecimalFormat)
                pRpt.AddColumn(lbl_IntervalDateNo6, lbl_IntervalDateNo6, "N", 12, "########" & coDecimalFormat)

                pRpt.AddColumn("CityName", "CityName", "C", 50)
                pRpt.AddColumn("PhoneNo", "PhoneNo", "C", 50)
                pRpt.AddColumn("Email", "Email", "C", 50)

                pBar.Visible = True
                ' The bar runs from 1 to the row count, and each account advances it by one step.
                pBar.Minimum = 1
                pBar.Maximum = dt_Find.Rows.Count
                pBar.Value = 1
                pBar.Step = 1

                ' Each summary row becomes one report row. Its five bucket queries are run and
                ' applied in order, from the newest entries to the oldest.
                For Each dr As DataRow In dt_Find.Rows

                    pBar.PerformStep()
                    pRpt.InsertRow()

                    pRpt.Fields("Party", dr("AcName"), False, 0, "Sub.Tot.")
                    pRpt.Fields("Code", dr("AcCode"), False, 0, "Sub.Tot.")
                    pRpt.Fields("Balance", dr("Balance"), False, 0, "Sub.Tot.")
                    pRpt.Fields("CityName", dr("CityName"), False, 0, "Sub.Tot.")
                    pRpt.Fields("PhoneNo", dr("PhoneNo"), False, 0, "Sub.Tot.")
                    pRpt.Fields("Email", dr("AcEmail"), False, 0, "Sub.Tot.")

                    ' Every bucket starts at 0, so buckets with no activity show 0 instead of
                    ' being blank.
                    pRpt.Fields(lbl_IntervalDateNo1, CDec("0"), False, 0, "Sub.Tot.")
                    pRpt.Fields(lbl_IntervalDateNo2, CDec("0"), False, 0, "Sub.Tot.")
                    pRpt.Fields(lbl_IntervalDateNo3, CDec("0"), False, 0, "Sub.Tot.")
                    pRpt.Fields(lbl_IntervalDateNo4, CDec("0"), False, 0, "Sub.Tot.")
                    pRpt.Fields(lbl_IntervalDateNo5, CDec("0"), False, 0, "Sub.Tot.")
                    pRpt.Fields(lbl_IntervalDateNo6, CDec("0"), False, 0, "Sub.Tot.")

                    ' The grand balance is built from the summary Balance, independent of how the
                    ' buckets divide it.
                    n = n + dr("Balance")

                    ' These per-account amounts are reset for each account. Later buckets subtract
                    ' the earlier ones from the balance.
                    Dim lngRec30Until As Double = 0
                    Dim lngRec1To60 As Double = 0
                    Dim lngRec60Until As Double = 0
                    Dim lngRec61to90 As Double = 0
                    Dim lngRecAbove90 As Double = 0
                    Dim lngRecTotal As Double = 0
                    Dim lngRecBalance As Double = 0

                    ' Five passes run: 0 covers the last d1 days, 1 covers d1 to d2, 2 covers
                    ' everything older than d2, 3 covers d2 to d3, and 4 covers everything older
                    ' than d3.
                    For i = 0 To 4
                        ' Clearing the table is needed because Fill appends rows. Without it,
                        ' Rows(0) would still hold an earlier bucket's amounts.
                        dt_Temp.Clear()
                        ' Each bucket query has no From-date bound and no account-list filter. It
                        ' is limited to the current account, and its amounts are absolute.
                        sql = " select b.AcName, b.trnasid, b.accode, " & _
                              " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, " & _
                              " abs(sum(a.dramount) - sum(a.cramount)) Balance " & _
                              " from " & TableName & " a " & _
                              " left join " & MasterTable & " b on a.AcTrnasID = b.TrnasID " & _
                 " left join companymaster c on a.CompanyID = c.trnasid " & _
                              " where "
                        If (i = 0) Then
                            ' Bucket 0 includes both ends: from To-d1 through the To date.
                            sql = sql & " (a.acdate between '" & CDate(txtToDate.Text).AddDays(nIntervalDateNo1).ToString("yyyy/MM/dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy/MM/dd") & "') "
                        ElseIf (i = 1) Then
                            ' Bucket 1 runs from To-d2 up to, but not including, To-d1, so bucket
                            ' 0's first day is not counted twice.
                            sql = sql & " (a.acdate >= '" & CDate(txtToDate.Text).AddDays(nIntervalDateNo2).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(nIntervalDateNo1).ToString("yyyy/MM/dd") & "') "
                        ElseIf (i = 2) Then
                            ' Bucket 2 takes everything dated before To-d2, reaching back past the
                            ' From date.
                            sql = sql & " (a.acdate < '" & CDate(txtToDate.Text).AddDays(nIntervalDateNo2).ToString("yyyy/MM/dd") & "') "
                        ElseIf (i = 3) Then
                            ' Bucket 3 runs from To-d3 up to, but not including, To-d2.
                            sql = sql & " (a.acdate >= '" & CDate(txtToDate.Text).AddDays(nIntervalDateNo3).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(nIntervalDateNo2).ToString("yyyy/MM/dd") & "') "
                        ElseIf (i = 4) Then
                            ' Bucket 4 takes everything dated before To-d3.
                            sql = sql & " (a.acdate < '" & CDate(txtToDate.Text).AddDays(nIntervalDateNo3).ToString("yyyy/MM/dd") & "') "
                        End If

                        ' The bucket is limited to the current account's id; the company and group
                        ' filters are reapplied here.
                        sql = sql + (" and (b.trnasid = '" & dr("trnasid").ToString & "') " + _
                              IIf(strComp <> "", " and (c.trnasid in " & strComp & ") ", "") + _
                              IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "") + _
                              " group by b.trnasid " + _
                              " having (balance<>0) order by b.acname")

                        Using da As New MySqlDataAdapter(sql, Conn)
                            da.Fill(dt_Temp)
                        End Using

                        ' HAVING (balance<>0) drops the row when a bucket has no entries or its
                        ' debits equal its credits. The bucket is then skipped, including the
                        ' subtotal writes at the end of the pass.
                        If dt_Temp.Rows.Count > 0 Then
                            If i = 0 Then
                                ' Bucket 0 takes the recent debit total, or the credit total when
                                ' there is no debit, only while it is smaller than the absolute
                                ' balance. With a balance of 1000 and recent debits of 400, the
                                ' 400 goes here; otherwise the whole balance goes here.
                                If IIf(Math.Abs(dr("Balance")) <> 0 And dt_Temp.Rows(0).Item("DrAmt") > 0, Math.Abs(dt_Temp.Rows(0).Item("DrAmt")), Math.Abs(dt_Temp.Rows(0).Item("CrAmt"))) < Math.Abs(dr("Balance")) Then
                                    ' The amount takes the sign of the balance, so credit-balance
                                    ' parties show negative buckets.
                                    pRpt.Fields(lbl_IntervalDateNo1, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                    n_lngRec30Until = n_lngRec30Until + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                    lngRec30Until = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt")
                                    n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                    lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                Else
                                    ' When the recent movement covers the whole balance, the
                                    ' entire balance falls in the newest bucket.
                                    pRpt.Fields(lbl_IntervalDateNo1, dr("Balance"), False, 0, "Sub.Tot.")
                                    lngRec30Until = dr("Balance")
                                    n_lngRec30Until = n_lngRec30Until + dr("Balance")
                                    n_lngRecTotal = n_lngRecTotal + dr("Balance")
                                    lngRecBalance = lngRecBalance + dr("Balance")
                                End If
                                ' lngRecTotal holds the absolute amount placed so far, which
                                ' bucket 1 subtracts from the balance.
                                lngRecTotal = lngRecTotal + (IIf(lngRec30Until > 0, 1, -1) * lngRec30Until)
                            ElseIf i = 1 Then
                                ' Bucket 1 compares its amount with what is still unplaced. With a
                                ' balance of 1000 and 400 placed, 300 of debits fits under 600 and
                                ' goes here; 700 would not fit.
                                If IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("DrAmt") > 0, Math.Abs(dt_Temp.Rows(0).Item("CrAmt")), Math.Abs(dt_Temp.Rows(0).Item("DrAmt"))) < Math.Abs(dr("Balance")) - lngRecTotal Then
                                    ' For debit-balance reports the debit total is used. Otherwise
                                    ' the credit total is taken when the balance is negative and
                                    ' there are credits.
                                    If rbGreaterZero.Checked = True Then
                                        pRpt.Fields(lbl_IntervalDateNo2, IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("DrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")), False, 0, "Sub.Tot.")
                                        n_lngRec1To60 = n_lngRec1To60 + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("DrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")))
                                        lngRec1To60 = IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("DrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt"))
                                        n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("DrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")))
                                        lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("DrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")))
                                    Else
                                        pRpt.Fields(lbl_IntervalDateNo2, IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("CrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")), False, 0, "Sub.Tot.")
                                        n_lngRec1To60 = n_lngRec1To60 + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("CrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")))
                                        lngRec1To60 = IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("CrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt"))
                                        n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("CrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")))
                                        lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dt_Temp.Rows(0).Item("CrAmt") > 0, dt_Temp.Rows(0).Item("CrAmt"), dt_Temp.Rows(0).Item("DrAmt")))
                                    End If
                                Else
                                    ' When the bucket amount exceeds the remainder, the whole
                                    ' remainder is placed here. In the example, 1000 - 400 = 600.
                                    If Math.Abs(dt_Temp.Rows(0).Item("DrAmt")) <> 0 Then
                                        ' The sign of bucket 0 decides whether the placed amount
                                        ' is subtracted from or added to the balance.
                                        If lngRec30Until > 0 Then
                                            pRpt.Fields(lbl_IntervalDateNo2, dr("Balance") - lngRecTotal, False, 0, "Sub.Tot.")
                                            lngRec1To60 = dr("Balance") - lngRecTotal
                                            n_lngRec1To60 = n_lngRec1To60 + (dr("Balance") - lngRecTotal)
                                            n_lngRecTotal = n_lngRecTotal + (dr("Balance") - lngRecTotal)
                                            lngRecBalance = lngRecBalance + dr("Balance")
                                        Else
                                            pRpt.Fields(lbl_IntervalDateNo2, dr("Balance") + lngRecTotal, False, 0, "Sub.Tot.")
                                            lngRec1To60 = dr("Balance") + lngRecTotal
                                            n_lngRec1To60 = n_lngRec1To60 + (dr("Balance") + lngRecTotal)
                                            n_lngRecTotal = n_lngRecTotal + (dr("Balance") + lngRecTotal)
                                            lngRecBalance = lngRecBalance + dr("Balance")
                                        End If
                                    End If
                                End If
                                ' The absolute value of bucket 1 is added to the running amount
                                ' placed.
                                lngRecTotal = lngRecTotal + (IIf(lngRec1To60 > 0, 1, -1) * lngRec1To60)
                            ElseIf (i = 2) Then
                                ' lngRecBalance is non-zero when the first two buckets placed
                                ' something. This pass then fills both subtotal columns from them.
                                If lngRecBalance <> 0 Then
                                    ' Checks whether the older-than-d2 amount still leaves
                                    ' something after the first two buckets. With 1000, 400 and
                                    ' 300 placed and 900 older, 1000 - 900 - 700 is negative, so
                                    ' the remainder rule applies.
                                    If Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("DrAmt") - lngRec30Until - lngRec1To60 > 0 Then
                                        If rbGreaterZero.Checked = True Then
                                            If Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 > dt_Temp.Rows(0).Item("DrAmt") Then
                                                pRpt.Fields(lbl_IntervalDateNo4, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                                pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                                                lngRec60Until = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt")
                                                n_lngRec60Until = n_lngRec60Until + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                                n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                                lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                            Else
                                                pRpt.Fields(lbl_IntervalDateNo4, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("DrAmt") - lngRec30Until - lngRec1To60), False, 0, "Sub.Tot.")
                                                pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                                                lngRec60Until = IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("DrAmt") - lngRec30Until - lngRec1To60)
                                                n_lngRec60Until = n_lngRec60Until + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("DrAmt") - lngRec30Until - lngRec1To60))
                                                n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("DrAmt") - lngRec30Until - lngRec1To60))
                                                lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("DrAmt") - lngRec30Until - lngRec1To60))
                                            End If
                                        Else
                                            If Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 > dt_Temp.Rows(0).Item("CrAmt") Then
                                                pRpt.Fields(lbl_IntervalDateNo4, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                                pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                                                lngRec60Until = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt")
                                                n_lngRec60Until = n_lngRec60Until + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                                n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                                lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                            Else
                                                pRpt.Fields(lbl_IntervalDateNo4, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("CrAmt") - lngRec30Until - lngRec1To60), False, 0, "Sub.Tot.")
                                                pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                                                lngRec60Until = IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("CrAmt") - lngRec30Until - lngRec1To60)
                                                n_lngRec60Until = n_lngRec60Until + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("CrAmt") - lngRec30Until - lngRec1To60))
                                                n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("CrAmt") - lngRec30Until - lngRec1To60))
                                                lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dt_Temp.Rows(0).Item("CrAmt") - lngRec30Until - lngRec1To60))
                                            End If
                                        End If
                                    Else
                                        ' Puts the unplaced remainder, 1000 - 400 - 300 = 300, in
                                        ' "Above d2" and the 700 already placed in "Below d2".
                                        pRpt.Fields(lbl_IntervalDateNo4, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60), False, 0, "Sub.Tot.")
                                        pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                                        lngRec60Until = IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - lngRec30Until - lngRec1To60)
                                        n_lngRec60Until = n_lngRec60Until + (IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - lngRec30Until - lngRec1To60))
                                        n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - lngRec30Until - lngRec1To60))
                                        lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - lngRec30Until - lngRec1To60))
                                    End If
                                Else
                                    ' When nothing was placed recently, the older debits go to
                                    ' "Above d2" only if they do not exceed the absolute balance.
                                    If dt_Temp.Rows(0).Item("DrAmt") <= Math.Abs(dr("Balance")) Then
                                        pRpt.Fields(lbl_IntervalDateNo4, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                                        lngRec60Until = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt")
                                        n_lngRec60Until = n_lngRec60Until + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                        n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                        lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                    End If
                                End If
                            ElseIf (i = 3) Then
                                ' Bucket 3 works on what the first two buckets left: 1000 - 400 -
                                ' 300 = 300 in the example.
                                If Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60) > 0 Then
                                    If rbGreaterZero.Checked = True Then
                                        ' With 200 of debits between d2 and d3, 300 > 200, so 200
                                        ' goes to this bucket; a larger amount would be capped at
                                        ' the 300 remainder.
                                        If Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60) > Math.Abs(dt_Temp.Rows(0).Item("DrAmt")) Then
                                            pRpt.Fields(lbl_IntervalDateNo5, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            lngRec61to90 = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt")
                                            n_lngRec61to90 = n_lngRec61to90 + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                        Else
                                            pRpt.Fields(lbl_IntervalDateNo5, IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60), False, 0, "Sub.Tot.")
                                            lngRec61to90 = IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60)
                                            n_lngRec61to90 = n_lngRec61to90 + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60))
                                        End If
                                    Else
                                        If Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60) > Math.Abs(dt_Temp.Rows(0).Item("CrAmt")) Then
                                            pRpt.Fields(lbl_IntervalDateNo5, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                            lngRec61to90 = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt")
                                            n_lngRec61to90 = n_lngRec61to90 + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                        Else
                                            pRpt.Fields(lbl_IntervalDateNo5, IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60), False, 0, "Sub.Tot.")
                                            lngRec61to90 = IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60)
                                            n_lngRec61to90 = n_lngRec61to90 + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - lngRec30Until - lngRec1To60))
                                        End If
                                    End If
                                Else
                                    ' This path is taken when the first two buckets used up the
                                    ' whole balance; the bucket's debits are placed only if they
                                    ' do not exceed the absolute balance.
                                    If dr("Balance") - lngRec30Until - lngRec1To60 <> 0 Then
                                        If dt_Temp.Rows(0).Item("DrAmt") <= Math.Abs(dr("Balance")) Then
                                            pRpt.Fields(lbl_IntervalDateNo5, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                                            lngRec61to90 = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt")
                                            n_lngRec61to90 = n_lngRec61to90 + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                        End If
                                    End If
                                End If
                            ElseIf (i = 4) Then
                                ' Bucket 4 gets what is left after buckets 0, 1 and 3: 1000 - 400
                                ' - 300 - 200 = 100 in the example.
                                If dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90 > 0 Then
                                    If rbGreaterZero.Checked = True Then
                                        ' The amount older than d3 is placed in full only while it
                                        ' is smaller than the remainder; otherwise the remainder
                                        ' itself is placed.
                                        If dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90 > dt_Temp.Rows(0).Item("DrAmt") Then
                                            pRpt.Fields(lbl_IntervalDateNo6, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            lngRecAbove90 = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt")
                                            n_lngRecAbove90 = n_lngRecAbove90 + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("DrAmt"))
                                        Else
                                            pRpt.Fields(lbl_IntervalDateNo6, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90), False, 0, "Sub.Tot.")
                                            lngRecAbove90 = IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90)
                                            n_lngRecAbove90 = n_lngRecAbove90 + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90))
                                        End If
                                    Else
                                        If dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90 > dt_Temp.Rows(0).Item("CrAmt") Then
                                            pRpt.Fields(lbl_IntervalDateNo6, IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                            lngRecAbove90 = IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt")
                                            n_lngRecAbove90 = n_lngRecAbove90 + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * dt_Temp.Rows(0).Item("CrAmt"))
                                        Else
                                            pRpt.Fields(lbl_IntervalDateNo6, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90), False, 0, "Sub.Tot.")
                                            lngRecAbove90 = IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90)
                                            n_lngRecAbove90 = n_lngRecAbove90 + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90))
                                            n_lngRecTotal = n_lngRecTotal + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90))
                                            lngRecBalance = lngRecBalance + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - lngRec30Until - lngRec1To60 - lngRec61to90))
                                        End If
                                    End If
                                Else
                                    ' When nothing positive remains, the signed remainder is
                                    ' written as it stands, and it can be negative.
                                    pRpt.Fields(lbl_IntervalDateNo6, dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90, False, 0, "Sub.Tot.")
                                    lngRecAbove90 = dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90
                                    n_lngRecAbove90 = n_lngRecAbove90 + (dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90)
                                    n_lngRecTotal = n_lngRecTotal + (dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90)
                                    lngRecBalance = lngRecBalance + (dr("Balance") - lngRec30Until - lngRec1To60 - lngRec61to90)
                                End If
                            End If
                            ' The subtotals are rewritten after every bucket pass that returned a
                            ' row, so the last pass decides them. The example ends with 400, 300,
                            ' a "Below d2" of 700, an "Above d2" of 200 + 100 = 300, then 200 and
                            ' 100.
                            pRpt.Fields(lbl_IntervalDateNo3, lngRec30Until + lngRec1To60, False, 0, "Sub.Tot.")
                            pRpt.Fields(lbl_IntervalDateNo4, lngRec61to90 + lngRecAbove90, False, 0, "Sub.Tot.")
                        End If
                    Next

                    ' Lets the form repaint the progress bar and process input between accounts.
                    Application.DoEvents()

                Next

                ' A final row holds the grand totals, with the subtotal columns rebuilt from the
                ' bucket totals rather than summed row by row.
                pRpt.InsertRow()
                pRpt.Fields("Party", "Total.", True, 0, "Sub.Tot.")
                pRpt.Fields(lbl_IntervalDateNo1, n_lngRec30Until, True, 0, "Sub.Tot.")
                pRpt.Fields(lbl_IntervalDateNo2, n_lngRec1To60, True, 0, "Sub.Tot.")
                pRpt.Fields(lbl_IntervalDateNo5, n_lngRec61to90, True, 0, "Sub.Tot.")
                pRpt.Fields(lbl_IntervalDateNo6, n_lngRecAbove90, True, 0, "Sub.Tot.")
                pRpt.Fields(lbl_IntervalDateNo3, n_lngRec30Until + n_lngRec1To60, True, 0, "Sub.Tot.")
                pRpt.Fields(lbl_IntervalDateNo4, n_lngRec61to90 + n_lngRecAbove90, True, 0, "Sub.Tot.")
                ' The balance total is the sum of the summary balances, which need not equal the
                ' bucket sums.
                pRpt.Fields("Balance", n, True, 0, "Sub.Tot.")
                pBar.ResetText()
                pRpt.cRptCaption = "Agening Report"
                ' The second caption repeats the From and To dates chosen on the form.
                pRpt.cRptCaption2 = "Agening Report, For " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " and " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")
                ' The report opens under the same MDI parent as this form.
                pRpt.ShowReport(Me.MdiParent)
            Else
                MessageBox.Show("No record are found.", "GARRETRA Message")
            End If

        Catch ex As Exception
            ' Any failure, such as a date text that does not parse, is reported here and stops the
            ' rest of the report.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
            ' The summary table is cleared and released whether the report was built or not.
            dt_Find.Clear()
            dt_Find.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The two later bucket sizes follow the first: 30 makes 60 and 120. Zero, negative or
    ''' non-numeric input sets both to 0.
    ''' </summary>
    Private Sub TXT_DAY1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_DAY1.TextChanged
        Try
            If Val(TXT_DAY1.Text) <= 0 Then
                TXT_DAY2.Text = 0
                TXT_DAY3.Text = 0
            Else
                TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
                TXT_DAY3.Text = Val(TXT_DAY1.Text) * 4
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Day One Change")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same doubling rule at load, so the three day fields agree when the form first
    ''' appears.
    ''' </summary>
    Private Sub frmAgeningRpt90Days_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Val(TXT_DAY1.Text) <= 0 Then
            TXT_DAY2.Text = 0
            TXT_DAY3.Text = 0
        Else
            TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
            TXT_DAY3.Text = Val(TXT_DAY1.Text) * 4
        End If
    End Sub

    ''' <summary>
    ''' No action here; LoadReport reads the radio state directly when it builds the report.
    ''' </summary>
    Private Sub rbGreaterZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGreaterZero.CheckedChanged

    End Sub

    Private Sub rdSmallerZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSmallerZero.CheckedChanged

    End Sub

    Private Sub rbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAll.CheckedChanged

    End Sub
End Class
