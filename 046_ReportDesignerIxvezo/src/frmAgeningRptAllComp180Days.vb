' Collects report parameters (a date range, up to five day limits, a balance sign and optional
' party, company and group filters) and prints an ageing report of party balances that spans every
' yearly ledger database listed in DEFAULTsas.sasopt. LoadMe checks the privilege, fills the
' defaults and shows the form. Each picker button fills GridList1, and GridList1_Validating stores
' the chosen ids in strAccount, strComp or strAcGrpType, which LoadReport splices into SQL IN
' clauses. btnOk_Click opens Conn and calls CheckNewYearExisted, which may build the temp table
' and then calls LoadReport. LoadReport sums each party's balance and then runs seven dated window
' queries per party to split that balance into age columns of an SlReport. Conn is shared: LoadMe
' and btnOk_Click each open a new one and close it in Finally, and the pickers reuse it while it
' is closed.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports MIVOTOR.Class1
''' <summary>
''' Create it with the database name and open it through LoadMe, not Show, because LoadMe sets
''' iCompanyid, the decimal format, the default dates and the MDI parent that LoadReport later
''' passes to ShowReport.
''' </summary>
Public Class frmAgeningRptAllComp180Days

    Dim MySqlDataAdapter As MySqlDataAdapter
    ''' <summary>
    ''' Opened in LoadMe and btnOk_Click and closed in their Finally blocks and on FormClosing. The
    ''' picker buttons fill through MySqlDataAdapter while it is closed, and Fill opens and closes a
    ''' closed connection by itself.
    ''' </summary>
    Dim Conn As MySqlConnection
    ''' <summary>
    ''' An empty string means no filter and the label "All". Otherwise the value is a list wrapped
    ''' as "( id, id )", which LoadReport pastes straight after IN. LoadMe presets strComp to the
    ''' login company, so the report is limited to that company until the picker changes it.
    ''' </summary>
    Dim strAccount As String = "", strComp As String = "", strAcGrpType As String = ""
    Dim nCompid As Integer = 0 ''Pass value 0 for funtion LoadCursor(...) all the times
    ''' <summary>
    ''' dtname is handed to SlReport. coDecimalFormat is appended to "########" to give the number
    ''' format of every amount column, so "0.00" yields "########0.00".
    ''' </summary>
    Dim dtname As String = "", coDecimalFormat As String = ""
    ''' <summary>
    ''' Built from the same database name as the form. It supplies the connection string, the number
    ''' of company decimals and the ad hoc queries.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch

    ''' <summary>
    ''' Read by CheckNewYearExisted for the period-end check and passed to SlReport.
    ''' </summary>
    Dim iCompanyid As Integer 'save companyid.
    ''' <summary>
    ''' Only its first four characters are used, as the year of the default From date.
    ''' </summary>
    Dim _GolbalDate As String
    ''' <summary>
    ''' Supplies GetCompanyPediodEnd for CheckNewYearExisted and is released in FormClosing.
    ''' </summary>
    Dim validate As GARRETRA.Validators.verify

    Public Sub New(databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        ' The default applies until LoadMe replaces it with the company's own number of decimals.
        coDecimalFormat = "0.00"
        validate = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databaseName)

    End Sub
    ''' <summary>
    ''' Opens its own connection for the privilege check and the defaults, and closes it in Finally.
    ''' Without the privilege the form is never shown. Any other error, in the privilege check too,
    ''' is shown in a message and the form is not shown.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)
        Dim strSQL As String = ""
        Try
            Conn = New MySqlConnection(Services.GetConnectionString)
            Conn.Open()

            Using objPreviledge As GARRETRA.Users.Privileges = New GARRETRA.Users.Privileges
                If Not objPreviledge.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.All, Conn) Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Conn.Close()
                    Exit Sub
                End If
            End Using

            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Space(n) gives n blanks and Replace turns them into zeros, so 3 decimals give
            ' "0.000" and 2 give "0.00".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0")
            ' The From date defaults to 1 April of the year in the first four characters of
            ' GolbalDate, so "2015..." gives "01-04-2015". Date.Parse reads that text in the
            ' current culture's day and month order.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")

            ' CoName is read from the first row. If no company matches, Rows(0) throws and the
            ' Catch shows the message, so the form is not shown.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0)
            ' With company 5 this gives "( 5 )", the same wrapped form the pickers produce, so the
            ' company filter is active from the start.
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Leaving here skips MyBase.Show, but Finally still closes Conn.
            Exit Sub
        Finally
            If ((Not IsNothing(Conn)) AndAlso (Not (Conn.State = ConnectionState.Closed))) Then
                Conn.Close()
            End If
        End Try

        ' Reached only when the Try block finishes without an exit, so the form appears only after
        ' every default is set.
        MyBase.Show()
    End Sub
    ''' <summary>
    ''' Serves two purposes. A click opens the picker, and GridList1_Validating calls it again after
    ''' storing a selection, so it also refreshes lblAccount and reopens the grid.
    ''' </summary>
    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim dt As New DataTable, strSQL As String = ""

        ' The full party list, sorted by name. Its row count is later compared with the selected
        ' rows to decide between "All" and "Selective".
        strSQL = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    order by 2;"
        Using dad As New MySqlDataAdapter(strSQL, Conn)
            dad.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, strAccount, "SELECTION", "sFieldText") '' (dt, strFields, lChkBoxRequired, SelectedRecord, IncludeAtLeast_One_Record, strText)
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Strips the "( " and " )" wrappers. "( 12, 15 )" has 10 characters, so Substring(2,
            ' 6) gives "12, 15" for the IN clause.
            Dim strArrStyleSet As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dtBk As New DataTable
            ' Fetches only the chosen ids, so that their names and count can build the label.
            strSQL = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    where a.trnasId in (" & strArrStyleSet & ") order by 2;"

            Using dad As New MySqlDataAdapter(strSQL, Conn)
                dad.Fill(dtBk)
            End Using

            ' A single id contains no comma, so the label shows that party's name from column 1.
            ' If the id no longer exists, the label keeps its old text.
            If strAccount.Split(",").Length = 1 Then
                If dtBk.Rows.Count > 0 Then lblAccount.Text = dtBk.Rows(0).Item(1)
            ElseIf dtBk.Rows.Count = dt.Rows.Count Then
                lblAccount.Text = "All"
            Else
                lblAccount.Text = "Selective"
            End If
            dtBk.Dispose()
        End If

        ' Always ends by showing the grid. sender must be a Button whose text is "Account" so that
        ' the Validating handler routes the selection back here.
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Works like btnAccount_Click for companies, but the grid gets check boxes and nCompid as the
    ''' preselected record. A refreshed selection goes back through the "Company" tag.
    ''' </summary>
    Private Sub btnCompany_Click(sender As Object, e As EventArgs) Handles btnCompany.Click
        Dim dt As New DataTable, strSQL As String = ""

        strSQL = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    order by 2;"
        Using dad As New MySqlDataAdapter(strSQL, Conn)
            dad.Fill(dt)
        End Using
        ' strComp already holds the login company from LoadMe, so the picker opens with that
        ' selection.
        GridList1.LoadCursor(dt, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim strArrStyleSet As String = strComp.Substring(2, strComp.Length - 4)
            Dim dtBk As New DataTable
            strSQL = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    where a.trnasId in (" & strArrStyleSet & ") order by 2;"
            Using dad As New MySqlDataAdapter(strSQL, Conn)
                dad.Fill(dtBk)
            End Using

            If strComp.Split(",").Length = 1 Then
                If dtBk.Rows.Count > 0 Then lblCompany.Text = dtBk.Rows(0).Item(1)
            ElseIf dtBk.Rows.Count = dt.Rows.Count Then
                lblCompany.Text = "All"
            Else
                lblCompany.Text = "Selective"
            End If
            dtBk.Dispose()
        End If
        GridListValid(sender)
        ' Reset so the next picker call again passes 0, the value the field comment asks for.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Handles btnSchedules. The ids chosen here are account group ids, and LoadReport matches them
    ''' against b.ActypeGrpID. The button's text must be "Schedules" for GridList1_Validating to
    ''' send the selection back here.
    ''' </summary>
    Private Sub btnGrpType_Click(sender As Object, e As EventArgs) Handles btnSchedules.Click
        Dim dt As New DataTable, strSQL As String = ""

        strSQL = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a  order by 2"

        Using dad As New MySqlDataAdapter(strSQL, Conn)
            dad.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", True, nCompid, True, strAcGrpType, "SELECTION", "sFieldText")
        If strAcGrpType = "" Then
            lblSchedules.Text = "All"
        Else
            Dim strArrStyleSet As String = strAcGrpType.Substring(2, strAcGrpType.Length - 4)
            Dim dtBk As New DataTable
            strSQL = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a  where a.trnasId in (" & strArrStyleSet & ") order by 2;"

            Using dad As New MySqlDataAdapter(strSQL, Conn)
                dad.Fill(dtBk)
            End Using

            If strAcGrpType.Split(",").Length = 1 Then
                If dtBk.Rows.Count > 0 Then lblSchedules.Text = dtBk.Rows(0).Item(1)
            ElseIf dtBk.Rows.Count = dt.Rows.Count Then
                lblSchedules.Text = "All"
            Else
                lblSchedules.Text = "Selective"
            End If
            dtBk.Dispose()
        End If
        GridListValid(sender)
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Undoes GridListValid. It hides the grid, clears its search text and restores Ok and Cancel,
    ''' so a report can be run only while no picker is open.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub

    ''' <summary>
    ''' Lays GridList1 over Panel1 and swaps Ok/Cancel for Back. The button text stored in Tag is
    ''' what GridList1_Validating later uses to decide which filter string receives the selection.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        ' CType throws if sender is not a Button, so only the three picker buttons, or a call
        ' passing one of them, may reach here.
        GridList1.Tag = CType(sender, Button).Text
        ' The grid sits 2 pixels up and left of Panel1 and is slightly smaller, so it covers the
        ' panel's controls while a selection is open.
        GridList1.Top = Panel1.Top - 2
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5
        ' Column 3 exists only in lists with more than three columns, such as the party list with
        ' its addresses, so the width is set only then.
        If GridList1.flx.Cols.Count > 3 Then
            GridList1.flx.Cols(3).Width = 200
        End If
        btnBack.Visible = True
        ' Back is placed 100 pixels above the client bottom and 200 pixels from the right edge,
        ' then raised above the grid.
        btnBack.Top = Me.ClientSize.Height - 100
        btnBack.Left = Me.ClientSize.Width - 200
        btnBack.BringToFront()

        btnOk.Visible = False
        btnCancel.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub
