' Builds an aging report of account balances. A parameter form collects a date range, account,
' company and account-group filters and a balance sign, then lists each account's non-zero balance
' split across 30-day age columns that end at the To date. The constructor opens one MySQL
' connection, and every query on the form shares it. LoadMe must run next: it checks the user's
' privilege, sets the company filter and dates, and shows the form. The three selection buttons
' fill shared filter strings through the GridList picker, and its Validating handler writes the
' picked ids back and refreshes the labels. OK reads either this year's table or a rebuilt table
' that also holds next year's rows, then hands the result to SlReport.
Imports MIVOTOR
Imports GARRETRA.Users
Public Class frmAgeningRpt
    Dim MySqlDataAdapter As MySql.Data.MySqlClient.MySqlDataAdapter
    Dim Conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Selected ids for each filter, kept as "( id,id )" strings so they drop straight into an SQL
    ''' IN clause. An empty string means no filter on that field. LoadMe sets strComp to "( 5 )" for
    ''' company 5; the other two start empty.
    ''' </summary>
    Dim strAccount As String = "", strComp As String = "", strAcGrpType As String = ""
    ''' <summary>
    ''' Passed to the company and group pickers, and set back to 0 after each of their clicks.
    ''' </summary>
    Dim nCompid As Integer = 0
    ''' <summary>
    ''' dtname is the database name given to the constructor and later handed to SlReport.
    ''' coDecimalFormat is the part of the money format after the "#" digits. It starts as "0.00"
    ''' and LoadMe replaces it using the company's decimal count.
    ''' </summary>
    Dim dtname As String = "", coDecimalFormat As String = ""
    ''' <summary>
    ''' Built from the database name. It supplies the connection string and runs some of the
    ''' queries; the others go straight through Conn.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Company id given to LoadMe and passed on to SlReport when the report is built.
    ''' </summary>
    Dim iCompanyid As Integer
    ''' <summary>
    ''' Date string from LoadMe. Only its first four characters are read, as the year of the From
    ''' date.
    ''' </summary>
    Dim _GolbalDate As String

    ''' <summary>
    ''' Conn is opened once here and reused by every query on the form, so the picker buttons and
    ''' LoadReport assume it is already open. LoadMe closes it when the privilege check fails.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        dtname = databaseName
        coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)
        Conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        Conn.Open()
    End Sub

    ''' <summary>
    ''' Must be called after the constructor and before the user can act, because it sets the
    ''' company id, the default dates, the decimal format and the MDI parent. The form is shown only
    ''' when the privilege check returned True. If that check fails or throws, the connection is
    ''' closed and the method returns without showing anything.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)
        Dim OSRPRIVILEGEText As String : OSRPRIVILEGEText = ""
        Dim hasPrivilege As Boolean = False
        Try
            ' The While (True) loop runs its body once. It either leaves the Sub on a denied
            ' privilege or leaves the loop through Exit While, so it acts as a block that can be
            ' left early.
            Using objgetPrivilege As New Privileges : While (True)
                    If (objgetPrivilege.GetStandardPrivilege(gblUserID, Privileges.StdPrivilegesTypeEnum.PrintRetry, Conn) = False) Then
                        ' The connection is closed before leaving because the form is never shown,
                        ' so nothing else on it will run.
                        MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Conn.Close() : Exit Sub
                    End If
                    Exit While
                End While
            End Using
            ' Set only after the check passes. Both the Catch and the test after the Try read this
            ' flag to decide whether to show the form.
            hasPrivilege = True
            ' Setting MdiParent before Show makes the form open as a child of the caller's window.
            ' LoadReport later uses the same parent for the report.
            iCompanyid = pCompanyid : Me.MdiParent = parent : Me.Text = "Report Parameters" : _GolbalDate = GolbalDate
            ' Builds the decimal part of the format from the company's decimal count. Space(3)
            ' gives three spaces, each becomes "0", so 3 decimals give "0.000", and 0 decimals
            ' give "0.".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0")
            ' The From date is 1 April of the year in the first four characters of GolbalDate. If
            ' GolbalDate has fewer than four characters, Substring throws and the Catch reports
            ' it.
            txtFromDate.Text = DateTime.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            ' The To date defaults to today. All the aging windows in LoadReport count back from
            ' this value, not from the From date.
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Rows(0) throws when the company id has no row. The Catch reports that and keeps the
            ' company filter, and because hasPrivilege is already True the form is still shown.
            lblCompany.Text = CStr(Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0))
            ' Limits the report to the company passed in until the user picks another one. The "(
            ' n )" shape is what both the IN clause and the label code expect.
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
            strComp = "( " & pCompanyid & " )"
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If Not hasPrivilege Then Conn.Close() : Exit Sub
        Me.Show()
    End Sub

    ''' <summary>
    ''' Lets the user pick accounts from every accountmaster row, ordered by name. LoadCursor
    ''' receives strAccount. Afterwards the label shows "All", one account's name, or "Selective".
    ''' The Validating handler also calls this method after storing a new selection, and that call
    ''' is what updates the label for a pick.
    ''' </summary>
    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim dtAccount As New DataTable : Dim strQuery As String = ""
        strQuery = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, " _
                & "a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " _
                 & " order by 2;"

        ' The adapter is disposed at once. Fill runs on the already open Conn and leaves it open
        ' for the next query.
        Using dtAcc As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : dtAcc.Fill(dtAccount) : End Using

        GridList1.LoadCursor(dtAccount, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        ' An empty selection means no account filter, so LoadReport adds no account condition.
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Drops two characters from each end of the stored list, so "( 4,9 )" becomes "4,9"
            ' for the IN clause below. The list must keep that two-character wrapper, or ids get
            ' cut.
            Dim strListIds As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dtFilAcc As New DataTable
            strQuery = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, " _
                & "a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " _
                 & " where a.trnasId in (" & strListIds & ") order by 2;"
            Using dtFilAc As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : dtFilAc.Fill(dtFilAcc) : End Using
            ' A list with no comma holds one id, so the label shows that account's name from the
            ' second column, AcName. With several ids the label code compares row counts instead.
            If strAccount.Split(",").Length = 1 Then
                If dtFilAcc.Rows.Count > 0 Then lblAccount.Text = CStr(dtFilAcc.Rows(0).Item(1))
            Else
                ' When the chosen ids cover every account row the label reads "All". strAccount
                ' still holds the full list, though, and LoadReport still filters by it.
                If dtFilAcc.Rows.Count = dtAccount.Rows.Count Then lblAccount.Text = "All" Else lblAccount.Text = "Selective"
            End If
            dtFilAcc.Dispose()
        End If
        ' Opens the picker over Panel1. The button's Text becomes the grid's Tag, which the
        ' Validating handler uses to choose which filter to update.
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same flow as the account picker, but over CompanyMaster. LoadCursor also gets True and
    ''' nCompid. On the first click strComp already holds the company LoadMe set, so the label code
    ''' runs on that one-id list.
    ''' </summary>
    Private Sub btnCompany_Click(sender As Object, e As EventArgs) Handles btnCompany.Click
        Dim dtCompany As New DataTable : Dim strQuery As String = ""
        strQuery = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " _
                 & " order by 2;"
        Using dtComp As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : dtComp.Fill(dtCompany) : End Using
        GridList1.LoadCursor(dtCompany, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            ' For LoadMe's "( 5 )" this leaves "5", and the single-id branch then shows that
            ' company's name.
            Dim strListIds As String = strComp.Substring(2, strComp.Length - 4)
            Dim dtFilComp As New DataTable
            strQuery = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " _
                & " where a.trnasId in (" & strListIds & ") order by 2;"
            Using dtFilComp2 As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : dtFilComp2.Fill(dtFilComp) : End Using
            If strComp.Split(",").Length = 1 Then
                If dtFilComp.Rows.Count > 0 Then lblCompany.Text = CStr(dtFilComp.Rows(0).Item(1))
            Else
                If dtFilComp.Rows.Count = dtCompany.Rows.Count Then lblCompany.Text = "All" Else lblCompany.Text = "Selective"
            End If
            dtFilComp.Dispose()
        End If
        ' nCompid goes back to 0 after the picker is opened, so the next company or group pick
        ' also receives 0.
        GridListValid(sender) : nCompid = 0
    End Sub

    ''' <summary>
    ''' Picks account groups. It handles btnSchedules, so that button's Text must be "Schedules" for
    ''' the Validating handler to route the result into strAcGrpType. LoadReport applies this list
    ''' to b.ActypeGrpID, not to account ids.
    ''' </summary>
    Private Sub btnGrpType_Click(sender As Object, e As EventArgs) Handles btnSchedules.Click
        Dim dtAcGrp As New DataTable : Dim strQuery As String = ""
        strQuery = " select a.`TrnasID`, a.`AcGpName` " _
                & " from `acgroupmaster` a " _
                & " order by 2"
        Using AcGrpAdptr As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : AcGrpAdptr.Fill(dtAcGrp) : End Using

        GridList1.LoadCursor(dtAcGrp, "", True, nCompid, True, strAcGrpType, "SELECTION", "sFieldText")
        If strAcGrpType = "" Then
            lblSchedules.Text = "All"
        Else
            ' Same two-character trim as the other pickers: "( 2,7 )" becomes "2,7".
            Dim strListIds As String = strAcGrpType.Substring(2, strAcGrpType.Length - 4)
            Dim dtFilAcGrp As New DataTable
            strQuery = " select a.`TrnasID`, a.`AcGpName` " _
                    & " from `acgroupmaster` a " _
                    & " where a.trnasId in (" & strListIds & ") order by 2;"
            Using dtFilacgrp2 As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : dtFilacgrp2.Fill(dtFilAcGrp) : End Using
            If strAcGrpType.Split(",").Length = 1 Then
                If dtFilAcGrp.Rows.Count > 0 Then lblSchedules.Text = CStr(dtFilAcGrp.Rows(0).Item(1))
            Else
                ' "All" appears only when every group row was chosen. A single group shows its
                ' AcGpName instead.
                If dtFilAcGrp.Rows.Count = dtAcGrp.Rows.Count Then lblSchedules.Text = "All" Else lblSchedules.Text = "Selective"
            End If
            dtFilAcGrp.Dispose()
        End If
        GridListValid(sender) : nCompid = 0
    End Sub

    ''' <summary>
    ''' Hides the picker, clears its search text, and brings back OK and Cancel, which GridListValid
    ''' had hidden. Validating reads the grid only while it is visible, so once hidden it changes no
    ''' filter.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False : GridList1.txt_search.Text = ""
        btnBack.Visible = False : btnOk.Visible = True : btnCancel.Visible = True
    End Sub

    ''' <summary>
    ''' Lays the picker over Panel1, just inside its edges, and swaps OK and Cancel for Back while
    ''' the picker is open.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        ' CType expects a Button here. Every shown caller passes one of the three picker buttons,
        ' and its Text is the routing key Validating compares against.
        GridList1.Visible = True : GridList1.Tag = CType(sender, Button).Text
        Me.GridList1.Top = Panel1.Top - 2 : Me.GridList1.Left = Panel1.Left - 2
        Me.GridList1.Width = Panel1.Width - 2 : Me.GridList1.Height = Panel1.Height - 5
        ' Widens the fourth column only when the grid has more than three columns. Lists with
        ' fewer columns are left at the grid's own widths.
        If GridList1.flx.Cols.Count > 3 Then GridList1.flx.Cols(3).Width = 200
        ' The Back button is placed relative to the form's client area, near the lower-right
        ' corner.
        btnBack.Visible = True : btnBack.Top = Me.ClientSize.Height - 100 : btnBack.Left = Me.ClientSize.Width - 200
        btnBack.BringToFront() : btnOk.Visible = False : btnCancel.Visible = False
        ' Brings the grid above the other controls and focuses its search box, so the user can
        ' type in it at once.
        GridList1.BringToFront() : GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' Fires when focus leaves the visible picker. It turns the grid's selected values into a list
    ''' string and stores it in the filter that matches the Tag. It then calls that button's handler
    ''' to refresh the label. That handler ends in GridListValid, which makes the grid visible again
    ''' and refocuses its search box. A Tag matching none of the three changes no filter.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible Then
            If GridList1.Tag = "Account" Then
                ' ArrayToStrList output is later trimmed two characters at each end and placed
                ' after "in", so it must carry the same "( … )" wrapper.
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnCompany_Click(btnCompany, Nothing)
            ElseIf GridList1.Tag = "Schedules" Then
                strAcGrpType = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnGrpType_Click(btnSchedules, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape or F9 runs the Back handler. The form receives these keys while a child control has
    ''' focus only when its KeyPreview is on.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then btnBack_Click(btnBack, Nothing)
    End Sub

    ''' <summary>
    ''' OK starts the whole run. CheckNewYearExisted picks the source table and calls LoadReport,
    ''' which shows the report or a no-records message.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strSerial As String = ""

        Try
            CheckNewYearExisted()
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the table the report reads and calls LoadReport with it. The return value is False
    ''' on every path; the method's effect is the LoadReport call it makes.
    ''' </summary>
    Private Function CheckNewYearExisted() As Boolean
        CheckNewYearExisted = False
        ' The database name is read as "garretra" followed by two four-digit years. For "garretra20232024",
        ' stripping "garretra" leaves "20232024". The first four characters give 2023, so the next
        ' database looked for is "garretra20242025". A name in any other shape gives a different year,
        ' and usually no match.
        Dim strOldDbname As String = Conn.Database.Replace("garretra", "")
        Dim nFullDate As String = ""
        Dim NewDbNameToCreate As String = ""
        Try
            ' Mid takes at most four characters without throwing on a shorter string, and Val
            ' stops at the first non-digit. If the name holds no digits, Val returns 0, so
            ' YfirstCounter is 1 and the name looked for is "garretra12".
            Dim YfirstCounter As Integer = Val(Mid(strOldDbname, 1, 4)) + 1 'Equivalent to Left Function of VB6
            Dim YsecondCounter As Integer = YfirstCounter + 1
            NewDbNameToCreate = "garretra" & YfirstCounter.ToString & YsecondCounter.ToString
            If NewDbNameToCreate.Trim.Length > 0 Then
                ' A failed lookup shows a message and counts as not found, so the report falls
                ' back to this year's table.
                If IsDBExisted(NewDbNameToCreate) Then
                    ' When next year's database exists and the combined table was built, the
                    ' report reads table "temp". Otherwise it reads this year's "garretra" table alone.
                    If (GenerateTempTable(NewDbNameToCreate)) Then
                        LoadReport("temp")
                    Else
                        LoadReport("garretra")
                    End If
                Else
                    LoadReport("garretra")
                End If
            Else
                LoadReport("garretra")
            End If
        Catch ex As Exception
            ' Errors raised by LoadReport are caught inside it, so this handler mostly sees
            ' failures from the year arithmetic.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds "temp" in the current database as this year's garretra rows plus next year's garretra rows,
    ''' leaving out next year's rows whose billid is -100. It is an ordinary table, not a session
    ''' temporary one, so it stays after the report and is dropped and rebuilt on every run.
    ''' </summary>
    Private Function GenerateTempTable(ByVal newdbname As String) As Boolean
        GenerateTempTable = False : Dim strSql As String = ""
        Try
            ' All the statements go to the server in one ExecuteQuery call, separated by
            ' semicolons. They must run in this order: drop the old table, create the new one with
            ' the same columns, swap the primary key for a plain index, copy this year's rows,
            ' then copy next year's rows.
            strSql = "drop table if exists temp; commit;"
            strSql = strSql & "create table temp like garretra; commit;"
            ' With the primary key dropped and only a plain index on TrnasID, rows from the two
            ' years may share a TrnasID without the second insert failing on a duplicate key.
            strSql = strSql & "drop index `PRIMARY` ON temp;commit;"
            strSql = strSql & "create index ID ON temp (TrnasID);commit;"
            ' select * copies columns by position. Since temp is created like this year's table,
            ' both databases' garretra tables must have the same columns in the same order.
            strSql = strSql & "insert into temp select * from garretra; commit;"
            ' The other database's garretra table is named with a schema prefix, so both databases must
            ' be on the server this connection reaches.
            strSql = strSql & "insert into temp select * from " & newdbname & ".garretra where (billid<>-100); commit;"
            ' ExecuteQuery's result becomes the return value. Any exception is reported and leaves
            ' it False, which sends CheckNewYearExisted back to this year's table.
            GenerateTempTable = Services.ExecuteQuery(strSql, True)
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns whether the server lists a database with that name. A failed query shows a message
    ''' and returns False.
    ''' </summary>
    Private Function IsDBExisted(ByVal newdbname As String) As Boolean
        IsDBExisted = False
        Try
            ' SHOW DATABASES LIKE treats the name as a pattern. The name built here is "garretra" plus
            ' digits, so it matches only that exact database.
            IsDBExisted = Services.ExecuteQuery("show databases like '" & newdbname & "';", Conn).Tables(0).Rows.Count > 0
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes the form. Conn is opened in the constructor and is not closed here.
        Close()
    End Sub

    ''' <summary>
    ''' dbname is a table name, either "garretra" or "temp", not a database name. The accounts come from
    ''' the main query, and the aging buckets from one query per account per bucket.
    ''' </summary>
    Private Sub LoadReport(ByVal dbname As String)
        ' dtLedger is freed in the Finally, whether the report opened or not.
        Dim strQuery As String = "" : Dim dtLedger As New DataTable
        Try
            ' Returns one row per account with debits, credits and their difference in the From–To
            ' range. Each filter string already carries its own parentheses, so "( 5 )" becomes
            ' "c.trnasid in ( 5 )". Accounts with a zero net are dropped. The radio buttons can
            ' keep only positive or only negative nets; with neither checked, both signs stay.
            ' CDate must be able to read both date boxes, or the Catch ends the run.
            strQuery = " select b.AcName, b.trnasid, b.accode, sum(a.dramount) DrAmt, sum(a.cramount) CrAmt, " _
                    & " sum(a.dramount) - sum(a.cramount) Balance " _
                    & " from " & dbname & " a " _
                    & " left join `accountmaster` b on a.`AcTrnasID` = b.`TrnasID` " _
                    & " left join companymaster c on a.`CompanyID` = c.trnasid " _
                    & " where a.acdate between '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" _
                    & IIf(strAccount <> "", " and b.trnasid in " & strAccount, "") _
                    & IIf(strComp <> "", " and c.trnasid in " & strComp, "") _
                    & IIf(strAcGrpType <> "", " and b.ActypeGrpID in " & strAcGrpType, "") _
                    & " group by b.trnasid " _
                    & " having balance <> 0 " _
                    & IIf(rbGreaterZero.Checked, " and sum(a.dramount) - sum(a.cramount) > 0", IIf(rdSmallerZero.Checked, " and sum(a.dramount) - sum(a.cramount) < 0", "")) _
                    & " order by b.acname"

            ' Fill runs on the shared open Conn; the adapter is disposed right after.
            Using dvLedger As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : dvLedger.Fill(dtLedger) : End Using

            ' Only accounts returned here get a report row. With none, a message is shown and no
            ' report opens.
            If dtLedger.Rows.Count > 0 Then
                ' Running totals for the grand total row. SlBalance sums the balances, and each
                ' nDays value sums its age column over all accounts.
                Dim slRpt As New SlReport(dtname, iCompanyid, Conn) : Dim SlBalance As Double = 0 : Dim nDays30 As Double = 0 : Dim nDays30to60 As Double = 0 : Dim nDays60to90 As Double = 0
                Dim nDays90to120 As Double = 0 : Dim nDays120to150 As Double = 0 : Dim nDays150to180 As Double = 0 : Dim nDays180to210 As Double = 0 : Dim nDaysAbove210 As Double = 0
                Dim NewBalance As Double = 0 : Dim dtNew As New DataTable

                ' The order of these calls sets the column order of the report.
                slRpt.AddColumn("Party", "Party", "C", 30, "", True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("Code", "Code", "C", 10, "", True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' Numeric columns use "########" followed by the company format, for example
                ' "########0.00" for two decimals.
                slRpt.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("30 Days", "30 Days", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("30 to 60", "30 to 60", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("60 to 90", "60 to 90", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("90 to 120", "90 to 120", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("120 to 150", "120 to 150", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("150 to 180", "150 to 180", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("180 to 210", "180 to 210", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                slRpt.AddColumn("Above 210", "Above 210", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                ' The bar runs from 1 to the account count and steps once per account row.
                pBar.Visible = True : pBar.Minimum = 1 : pBar.Maximum = dtLedger.Rows.Count : pBar.Value = 1 : pBar.Step = 1
                For Each dRowpa As DataRow In dtLedger.Rows
                    pBar.PerformStep()
                    ' Each account adds one report row. Every age column is first set to 0, so a
                    ' window with no matching rows prints zero.
                    slRpt.InsertRow()

                    slRpt.Fields("Party", dRowpa("AcName"), False, 0, "Sub.Tot.")
                    slRpt.Fields("Code", dRowpa("AcCode"), False, 0, "Sub.Tot.")
                    slRpt.Fields("30 Days", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("30 to 60", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("60 to 90", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("90 to 120", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("120 to 150", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("150 to 180", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("180 to 210", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("Above 210", CDec("0"), False, 0, "Sub.Tot.")
                    slRpt.Fields("Balance", dRowpa("Balance"), False, 0, "Sub.Tot.")
                    ' The main query's balance is added to the grand total even when the age
                    ' columns do not sum to it.
                    SlBalance += dRowpa("Balance")
                    ' Amounts already placed in each age bucket for this account. nNewBalance is
                    ' their sum, and it is compared with the balance to stop early.
                    Dim nA30, nA30to60, nA60to90, nA90to120, nA120to150, nA150to180, nA180to210, nAAbove210 As Double : Dim nNewBalance As Double = 0
                    nA30 = 0 : nA30to60 = 0 : nA60to90 = 0 : nA90to120 = 0 : nA120to150 = 0 : nA150to180 = 0 : nA180to210 = 0 : nAAbove210 = 0
                    ' Walks the eight age windows from newest to oldest, one query each, in fixed
                    ' 30-day steps counted back from the To date. Window 0 runs from To−30 to To,
                    ' both inclusive. Window 1 runs from To−60 up to but not including To−30, and
                    ' so on. Window 7 takes everything before To−210 with no lower limit, so it
                    ' can reach entries older than the From date.
                    For i As Integer = 0 To 7
                        ' Fill adds to rows already in the table, so clearing first makes Rows(0)
                        ' this window's result rather than an earlier one.
                        dtNew.Clear()
                        strQuery = " select b.AcName, b.trnasid, b.accode, sum(a.dramount) DrAmt, sum(a.cramount) CrAmt, " _
                                & " sum(a.dramount) - sum(a.cramount) Balance " _
                                & " from " & dbname & " a " _
                                & " left join `accountmaster` b on a.`AcTrnasID` = b.`TrnasID` " _
                                & " left join companymaster c on a.`CompanyID` = c.trnasid " _
                                & " where "
                        If i = 0 Then
                            strQuery = strQuery & " a.acdate between '" & CDate(txtToDate.Text).AddDays(-30).ToString("yyyy-MM-dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'"
                        ElseIf i = 1 Then
                            strQuery = strQuery & " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-60).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-30).ToString("yyyy-MM-dd") & "'"
                        ElseIf i = 2 Then
                            strQuery = strQuery & " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-90).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-60).ToString("yyyy-MM-dd") & "'"
                        ElseIf i = 3 Then
                            strQuery = strQuery & " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-120).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-90).ToString("yyyy-MM-dd") & "'"
                        ElseIf i = 4 Then
                            strQuery = strQuery & " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-150).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-120).ToString("yyyy-MM-dd") & "'"
                        ElseIf i = 5 Then
                            strQuery = strQuery & " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-180).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-150).ToString("yyyy-MM-dd") & "'"
                        ElseIf i = 6 Then
                            strQuery = strQuery & " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-210).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-180).ToString("yyyy-MM-dd") & "'"
                        ElseIf i = 7 Then
                            strQuery = strQuery & " a.acdate < '" & CDate(txtToDate.Text).AddDays(-210).ToString("yyyy-MM-dd") & "'"
                        End If
                        ' The account filter is replaced by this row's own id. The company, group
                        ' and sign conditions repeat those of the main query, so a window whose
                        ' own net fails them returns no row, and that bucket stays 0.
                        strQuery = strQuery & " and b.trnasid = '" & dRowpa("trnasid").ToString & "'" _
                                & IIf(strComp <> "", " and c.trnasid in " & strComp, "") _
                                & IIf(strAcGrpType <> "", " and b.ActypeGrpID in " & strAcGrpType, "") _
                                & " group by b.trnasid " _
                                & " having balance <> 0 " _
                                & IIf(rbGreaterZero.Checked, " and sum(a.dramount) - sum(a.cramount) > 0", IIf(rdSmallerZero.Checked, " and sum(a.dramount) - sum(a.cramount) < 0", "")) _
                                & " order by b.acname"
                        Using dvLedger As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, Conn) : dvLedger.Fill(dtNew) : End Using

                        ' Only the window's debit total DrAmt is placed in a bucket. The window's
                        ' credits matter only through the HAVING test.
                        If dtNew.Rows.Count > 0 Then
                            ' The newest window takes its debits, capped at the whole balance.
                            ' With a balance of 1000, debits of 300 put 300 here, and debits of
                            ' 1500 put 1000 here, after which the loop stops. When DrAmt is not
                            ' negative and the balance is negative, the cap applies, so the first
                            ' window that returns a row takes the whole balance.
                            If i = 0 Then
                                If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                    slRpt.Fields("30 Days", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                    nDays30 += dtNew.Rows(0).Item("DrAmt") : nA30 = dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                Else
                                    slRpt.Fields("30 Days", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                    nA30 = dRowpa("Balance") : nDays30 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                End If
                            ElseIf i = 1 Then
                                ' Once something has been placed, a window takes its debits if
                                ' they are less than what remains of the balance; otherwise it
                                ' takes only the remainder. With a balance of 1000 and 300 already
                                ' in 30 Days, debits of 500 leave 200, so 500 goes here. Debits of
                                ' 900 exceed the 700 remaining, so 700 goes here and the total
                                ' reaches the balance.
                                If nNewBalance > 0 Then
                                    If dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 > 0 Then
                                        If dRowpa("Balance") - nA30 > dtNew.Rows(0).Item("DrAmt") Then
                                            slRpt.Fields("30 to 60", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            nA30to60 = dtNew.Rows(0).Item("DrAmt") : nDays30to60 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                        Else
                                            slRpt.Fields("30 to 60", dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30, False, 0, "Sub.Tot.")
                                            nA30to60 = dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 : nDays30to60 += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30
                                            NewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 : nNewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30
                                        End If
                                    Else
                                        slRpt.Fields("30 to 60", dRowpa("Balance") - nA30, False, 0, "Sub.Tot.")
                                        nA30to60 = dRowpa("Balance") - nA30
                                        nDays30to60 += dRowpa("Balance") - nA30 : NewBalance += dRowpa("Balance") - nA30 : nNewBalance += dRowpa("Balance") - nA30
                                    End If
                                Else
                                    ' When nothing has been placed yet, because the newer windows
                                    ' returned no row, this window acts like the newest one and is
                                    ' capped at the whole balance.
                                    If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                        slRpt.Fields("30 to 60", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        nA30to60 = dtNew.Rows(0).Item("DrAmt") : nDays30to60 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                    Else
                                        slRpt.Fields("30 to 60", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                        nA30to60 = dRowpa("Balance") : nDays30to60 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                    End If
                                End If
                            ElseIf i = 2 Then
                                ' Same rule one window older, with the remainder now net of both
                                ' newer buckets. Continuing the example, balance 1000 with 300 and
                                ' 500 placed and debits of 400: 1000 − 400 − 800 is not above 0,
                                ' so this bucket takes 200, the sum reaches 1000, and the loop
                                ' ends.
                                If nNewBalance > 0 Then
                                    If dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 > 0 Then
                                        If dRowpa("Balance") - nA30 - nA30to60 > dtNew.Rows(0).Item("DrAmt") Then
                                            slRpt.Fields("60 to 90", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            nA60to90 = dtNew.Rows(0).Item("DrAmt") : nDays60to90 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                        Else
                                            slRpt.Fields("60 to 90", dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60, False, 0, "Sub.Tot.")
                                            nA60to90 = dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 : nDays60to90 += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60
                                            NewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 : nNewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60
                                        End If
                                    Else
                                        slRpt.Fields("60 to 90", dRowpa("Balance") - nA30 - nA30to60, False, 0, "Sub.Tot.")
                                        nA60to90 = dRowpa("Balance") - nA30 - nA30to60 : nDays60to90 += dRowpa("Balance") - nA30 - nA30to60 : NewBalance += dRowpa("Balance") - nA30 - nA30to60 : nNewBalance += dRowpa("Balance") - nA30 - nA30to60
                                    End If
                                Else
                                    If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                        slRpt.Fields("60 to 90", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        nA60to90 = dtNew.Rows(0).Item("DrAmt") : nDays60to90 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                    Else
                                        slRpt.Fields("60 to 90", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                        nA60to90 = dRowpa("Balance") : nDays60to90 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                    End If
                                End If
                            ElseIf i = 3 Then
                                ' Each older window subtracts one more of the already placed
                                ' buckets before comparing with its own debits.
                                If nNewBalance > 0 Then
                                    If dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 > 0 Then
                                        If dRowpa("Balance") - nA30 - nA30to60 - nA60to90 > dtNew.Rows(0).Item("DrAmt") Then
                                            slRpt.Fields("90 to 120", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            nA90to120 = dtNew.Rows(0).Item("DrAmt") : nDays90to120 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                        Else
                                            slRpt.Fields("90 to 120", dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90, False, 0, "Sub.Tot.")
                                            nA90to120 = dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 : nDays90to120 += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90
                                            NewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 : nNewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90
                                        End If
                                    Else
                                        slRpt.Fields("90 to 120", dRowpa("Balance") - nA30 - nA30to60 - nA60to90, False, 0, "Sub.Tot.")
                                        nA90to120 = dRowpa("Balance") - nA30 - nA30to60 - nA60to90 : nDays90to120 += dRowpa("Balance") - nA30 - nA30to60 - nA60to90
                                        NewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90
                                        nNewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90
                                    End If
                                Else
                                    If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                        slRpt.Fields("90 to 120", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        nA90to120 = dtNew.Rows(0).Item("DrAmt") : nDays90to120 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                    Else
                                        slRpt.Fields("90 to 120", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                        nA90to120 = dRowpa("Balance") : nDays90to120 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                    End If
                                End If
                            ElseIf i = 4 Then
                                If nNewBalance > 0 Then
                                    If dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 > 0 Then
                                        If dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 > dtNew.Rows(0).Item("DrAmt") Then
                                            slRpt.Fields("120 to 150", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            nA120to150 = dtNew.Rows(0).Item("DrAmt") : nDays120to150 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                        Else
                                            slRpt.Fields("120 to 150", dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120, False, 0, "Sub.Tot.")
                                            nA120to150 = dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 : nDays120to150 += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120
                                            NewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 : nNewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120
                                        End If
                                    Else
                                        slRpt.Fields("120 to 150", dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120, False, 0, "Sub.Tot.")
                                        nA120to150 = dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 : nDays120to150 += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120
                                        NewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 : nNewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120
                                    End If
                                Else
                                    If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                        slRpt.Fields("120 to 150", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        nA120to150 = dtNew.Rows(0).Item("DrAmt") : nDays120to150 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                    Else
                                        slRpt.Fields("120 to 150", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                        nA120to150 = dRowpa("Balance") : nDays120to150 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                    End If
                                End If
                            ElseIf i = 5 Then
                                If nNewBalance > 0 Then
                                    If dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 > 0 Then
                                        If dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 > dtNew.Rows(0).Item("DrAmt") Then
                                            slRpt.Fields("150 to 180", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            nA150to180 = dtNew.Rows(0).Item("DrAmt") : nDays150to180 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                        Else
                                            slRpt.Fields("150 to 180", dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150, False, 0, "Sub.Tot.")
                                            nA150to180 = dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 : nDays150to180 += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150
                                            NewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 : nNewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150
                                        End If
                                    Else
                                        slRpt.Fields("150 to 180", dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150, False, 0, "Sub.Tot.")
                                        nA150to180 = dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 : nDays150to180 += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150
                                        NewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 : nNewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150
                                    End If
                                Else
                                    If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                        slRpt.Fields("150 to 180", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        nA150to180 = dtNew.Rows(0).Item("DrAmt") : nDays150to180 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                    Else
                                        slRpt.Fields("150 to 180", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                        nA150to180 = dRowpa("Balance") : nDays150to180 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                    End If
                                End If
                            ElseIf i = 6 Then
                                If nNewBalance > 0 Then
                                    If dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 > 0 Then
                                        If dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 > dtNew.Rows(0).Item("DrAmt") Then
                                            slRpt.Fields("180 to 210", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            nA180to210 = dtNew.Rows(0).Item("DrAmt") : nDays180to210 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                        Else
                                            slRpt.Fields("180 to 210", dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180, False, 0, "Sub.Tot.")
                                            nA180to210 = dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 : nDays180to210 += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180
                                            NewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 : nNewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180
                                        End If
                                    Else
                                        slRpt.Fields("180 to 210", dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180, False, 0, "Sub.Tot.")
                                        nA180to210 = dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 : nDays180to210 += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180
                                        NewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 : nNewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180
                                    End If
                                Else
                                    If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                        slRpt.Fields("180 to 210", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        nA180to210 = dtNew.Rows(0).Item("DrAmt") : nDays180to210 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                    Else
                                        slRpt.Fields("180 to 210", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                        nA180to210 = dRowpa("Balance") : nDays180to210 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                    End If
                                End If
                            ElseIf i = 7 Then
                                ' The oldest window, with no lower date bound, follows the same
                                ' rule. If all the windows' debits together fall short of the
                                ' balance, the age columns sum to less than the Balance column.
                                If nNewBalance > 0 Then
                                    If dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210 > 0 Then
                                        If dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210 > dtNew.Rows(0).Item("DrAmt") Then
                                            slRpt.Fields("Above 210", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            nAAbove210 = dtNew.Rows(0).Item("DrAmt") : nDaysAbove210 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                        Else
                                            slRpt.Fields("Above 210", dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210, False, 0, "Sub.Tot.")
                                            nAAbove210 = dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210
                                            nDaysAbove210 += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210
                                            NewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210 : nNewBalance += dRowpa("Balance") - dtNew.Rows(0).Item("DrAmt") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210
                                        End If
                                    Else
                                        slRpt.Fields("Above 210", dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210, False, 0, "Sub.Tot.")
                                        nAAbove210 = dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210
                                        nDaysAbove210 += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210 : NewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210 : nNewBalance += dRowpa("Balance") - nA30 - nA30to60 - nA60to90 - nA90to120 - nA120to150 - nA150to180 - nA180to210
                                    End If
                                Else
                                    If dtNew.Rows(0).Item("DrAmt") <= dRowpa("Balance") Then
                                        slRpt.Fields("Above 210", dtNew.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        nAAbove210 = dtNew.Rows(0).Item("DrAmt") : nDaysAbove210 += dtNew.Rows(0).Item("DrAmt") : NewBalance += dtNew.Rows(0).Item("DrAmt") : nNewBalance += dtNew.Rows(0).Item("DrAmt")
                                    Else
                                        slRpt.Fields("Above 210", dRowpa("Balance"), False, 0, "Sub.Tot.")
                                        nAAbove210 = dRowpa("Balance") : nDaysAbove210 += dRowpa("Balance") : NewBalance += dRowpa("Balance") : nNewBalance += dRowpa("Balance")
                                    End If
                                End If
                            End If
                            ' Stops querying older windows once the placed amounts equal the
                            ' balance, so those columns keep their 0. The test is an exact
                            ' comparison of Double values.
                            If nNewBalance = dRowpa("Balance") Then Exit For
                        End If
                    Next
                Next
                ' A final row carries the column totals. Its Code column is left blank.
                slRpt.InsertRow()
                slRpt.Fields("Party", "Total.", True, 0, "Sub.Tot.")
                slRpt.Fields("30 Days", nDays30, True, 0, "Sub.Tot.")
                slRpt.Fields("30 to 60", nDays30to60, True, 0, "Sub.Tot.")
                slRpt.Fields("60 to 90", nDays60to90, True, 0, "Sub.Tot.")
                slRpt.Fields("90 to 120", nDays90to120, True, 0, "Sub.Tot.")
                slRpt.Fields("120 to 150", nDays120to150, True, 0, "Sub.Tot.")
                slRpt.Fields("150 to 180", nDays150to180, True, 0, "Sub.Tot.")
                slRpt.Fields("180 to 210", nDays180to210, True, 0, "Sub.Tot.")
                slRpt.Fields("Above 210", nDaysAbove210, True, 0, "Sub.Tot.")
                ' The Balance total is the sum of the main query's balances, which is not
                ' necessarily the sum of the age-column totals.
                slRpt.Fields("Balance", SlBalance, True, 0, "Sub.Tot.")
                pBar.ResetText()
                slRpt.cRptCaption = "Agening Report"
                ' The second caption shows both dates, reformatted from the text boxes as
                ' dd-MM-yyyy.
                slRpt.cRptCaption2 = "Agening Report, For " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " and " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")
                ' Shown under the MDI parent that LoadMe set on this form.
                slRpt.ShowReport(Me.MdiParent, 0, True, False)
            Else
                MessageBox.Show("No record are found.", "GARRETRA Message")
            End If
        Catch ex As Exception
            ' Any failure, including an unreadable date or a query error, ends the run with a
            ' message titled "LoadReport" and no report.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
            dtLedger.Clear()
            dtLedger.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the other day boxes at multiples of the first: 30 gives 60, 90, 120, 150 and 180.
    ''' Zero, a negative value, or text Val cannot read as a number (Val returns 0) sets them all to
    ''' 0.
    ''' </summary>
    Private Sub TXT_DAY1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TXT_DAY1.TextChanged
        Try
            If Val(TXT_DAY1.Text) <= 0 Then
                TXT_DAY2.Text = 0 : TXT_DAY3.Text = 0 : TXT_DAY4.Text = 0 : TXT_DAY5.Text = 0 : TXT_DAY6.Text = 0
            Else
                ' Val reads leading digits only, so "30x" is treated as 30 and the boxes become 60
                ' through 180.
                TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
                TXT_DAY3.Text = Val(TXT_DAY1.Text) * 3
                TXT_DAY4.Text = Val(TXT_DAY1.Text) * 4
                TXT_DAY5.Text = Val(TXT_DAY1.Text) * 5
                TXT_DAY6.Text = Val(TXT_DAY1.Text) * 6
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Day One Change")
        End Try
    End Sub
End Class