#Region "LAST"
    ''' <summary>
    ''' Runs when the grid loses focus, and only while it is visible. Tag chooses the string to
    ''' overwrite, and the matching click handler then reloads the list, relabels and shows the grid
    ''' again.
    ''' </summary>
    Private Sub GridList1_Validating(sender As Object, e As CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible Then
            If GridList1.Tag = "Account" Then
                ' GetValue gives the selection and ArrayToStrList turns it into the string form
                ' that the click handlers unwrap and LoadReport places after IN.
                strAccount = ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = ArrayToStrList(CType(sender, GridList).GetValue)
                btnCompany_Click(btnCompany, Nothing)
            ElseIf GridList1.Tag = "Schedules" Then
                strAcGrpType = ArrayToStrList(CType(sender, GridList).GetValue)
                btnGrpType_Click(btnSchedules, Nothing)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Closing the form releases validate and closes Conn if a report run or LoadMe left it open.
    ''' </summary>
    Private Sub frmAgeningRpt90Days_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        validate = Nothing
        If ((Not IsNothing(Conn)) AndAlso (Not (Conn.State = ConnectionState.Closed))) Then
            Conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Escape and F9 act like the Back button and close any open picker.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Opens a fresh Conn for the whole run. LoadReport, SlReport and CheckNewYearExisted all use
    ''' it, and Finally closes it whatever happens.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim strSQL As String = ""
        Try
            Conn = New MySqlConnection(Services.GetConnectionString)
            Conn.Open()

            ' Val returns 0 for empty or non-numeric text, so "" and "abc" are refused, while
            ' "30d" is read as 30.
            If Val(TXT_DAY1.Text) = 0 Then
                MessageBox.Show("Day not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_DAY1.Select()
                TXT_DAY1.Focus()
            Else
                ' The button is disabled and the form repainted before the long report build
                ' starts. Finally re-enables it even when the build throws.
                btnOk.Enabled = False
                Me.Refresh()
                Me.Cursor = Cursors.WaitCursor

                ' Conn must already be open here, since the year check, the temp table and every
                ' report query run on it.
                CheckNewYearExisted()
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            btnOk.Enabled = True
            Me.Refresh()

            If ((Not IsNothing(Conn)) AndAlso (Not (Conn.State = ConnectionState.Closed))) Then
                Conn.Close()
            End If

            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Builds the combined table temp when the To date is past the company's period end and
    ''' next year's database exists. The report itself always reads each year's ledger table, as
    ''' LoadReport already goes through every yearly database listed in sasopt. The next
    ''' name comes from the current database: "garretra20152016" loses "garretra", its first four digits give
    ''' y1 = 2016 and y2 = 2017, giving "garretra20162017".
    ''' </summary>
    Private Function CheckNewYearExisted() As Boolean
        ' Errors are shown in a message box here rather than passed up to btnOk_Click.
        CheckNewYearExisted = False

        Dim strCurrentYear As String
        strCurrentYear = Conn.Database.Replace("garretra", "")

        Dim y1, y2 As Integer
        Dim strTempYear As String = ""
        Try

            ' The To date is parsed in the current culture and compared with the company's period
            ' end. Only a date past that end leads to the look for next year's database.
            If Date.Parse(txtToDate.Text) > validate.GetCompanyPediodEnd(iCompanyid, Conn, 0, "") Then

                y1 = Val(Mid(strCurrentYear, 1, 4)) + 1
                y2 = y1 + 1

                ''Change 2015-2016    --> garretra20152016
                Dim strNewDBID As String = "garretra" & y1.ToString & y2.ToString
                If strNewDBID.Trim.Length <= 0 Then
                    LoadReport("garretra", "accountmaster")
                    Exit Function
                End If
                ' The database must exist on the server before its garretra table is copied into
                ' temp.
                If IsDBExisted(strNewDBID) Then
                    strTempYear = strNewDBID & "."

                    strTempYear = strTempYear & "accountmaster"


                    If GenerateTempTable(strNewDBID) Then
                        LoadReport("garretra", "accountmaster")
                    Else
                        LoadReport("garretra", "accountmaster")
                    End If

                    Exit Function
                Else
                    LoadReport("garretra", "accountmaster")
                End If
            Else
                ' A To date inside the period runs the report at once over every yearly database.
                LoadReport("garretra", "accountmaster")
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the table temp in the current database as the current garretra rows plus the next
    ''' year's garretra rows. It returns False when a step fails or throws.
    ''' </summary>
    Private Function GenerateTempTable(ByVal newdbname As String) As Boolean
        GenerateTempTable = False
        Dim strSQL As String = ""
        Try

            '' drop temp table.
            strSQL = "drop table if exists temp; commit;"

            ''create temp table.
            strSQL = strSQL & "create table temp like garretra; commit;"

            '' drop primary key.
            strSQL = strSQL & "drop index `PRIMARY` ON temp;"

            '' create temp table.
            GenerateTempTable = Services.ExecuteQuery(strSQL, True, Conn)

            If GenerateTempTable Then
                ''To populated temp data.
                '' To call latest year table.
                strSQL = "insert into temp select * from garretra; commit;"

                '' To call new year data.
                strSQL = strSQL & "insert into temp select * from " & newdbname & ".garretra where (billid<>-100); commit;"
                GenerateTempTable = Services.ExecuteQuery(strSQL, True)
            End If

            Exit Function
        Catch ex As Exception
            ' Any exception gives False after the message, so the caller sees the same result as a
            ' failed statement.
            GenerateTempTable = False
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True when SHOW DATABASES lists a database matching the name. It returns False after
    ''' a message if the query throws.
    ''' </summary>
    Private Function IsDBExisted(newdbname As String) As Boolean
        IsDBExisted = False
        Dim strSQL As String = ""
        Try
            ' LIKE takes the name as a pattern, and with a name such as "garretra20162017" it
            ' matches only that database.
            strSQL = "show databases like '" & newdbname & "';"
            IsDBExisted = (Services.ExecuteQuery(strSQL, Conn).Tables(0).Rows.Count > 0)

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Closing runs FormClosing, which closes Conn if it is still open.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    'RUN based on LEDGER DETAILS
    Private Sub LoadReport(TableName As String, Optional ByVal MasterTable As String = "accountmaster")
        ' TableName is the ledger table inside each yearly database ("garretra"), and
        ' MasterTable is the party table joined to it. Each party costs seven window queries plus
        ' one SHOW DATABASES per year and window, so run time grows with parties times years.
        Dim strSQL As String = ""
        ' dt gets one row per party with the total balance over the From-To range, summed across
        ' all existing yearly databases. Each row then drives the seven window queries.
        Dim dt As New DataTable
        ' D1 is used only in the column labels. The window dates use the negated values
        ' pr1BELOWNDAY to pr5BELOWNDAY.
        Dim nDay As Integer = Val(TXT_DAY1.Text)
        Dim strCondtion As String = ""

        Dim dtYear As New DataTable 'list out all the sets of DB
        Dim dtTemp As New DataTable
        ' Counts each listed year, whether or not its database exists, and decides whether " UNION
        ' ALL " follows a subquery.
        Dim counter As Integer = -1
        Dim strString As String = ""

        Try
            ' AC_Year with its dash removed and "garretra" in front gives the database name of each
            ' year, so "2015-2016" becomes "garretra20152016". DISTINCT keeps each year to one
            ' subquery.
            strSQL = " select DISTINCT concat('garretra' , replace(AC_Year,'-','')) GARRETRA from DEFAULTsas.sasopt "
            Using dad As New MySqlDataAdapter(strSQL, Conn)
                dad.Fill(dtYear)
            End Using

            strSQL = ""
            If dtYear.Rows.Count > 0 Then
                ' The outer query adds the per-year subtotals of each party, so 700 in one year
                ' and 200 in the next give Balance 900.
                strSQL += "select AcName, trnasid, accode,  sum(DrAmt) DrAmt, sum(CrAmt) CrAmt, " &
                            " PhoneNo  , AcEMAIL, CityName,  " &
                                " sum(balance) Balance " &
                                " FROM " &
                                " ( "
                For Each dr As DataRow In dtYear.Rows
                    dtTemp = New DataTable
                    ' A year listed in sasopt whose database is not on the server is skipped, so
                    ' the union never refers to a missing schema.
                    strString = " SHOW DATABASES Like '" & dr.Item("garretra") & "' "
                    Using dad As New MySqlDataAdapter(strString, Conn)
                        dad.Fill(dtTemp)
                    End Using
                    ' The count rises before a missing year is skipped. When the last listed year
                    ' is missing, the previous subquery still ends in " UNION ALL ", and the trim
                    ' below removes it.
                    counter = counter + 1
                    If dtTemp.Rows.Count = 0 Then
                        Continue For
                    End If

                    ' The sign filter goes into HAVING, so it applies to each year's subtotal
                    ' before the years are added. With "greater than zero", a year whose net is
                    ' -100 is left out of the party's total.
                    If rbGreaterZero.Checked Then
                        strCondtion = "(balance>0)"
                    ElseIf rdSmallerZero.Checked Then
                        strCondtion = "(balance<0)"
                    Else
                        strCondtion = "(balance<>0)"
                    End If

                    ' Balance is signed debit minus credit for the year, while DrAmt and CrAmt are
                    ' sizes. The account, company and group filters apply only when their strings
                    ' are not empty.
                    strSQL += " select b.AcName, b.trnasid, b.accode, "
                    strSQL = strSQL & " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, " &
                                        "CONCAT(ifnull(b.`mobile`,''),',' , ifnull(b.`AcPhone`,'')) as PhoneNo  , ifnull(b.`AcEMAIL`,'') as AcEMAIL, ifnull(d.`CityName`,'') as CityName,  " &
                                        " sum(a.dramount) - sum(a.cramount) Balance " &
                                            " from " & dr.Item("garretra") & "." & TableName & " a  " &
                                            "left join " & dr.Item("garretra") & "." & MasterTable & " b on a.`AcTrnasID` = b.`TrnasID`  " &
                                            "left join " & dr.Item("garretra") & ".companymaster c on a.`CompanyID` = c.trnasid  " &
                                            "left join " & dr.Item("garretra") & ".citymaster d on b.`CityCode` = d.trnasid  " &
                                            "where (a.acdate between '" & CDate(txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy/MM/dd") & "') " &
                                                IIf(strAccount <> "", " and (b.trnasid in " & strAccount & ") ", "") &
                                            IIf(strComp <> "", " and (c.trnasid in " & strComp & ")", "") &
                                              IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "") &
                                            " group by b.trnasid, b.`mobile`, b.`acphone`, b.`AcEMAIL`, d.`CityName` " &
                                            " having " & strCondtion & "  "
                    If Not counter = dtYear.Rows.Count - 1 Then
                        strSQL = strSQL & " UNION ALL "
                    End If
                Next
            End If

            ' " UNION ALL " is 11 characters, so cutting 11 leaves the last subquery complete.
            If strSQL.EndsWith(" UNION ALL ") Then
                strSQL = strSQL.Substring(0, strSQL.Length - 11)
            End If

            ' AgnRpt regroups the union by party and contact fields and orders the report by party
            ' name.
            strSQL += " ) AgnRpt " &
                      " GROUP BY AcName, trnasid, accode, PhoneNo  , AcEMAIL, CityName " &
                      " ORDER BY AcName "

            Using dad As New MySqlDataAdapter(strSQL, Conn)
                dad.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                ' The report writer uses the same Conn, database name and company as the form.
                Dim sl As New SlReport(dtname, iCompanyid, Conn)
                ' The grand totals follow the columns, not their names. gndBalanceBelowNDAY is the
                ' Below D1 column, gndBalanceAboveNDAY the D1-to-D2 column, gndBalanceNDAYTONDAY2
                ' the D2-to-D3 column, gndBalanceNDAYTO180 the D3-to-D4 column and
                ' gndBalanceNDAYTONDAY the Above D2 column.
                Dim gndBalance As Double = 0
                Dim gndBalanceBelowNDAY As Double = 0
                Dim gndBalanceAboveNDAY As Double = 0
                Dim gndBalanceNDAYTONDAY As Double = 0
                Dim gndBalanceNDAYTONDAY2 As Double = 0
                Dim gndBalanceNDAYTO180 As Double = 0
                Dim gndBalanceAbove180 As Double = 0

                Dim dtNew As New DataTable

                ' The day limits are negated so that AddDays counts back from the To date. D1 = 30
                ' gives -30.
                Dim pr1BELOWNDAY As Integer = Val(TXT_DAY1.Text) * -1
                Dim pr2BELOWNDAY As Integer = Val(TXT_DAY2.Text) * -1
                Dim pr3BELOWNDAY As Integer = Val(TXT_DAY3.Text) * -1
                Dim pr4BELOWNDAY As Integer = Val(TXT_DAY4.Text) * -1
                Dim pr5BELOWNDAY As Integer = Val(TXT_DAY5.Text) * -1

                ' With D1 to D5 = 30, 60, 120, 180 and 365 the labels are "Below 30", "30 To 60",
                ' "Below 60", "Above 60", "60 To 120", "120 To 180", "180 To 365" and "Above 365".
                Dim strBELOWNDAY As String = "Below " & Math.Abs(nDay).ToString
                Dim strNDAYTONDAY2 As String = Math.Abs(nDay).ToString & " To " & Math.Abs(pr2BELOWNDAY).ToString
                Dim strBELOWNDAY2 As String = "Below " & Math.Abs(pr2BELOWNDAY).ToString
                Dim strABOVENDAY2 As String = "Above " & Math.Abs(pr2BELOWNDAY).ToString
                Dim strNDAYTONDAY As String = Math.Abs(pr2BELOWNDAY).ToString & " To " & Math.Abs(pr3BELOWNDAY).ToString
                Dim strNDAYTONDAY3 As String = Math.Abs(pr3BELOWNDAY).ToString & " To " & Math.Abs(pr4BELOWNDAY).ToString
                Dim strNDAYTONDAY4 As String = Math.Abs(pr4BELOWNDAY).ToString & " To " & Math.Abs(pr5BELOWNDAY).ToString
                Dim strABOVENDAY3 As String = "Above " & Math.Abs(pr5BELOWNDAY).ToString

                ' The header text is also the key passed to sl.Fields, so a label string must stay
                ' the same between AddColumn and every Fields call that fills it.
                sl.AddColumn("Party", "Party", "C", 30, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn("Code", "Code", "C", 10, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                sl.AddColumn(strBELOWNDAY, strBELOWNDAY, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn(strNDAYTONDAY2, strNDAYTONDAY2, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn(strBELOWNDAY2, strBELOWNDAY2, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn(strABOVENDAY2, strABOVENDAY2, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn(strNDAYTONDAY, strNDAYTONDAY, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn(strNDAYTONDAY3, strNDAYTONDAY3, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn(strNDAYTONDAY4, strNDAYTONDAY4, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn(strABOVENDAY3, strABOVENDAY3, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                sl.AddColumn("CityName", "CityName", "C", 50, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn("PhoneNo", "PhoneNo", "C", 50, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                sl.AddColumn("Email", "Email", "C", 50, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                ' The bar runs from 1 to the number of parties and advances one step per party.
                pBar.Visible = True
                pBar.Minimum = 1
                pBar.Maximum = dt.Rows.Count
                pBar.Value = 1
                pBar.Step = 1

                For Each dr As DataRow In dt.Rows
                    pBar.PerformStep()

                    sl.InsertRow()

                    sl.Fields("Party", dr("AcName"), False, 0, "Sub.Tot.")
                    sl.Fields("Code", dr("AcCode"), False, 0, "Sub.Tot.")
                    sl.Fields("Balance", dr("Balance"), False, 0, "Sub.Tot.")
                    sl.Fields("CityName", dr("CityName"), False, 0, "Sub.Tot.")
                    sl.Fields("PhoneNo", dr("PhoneNo"), False, 0, "Sub.Tot.")
                    sl.Fields("Email", dr("AcEmail"), False, 0, "Sub.Tot.")


                    ' Every age cell starts at 0, so a window that returns no row or takes no
                    ' branch shows 0 in its column.
                    sl.Fields(strBELOWNDAY, CDec("0"), False, 0, "Sub.Tot.")
                    sl.Fields(strNDAYTONDAY2, CDec("0"), False, 0, "Sub.Tot.")
                    sl.Fields(strBELOWNDAY2, CDec("0"), False, 0, "Sub.Tot.")

                    sl.Fields(strABOVENDAY2, CDec("0"), False, 0, "Sub.Tot.")

                    sl.Fields(strNDAYTONDAY, CDec("0"), False, 0, "Sub.Tot.")
                    sl.Fields(strNDAYTONDAY3, CDec("0"), False, 0, "Sub.Tot.")
                    sl.Fields(strNDAYTONDAY4, CDec("0"), False, 0, "Sub.Tot.")
                    sl.Fields(strABOVENDAY3, CDec("0"), False, 0, "Sub.Tot.")

                    ' The grand total adds the signed party balances.
                    gndBalance += dr("Balance")


                    ''Reset variables for every record
                    Dim balanceBelowNDAY As Double = 0
                    Dim balanceNDAYTONDAY2 As Double = 0
                    Dim balanceAboveNDAY As Double = 0
                    Dim balanceNDAYTONDAY As Double = 0
                    Dim balanceNDAYTO180 As Double = 0
                    Dim balanceAbove180 As Double = 0
                    Dim balanceNDAYTONDAY3 As Double = 0
                    Dim balance1 As Double = 0

                    Dim tempAbove60 As Double = 0

                    ' The count is reset once per party and not per window. From window 1 on,
                    ' every subquery therefore gets " UNION ALL " appended, and the EndsWith trim
                    ' after the loop is what keeps each window query valid.
                    counter = -1
                    ' The year list is read again for every party, and Clear first empties the
                    ' table filled for the previous party.
                    strSQL = " select DISTINCT concat('garretra' , replace(AC_Year,'-','')) GARRETRA from DEFAULTsas.sasopt "
                    dtYear.Clear()
                    Using dad As New MySqlDataAdapter(strSQL, Conn)
                        dad.Fill(dtYear)
                    End Using

                    ''Require 7 times loop for 7 periods.
                    Dim inum As Integer = 0
                    ' Seven date windows, counted back from the To date T, with D1..D5 taken from
                    ' TXT_DAY1..TXT_DAY5. Window 0 is T-D1 to T, 1 is T-D2 up to the day before
                    ' T-D1, 2 is before T-D2, 3 is T-D3 up to the day before T-D2, 4 and 5 the same
                    ' one step older, and 6 is before T-D5. Only window 0 includes both ends, so a
                    ' posting on a boundary day falls in only one of its neighbouring windows. None
                    ' of the windows uses the From date.
                    While inum <= 6

                        dtNew = New DataTable
                        strSQL = ""
                        strSQL += "select AcName, trnasid, accode,  sum(DrAmt) DrAmt, sum(CrAmt) CrAmt, " &
                                    " sum(balance) Balance " &
                                    " FROM " &
                                    " ( "
                        For Each dr1 As DataRow In dtYear.Rows
                            dtTemp = New DataTable
                            strString = " SHOW DATABASES Like '" & dr1.Item("garretra") & "' "
                            Using dad As New MySqlDataAdapter(strString, Conn)
                                dad.Fill(dtTemp)
                            End Using
                            counter = counter + 1
                            If dtTemp.Rows.Count = 0 Then
                                Continue For
                            End If

                            dtNew.Clear()
                            ' Here Balance is the size of debit minus credit in the window. It is
                            ' queried only for the current party, in the database of each existing
                            ' year.
                            strSQL += " Select b.AcName, b.trnasid, b.accode, " &
                                        " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, " &
                                        " abs(sum(a.dramount) - sum(a.cramount)) Balance " &
                                        " from " & dr1.Item("garretra") & "." & TableName & " a  " &
                                        "left join " & dr1.Item("garretra") & "." & MasterTable & " b On a.AcTrnasID = b.TrnasID  " &
                                        "left join " & dr1.Item("garretra") & ".companymaster c On a.CompanyID = c.trnasid  " &
                                        "where "

                            If inum = 0 Then
                                strSQL = strSQL & " (a.acdate between '" & CDate(CDate(txtToDate.Text).AddDays(pr1BELOWNDAY)).ToString("yyyy/MM/dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy/MM/dd") & "') "
                            ElseIf inum = 1 Then
                                ' With To date 31-03-2016, D1 = 30 and D2 = 60, window 0 covers
                                ' 2016/03/01 to 2016/03/31 inclusive, and window 1 covers acdate
                                ' from 2016/01/31 up to but not including 2016/03/01.
                                strSQL = strSQL & " (a.acdate >= '" & CDate(CDate(txtToDate.Text).AddDays(pr2BELOWNDAY)).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(pr1BELOWNDAY)).ToString("yyyy/MM/dd") & "') "
                            ElseIf inum = 2 Then
                                ' Window 2 takes everything before T-D2, so it also contains the
                                ' dates of windows 3 to 6. Its amount is the Above D2 figure, and
                                ' windows 3 and 4 split that older part further.
                                strSQL = strSQL & " (a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(pr2BELOWNDAY)).ToString("yyyy/MM/dd") & "') "
                            ElseIf inum = 3 Then
                                strSQL = strSQL & " (a.acdate >= '" & CDate(CDate(txtToDate.Text).AddDays(pr3BELOWNDAY)).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(pr2BELOWNDAY)).ToString("yyyy/MM/dd") & "') "
                            ElseIf inum = 4 Then
                                strSQL = strSQL & " (a.acdate >= '" & CDate(CDate(txtToDate.Text).AddDays(pr4BELOWNDAY)).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(pr3BELOWNDAY)).ToString("yyyy/MM/dd") & "') "
                            ElseIf inum = 5 Then
                                strSQL = strSQL & " (a.acdate >= '" & CDate(CDate(txtToDate.Text).AddDays(pr5BELOWNDAY)).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(pr4BELOWNDAY)).ToString("yyyy/MM/dd") & "') "
                            ElseIf inum = 6 Then
                                strSQL = strSQL & " (a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(pr5BELOWNDAY)).ToString("yyyy/MM/dd") & "') "
                            End If

                            ' Each window query is limited to the party of the outer row, so the
                            ' account filter is not repeated here. The company filter and the
                            ' schedule filter are repeated. Balance here is a size, so only a
                            ' nonzero window is kept; the sign condition applies to the first query.
                            strSQL = strSQL & " and (b.trnasid = '" & dr("trnasid").ToString & "') " &
                                        IIf(strComp <> "", " and (c.trnasid in " & strComp & ") ", "") &
                                        IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "") &
                                        " group by b.trnasid " &
                                        " having (balance<>0) "

                            If Not counter = dtYear.Rows.Count - 1 Then
                                strSQL = strSQL & " UNION ALL "
                            End If
                        Next

                        If strSQL.EndsWith(" UNION ALL ") Then
                            strSQL = strSQL.Substring(0, strSQL.Length - 11)
                        End If

                        strSQL += " ) AgnRpt " &
                                  " GROUP BY AcName, trnasid, accode " &
                                  " ORDER BY AcName "

                        Using dad As New MySqlDataAdapter(strSQL, Conn)
                            dad.Fill(dtNew)
                        End Using

                        ' With no nonzero window row, the window adds nothing and its cell keeps
                        ' the 0 written earlier.
                        If dtNew.Rows.Count > 0 Then
                            If inum = 0 Then
                                ' Compares the window's debits with the party balance, or its
                                ' credits when the window has no debits. With Balance 1000 and
                                ' debits of 400, 400 < 1000, so Below D1 gets 400. With Balance
                                ' 300 and debits of 500, the whole 300 goes to Below D1.
                                If IIf(Math.Abs(dr("Balance")) <> 0 And dtNew.Rows(0)("DrAmt") > 0, Math.Abs(dtNew.Rows(0)("DrAmt")), Math.Abs(dtNew.Rows(0)("CrAmt"))) < Math.Abs(dr("Balance")) Then
                                    ' The window amount takes the sign of the party balance, so a
                                    ' credit balance shows negative ages.
                                    sl.Fields(strBELOWNDAY, IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                    gndBalanceBelowNDAY = gndBalanceBelowNDAY + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                    balanceBelowNDAY = IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt")
                                    gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                    tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                Else
                                    sl.Fields(strBELOWNDAY, dr("Balance"), False, 0, "Sub.Tot.")
                                    balanceBelowNDAY = dr("Balance")
                                    gndBalanceBelowNDAY = gndBalanceBelowNDAY + dr("Balance")
                                    gndBalanceAbove180 = gndBalanceAbove180 + dr("Balance")
                                    tempAbove60 = tempAbove60 + dr("Balance")
                                End If

                                ' balance1 adds the size of the amount just placed, 400 in the
                                ' example, for window 1's remaining-balance test.
                                balance1 = balance1 + (IIf(balanceBelowNDAY > 0, 1, -1) * balanceBelowNDAY)

                            ElseIf inum = 1 Then

                                ' Window 1 uses the part of the balance not yet placed. With
                                ' Balance 1000 and 400 placed, debits of 250 pass 250 < 600, so
                                ' the D1-to-D2 cell gets 250. For a negative balance with debits
                                ' in the window, the credits are used instead.
                                If IIf(dr("Balance") < 0 And dtNew.Rows(0)("DrAmt") > 0, Math.Abs(dtNew.Rows(0)("CrAmt")), Math.Abs(dtNew.Rows(0)("DrAmt"))) < Math.Abs(dr("Balance")) - balance1 Then
                                    sl.Fields(strNDAYTONDAY2, IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dtNew.Rows(0)("DrAmt") > 0, dtNew.Rows(0)("CrAmt"), dtNew.Rows(0)("DrAmt")), False, 0, "Sub.Tot.")
                                    gndBalanceAboveNDAY = gndBalanceAboveNDAY + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dtNew.Rows(0)("DrAmt") > 0, dtNew.Rows(0)("CrAmt"), dtNew.Rows(0)("DrAmt")))
                                    balanceNDAYTONDAY2 = IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dtNew.Rows(0)("DrAmt") > 0, dtNew.Rows(0)("CrAmt"), dtNew.Rows(0)("DrAmt"))
                                    gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dtNew.Rows(0)("DrAmt") > 0, dtNew.Rows(0)("CrAmt"), dtNew.Rows(0)("DrAmt")))
                                    tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * IIf(dr("Balance") < 0 And dtNew.Rows(0)("DrAmt") > 0, dtNew.Rows(0)("CrAmt"), dtNew.Rows(0)("DrAmt")))
                                Else
                                    ' When the window's amount is not below what is left, the rest
                                    ' goes here, provided the window has debits. With 400 placed
                                    ' and debits of 700, the cell gets 1000 - 400 = 600. The plus
                                    ' form applies when window 0's amount is negative or zero.
                                    If Math.Abs(dtNew.Rows(0)("DrAmt")) <> 0 Then
                                        If balanceBelowNDAY > 0 Then
                                            sl.Fields(strNDAYTONDAY2, dr("Balance") - balance1, False, 0, "Sub.Tot.")
                                            balanceNDAYTONDAY2 = dr("Balance") - balance1
                                            gndBalanceAboveNDAY = gndBalanceAboveNDAY + (dr("Balance") - balance1)
                                            gndBalanceAbove180 = gndBalanceAbove180 + (dr("Balance") - balance1)
                                            tempAbove60 = tempAbove60 + dr("Balance")
                                        Else
                                            sl.Fields(strNDAYTONDAY2, dr("Balance") + balance1, False, 0, "Sub.Tot.")
                                            balanceNDAYTONDAY2 = dr("Balance") + balance1
                                            gndBalanceAboveNDAY = gndBalanceAboveNDAY + (dr("Balance") + balance1)
                                            gndBalanceAbove180 = gndBalanceAbove180 + (dr("Balance") + balance1)
                                            tempAbove60 = tempAbove60 + dr("Balance")
                                        End If
                                    End If
                                End If

                                ' After window 1, balance1 holds the size placed in both recent
                                ' windows, such as 400 + 250 = 650.
                                balance1 = balance1 + (IIf(balanceNDAYTONDAY2 > 0, 1, -1) * balanceNDAYTONDAY2)

                            ElseIf inum = 2 Then

                                ' When windows 0 and 1 placed something, window 2 gets at most
                                ' what is left. With Balance 1000 and 650 placed, older debits of
                                ' 200 leave 150 more and the cell gets 200, while older debits of
                                ' 2000 are capped at the 350 left.
                                If tempAbove60 <> 0 Then
                                    If Math.Abs(dr("Balance")) - dtNew.Rows(0)("DrAmt") - balanceBelowNDAY - balanceNDAYTONDAY2 > 0 Then
                                        If Math.Abs(dr("Balance")) - balanceBelowNDAY - balanceNDAYTONDAY2 > dtNew.Rows(0)("DrAmt") Then
                                            sl.Fields(strABOVENDAY2, IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                            sl.Fields(strBELOWNDAY2, balanceBelowNDAY + balanceNDAYTONDAY2, False, 0, "Sub.Tot.")
                                            balanceAboveNDAY = IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt")
                                            gndBalanceNDAYTONDAY = gndBalanceNDAYTONDAY + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                            gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                            tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        Else
                                            sl.Fields(strABOVENDAY2, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dtNew.Rows(0)("DrAmt") - balanceBelowNDAY - balanceNDAYTONDAY2), False, 0, "Sub.Tot.")
                                            sl.Fields(strBELOWNDAY2, balanceBelowNDAY + balanceNDAYTONDAY2, False, 0, "Sub.Tot.")
                                            balanceAboveNDAY = IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dtNew.Rows(0)("DrAmt") - balanceBelowNDAY - balanceNDAYTONDAY2)
                                            gndBalanceNDAYTONDAY = gndBalanceNDAYTONDAY + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dtNew.Rows(0)("DrAmt") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                            gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dtNew.Rows(0)("DrAmt") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                            tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - dtNew.Rows(0)("DrAmt") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                        End If
                                    Else
                                        sl.Fields(strABOVENDAY2, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - balanceBelowNDAY - balanceNDAYTONDAY2), False, 0, "Sub.Tot.")
                                        sl.Fields(strBELOWNDAY2, balanceBelowNDAY + balanceNDAYTONDAY2, False, 0, "Sub.Tot.")
                                        balanceAboveNDAY = IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2)
                                        gndBalanceNDAYTONDAY = gndBalanceNDAYTONDAY + (IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                        gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                        tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * (dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                    End If
                                Else
                                    ' When nothing was placed in the two recent windows, the older
                                    ' debits are used only if they do not exceed the size of the
                                    ' balance. Otherwise Above D2 stays 0.
                                    If dtNew.Rows(0)("DrAmt") <= Math.Abs(dr("Balance")) Then
                                        sl.Fields(strABOVENDAY2, IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        sl.Fields(strBELOWNDAY2, balanceBelowNDAY + balanceNDAYTONDAY2, False, 0, "Sub.Tot.")
                                        balanceAboveNDAY = IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt")
                                        gndBalanceNDAYTONDAY = gndBalanceNDAYTONDAY + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                    End If
                                End If

                            ElseIf inum = 3 Then
                                ' Window 3 splits the older part. With 1000 - 400 - 250 = 350 left
                                ' and window debits of 200, the D2-to-D3 cell gets 200. Debits of
                                ' 500 would be capped at 350.
                                If Math.Abs(dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2) > 0 Then

                                    If Math.Abs(dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2) > Math.Abs(dtNew.Rows(0)("DrAmt")) Then
                                        sl.Fields(strNDAYTONDAY, IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        balanceNDAYTONDAY = IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt")
                                        gndBalanceNDAYTONDAY2 = gndBalanceNDAYTONDAY2 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                    Else
                                        sl.Fields(strNDAYTONDAY, IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2), False, 0, "Sub.Tot.")
                                        balanceNDAYTONDAY = IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2)
                                        gndBalanceNDAYTONDAY2 = gndBalanceNDAYTONDAY2 + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                        gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                        tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * Math.Abs(dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2))
                                    End If
                                Else
                                    If dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 <> 0 Then
                                        If dtNew.Rows(0)("DrAmt") <= Math.Abs(dr("Balance")) Then
                                            sl.Fields(strNDAYTONDAY, IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                            sl.Fields(strBELOWNDAY2, balanceBelowNDAY + balanceNDAYTONDAY2, False, 0, "Sub.Tot.")
                                            balanceNDAYTONDAY = IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt")
                                            gndBalanceNDAYTONDAY2 = gndBalanceNDAYTONDAY2 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                            gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                            tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        End If
                                    End If
                                End If
                            ElseIf inum = 4 Then
                                ' Window 4 uses what is still left after windows 0, 1 and 3. With
                                ' 350 - 200 = 150 left and window debits of 300, the D3-to-D4 cell
                                ' gets 150. With debits of 100 it gets 100.
                                If dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY > 0 Then
                                    If dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY > dtNew.Rows(0)("DrAmt") Then
                                        sl.Fields(strNDAYTONDAY3, IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        balanceNDAYTONDAY3 = IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt")
                                        gndBalanceNDAYTO180 = gndBalanceNDAYTO180 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                        tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * dtNew.Rows(0)("DrAmt"))
                                    Else
                                        sl.Fields(strNDAYTONDAY3, IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY), False, 0, "Sub.Tot.")
                                        balanceNDAYTONDAY3 = IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY)
                                        gndBalanceNDAYTO180 = gndBalanceNDAYTO180 + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY))
                                        gndBalanceAbove180 = gndBalanceAbove180 + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY))
                                        tempAbove60 = tempAbove60 + (IIf(dr("Balance") >= 0, 1, -1) * (Math.Abs(dr("Balance")) - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY))
                                    End If
                                Else
                                    ' When nothing positive is left, the cell gets the remainder
                                    ' as it is, which is zero or negative.
                                    sl.Fields(strNDAYTONDAY3, dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY, False, 0, "Sub.Tot.")
                                    balanceNDAYTONDAY3 = dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY
                                    gndBalanceNDAYTO180 = gndBalanceNDAYTO180 + (dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY)
                                    gndBalanceAbove180 = gndBalanceAbove180 + (dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY)
                                    tempAbove60 = tempAbove60 + (dr("Balance") - balanceBelowNDAY - balanceNDAYTONDAY2 - balanceNDAYTONDAY)
                                End If
                            End If

                            ' These two lines run after every window that returned a row, windows
                            ' 5 and 6 included. The last values given are therefore Below D2 =
                            ' window 0 + window 1 and Above D2 = window 2's amount. Example: 400
                            ' + 250 = 650, and 350 left of older debits is 350.
                            sl.Fields(strBELOWNDAY2, balanceBelowNDAY + balanceNDAYTONDAY2, False, 0, "Sub.Tot.")
                            sl.Fields(strABOVENDAY2, balanceAboveNDAY, False, 0, "Sub.Tot.")
                        End If

                        ' After window 6 the loop ends. Windows 5 and 6 run their queries, but
                        ' only the two combined columns are rewritten for them.
                        inum = inum + 1
                    End While


                    ' Lets the form handle pending messages between parties, so the progress bar
                    ' repaints during the long run.
                    System.Windows.Forms.Application.DoEvents()
                Next

                ' A last row carries the grand totals of the columns that have accumulators. The
                ' Code, contact and two oldest age columns stay empty in it.
                sl.InsertRow()

                sl.Fields("Party", "Total.", True, 0, "Sub.Tot.")
                sl.Fields(strBELOWNDAY, gndBalanceBelowNDAY, True, 0, "Sub.Tot.")
                sl.Fields(strNDAYTONDAY2, gndBalanceAboveNDAY, True, 0, "Sub.Tot.")
                sl.Fields(strNDAYTONDAY, gndBalanceNDAYTONDAY2, True, 0, "Sub.Tot.")
                sl.Fields(strNDAYTONDAY3, gndBalanceNDAYTO180, True, 0, "Sub.Tot.")
                ' The Below D2 total is the sum of the Below D1 and D1-to-D2 totals, matching how
                ' each party row fills that column.
                sl.Fields(strBELOWNDAY2, gndBalanceBelowNDAY + gndBalanceAboveNDAY, True, 0, "Sub.Tot.")
                ' The two combined totals are built like the per-row values at the end of the
                ' window loop: Below D2 is the first two columns, and Above D2 is window 2's
                ' total.
                sl.Fields(strABOVENDAY2, gndBalanceNDAYTONDAY, True, 0, "Sub.Tot.")
                sl.Fields("Balance", gndBalance, True, 0, "Sub.Tot.")

                pBar.ResetText()

                ' The second caption shows both dates in dd-MM-yyyy form, whatever culture was
                ' used to parse them.
                sl.cRptCaption = "Agening Report"
                sl.cRptCaption2 = "Agening Report, For " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " and " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")
                ' The report opens under the same MDI parent that LoadMe gave the form.
                sl.ShowReport(Me.MdiParent, 0, True, False)
            Else
                ' No party met the filters and the sign condition, so no report is built.
                MessageBox.Show("No record are found.", "GARRETRA Message")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
            ' dt is released on every path, including after an exception or an empty result.
            dt.Clear()
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' D2 and D3 follow D1 as twice and four times its value, so typing 30 sets 60 and 120. Text
    ''' that is zero, negative or non-numeric sets both to 0. D4 and D5 are not derived and keep
    ''' what the user typed.
    ''' </summary>
    Private Sub TXT_DAY1_TextChanged(sender As Object, e As EventArgs) Handles TXT_DAY1.TextChanged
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
    ''' Applies the same D2 and D3 rule to the D1 text present when the form loads.
    ''' </summary>
    Private Sub frmAgeningRpt90Days_Load(sender As Object,
     e As EventArgs) Handles Me.Load
        If Val(TXT_DAY1.Text) <= 0 Then
            TXT_DAY2.Text = 0
            TXT_DAY3.Text = 0
        Else
            TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
            TXT_DAY3.Text = Val(TXT_DAY1.Text) * 4
        End If
    End Sub
End Class
