' A Windows Forms parameter screen that builds an ageing report from ledger rows in a MySQL
' database, splitting each account's balance between the most recent N days and everything older.
' LoadMe checks a privilege, fills default dates and the decimal format, and shows the form. The
' Account, Company and Schedules buttons open a shared GridList picker whose Validating event
' stores the chosen ids as parenthesised lists. OK calls CheckNewYearExisted, which chooses the
' ledger table, possibly merging the next year's database into a temp table, and then calls
' LoadReport to query and render the SlReport. One MySqlConnection, opened in the constructor,
' serves every query until the form closes.
Imports System.ComponentModel
Imports GARRETRA.Validators
Imports GARRETRA.Users
Imports System.Data
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports RaldaDor.Services


''' <summary>
''' Selections, company and date state live in form fields, so LoadReport reads whatever the pickers
''' and LoadMe last stored.
''' </summary>
Public Class frmAgeningRptFixedDays
    Private MySqlDataAdapter As MySqlDataAdapter
    ''' <summary>
    ''' Opened once in the constructor and shared by every adapter and service call in the form; it
    ''' is closed on an early exit in LoadMe and disposed in FormClosing.
    ''' </summary>
    Private Conn As MySqlConnection
    ''' <summary>
    ''' Each selection is either empty, meaning no filter, or a list such as "( 3,7 )", pasted
    ''' directly after "in" in the report SQL.
    ''' </summary>
    Dim strAccount$ = "", strComp$ = "", strAcGrpType$ = ""
    ''' <summary>
    ''' Passed to LoadCursor by the company and schedule pickers and set back to 0 after each of
    ''' them.
    ''' </summary>
    Dim nCompid%
    Dim dtname$ = ""
    ''' <summary>
    ''' Defaults to two decimals until LoadMe replaces it with the company's own decimal count.
    ''' </summary>
    Private coDecimalFormat As String = ""
    Private Services As Fetch

    ''' <summary>
    ''' Company id from LoadMe, used for the period-end check and the report header.
    ''' </summary>
    Dim iCompanyid%
    Dim _GolbalDate$
    ''' <summary>
    ''' Set while LoadReport walks the rows; because that loop calls DoEvents, this flag lets
    ''' btnOk_Click and FormClosing ignore clicks or close requests during the run.
    ''' </summary>
    Private bReportRunning As Boolean = False

    ''' <summary>
    ''' The connection string comes from Fetch for the given database, and the connection is opened
    ''' here, so a connection failure surfaces from the constructor, not from LoadMe.
    ''' </summary>
    Sub New(ByVal databaseName$)
        InitializeComponent()
        dtname = databaseName
        coDecimalFormat = "0.00"
        Services = New Fetch(databaseName)
        Conn = New MySqlConnection(Services.GetConnectionString)
        Conn.Open()

    End Sub
    ''' <summary>
    ''' Callers must call this after construction; the form is shown only if the privilege check and
    ''' every setup step succeed, otherwise the connection is closed and the form stays hidden.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As System.Windows.Forms.Form, ByVal pCompanyid%, ByVal prepid%, ByVal GolbalDate$, ByVal gblUserID As Integer)
        Dim res$ = ""
        Try

            Using verify As New Privileges
                ' Access is gated on the AccountLedger standard privilege for the given user,
                ' checked over the form's own connection.
                If verify.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.AccountLedger, Conn) = False Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Conn.Close()
                    Exit Sub
                End If
            End Using

            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Space(n) with each blank turned into "0" gives n zeros, so a company using 3
            ' decimals gets "0.000" and one using 2 gets "0.00".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0")
            ' The From date defaults to 1 April of the year in the first four characters of
            ' GolbalDate; To defaults to today.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            txtToDate.Text = (Now.Date).Date.ToString("dd-MM-yyyy")

           
            ' Rows(0) throws when the company id is not found. The Catch below reports it, and
            ' the form is not shown.
            lblCompany.Text = CType(Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0), String)
            ' Uses the same "( id )" shape the pickers produce, so the report filters to this
            ' company until the user picks others.
            strComp = "( " & pCompanyid & " )"
           
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Conn.Close()
            Exit Sub
        End Try
        Me.Show()
    End Sub
    ''' <summary>
    ''' Loads every account into the picker; after the picker's selection is written to strAccount
    ''' (via GridList1_Validating), the label is rebuilt from it.
    ''' </summary>
    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim dt As New DataTable
        Dim sql As String
        Dim retStr As String

        sql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                "  order by 2;"
        Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
            SDA.Fill(dt)
        End Using

        ' LoadCursor receives strAccount by reference and the grid works from that current
        ' selection string.
        GridList1.LoadCursor(dt, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Strips the two leading and two trailing characters of the list; "( 3,7 )" has length
            ' 7, so Substring(2, 3) gives "3,7" for the IN clause.
            retStr = strAccount.Substring(2, strAccount.Length - 4)
            Dim dt1 As New DataTable
            sql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a " & _
                "   where a.trnasId in (" & retStr & ") order by 2;"
            Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
                SDA.Fill(dt1)
            End Using

            ' A single id shows that account's name; several ids show "All" when every listed
            ' account was chosen and "Selective" otherwise.
            If strAccount.Split(","c).Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblAccount.Text = dt1.Rows(0).Item(1)
                End If
            Else
                ' Compares the chosen rows against the full list from the first query, so picking
                ' each account individually still reads as "All".
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        ' Reopens the picker over the panel with this button as its tag.
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Same flow as btnAccount_Click but over CompanyMaster, storing into strComp.
    ''' </summary>
    Private Sub btnCompany_Click(sender As Object, e As EventArgs) Handles btnCompany.Click
        Dim dt As New DataTable
        Dim sql As String
        Dim retStr As String

        sql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                "  order by 2;"
        Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
            SDA.Fill(dt)
        End Using

        GridList1.LoadCursor(dt, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            retStr = strComp.Substring(2, strComp.Length - 4)
            Dim dt1 As New DataTable
            sql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a " & _
                "   where a.trnasId in (" & retStr & ") order by 2;"
            Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
                SDA.Fill(dt1)
            End Using

            If strComp.Split(","c).Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblCompany.Text = dt1.Rows(0).Item(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
        ' Resets the value handed to LoadCursor so the next company or schedule picker call starts
        ' from 0.
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Same flow over acgroupmaster; the chosen ids later filter accounts by their ActypeGrpID.
    ''' </summary>
    Private Sub btnGrpType_Click(sender As Object, e As EventArgs) Handles btnSchedules.Click
        Dim dt As New DataTable
        Dim sql As String
        Dim retStr As String

        sql = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a  " & _
                "order by 2"
        Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
            SDA.Fill(dt)
        End Using

        GridList1.LoadCursor(dt, "", True, nCompid, True, strAcGrpType, "SELECTION", "sFieldText")
        If strAcGrpType = "" Then
            lblSchedules.Text = "All"
        Else
            retStr = strAcGrpType.Substring(2, strAcGrpType.Length - 4)
            Dim dt1 As New DataTable
            sql = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a " & _
                " where a.trnasId in (" & retStr & ") order by 2;"
            Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
                SDA.Fill(dt1)
            End Using

            If strAcGrpType.Split(","c).Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblSchedules.Text = dt1.Rows(0).Item(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblSchedules.Text = "All"
                Else
                    lblSchedules.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Closes the picker without writing a selection and brings back OK and Cancel.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Lays the picker over Panel1 and swaps OK/Cancel for Back, so the report cannot be started
    ''' while a selection is open.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        ' The button caption becomes the tag that GridList1_Validating matches ("Account",
        ' "Company", "Schedules"); renaming a button's text breaks that match.
        GridList1.Tag = CType(sender, Button).Text
        GridList1.Top = Panel1.Top - 2
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5
        ' Only widens column 3 when the loaded table has more than three columns, as the account
        ' list does.
        If GridList1.flx.Cols.Count > 3 Then
            GridList1.flx.Cols(3).Width = 200
        End If
        btnBack.Visible = True
        btnBack.Top = Me.ClientSize.Height - 100
        btnBack.Left = Me.ClientSize.Width - 200
        btnBack.BringToFront()
        btnOk.Visible = False
        btnCancel.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the visible picker: the grid's chosen values become a list string for
    ''' the tagged selection, and the matching button handler is re-run to rebuild its label from
    ''' that string.
    ''' </summary>
    Private Sub GridList1_Validating(sender As Object, e As CancelEventArgs) Handles GridList1.Validating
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
    ''' Escape or F9 closes the picker the same way as the Back button.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Requires a positive day interval before choosing the ledger source and building the report.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Ignores repeated clicks that arrive through DoEvents while a report is still being
        ' built.
        If bReportRunning Then Exit Sub
        Dim sql As String = ""
        Try
            ' Val reads the leading number, so text such as "30x" counts as 30 and empty or
            ' non-numeric text counts as 0 and is rejected.
            If Val(TXT_FIXED_DAYS.Text) > 0 Then
                CheckNewYearExisted()
            Else

                MessageBox.Show("Enter the day interval.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TXT_FIXED_DAYS.SelectAll()
                TXT_FIXED_DAYS.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Picks the ledger table for LoadReport: the current year's "garretra" table, or a "temp"
    ''' table that also holds the next financial year's entries when that database exists and the To
    ''' date is not the company's period end.
    ''' </summary>
    Private Function CheckNewYearExisted() As Boolean
        CheckNewYearExisted = False
        Dim cnt As Integer = 0, sql$ = ""
        ' Every "garretra" is removed from the database name. The first four remaining characters must
        ' be the starting year.
        Dim currdbname As String = Conn.Database.Replace("garretra", "")
        Dim sCon$ = "", ls% = 0, newdbname$ = ""
        Dim year%, newyear%
        Dim comDate As String = ""
        Dim NewDate As Date
        Dim verify As New verify
        Try
            ' Reopens the shared connection if LoadMe or an earlier step closed it.
            If Not Conn.State = ConnectionState.Open Then Conn.Open()
            ' When the To date equals the company's period end, the current year's table already
            ' holds everything needed and no merge is attempted.
            If verify.GetCompanyPediodEnd(iCompanyid, Conn) = Date.Parse(txtToDate.Text) Then
                LoadReport("garretra", "accountmaster")
            Else
                ' For a database "garretra" + N + (N+1), this gives the next year's name "garretra" + (N+1)
                ' + (N+2).
                year = CInt(Val(Mid(currdbname, 1, 4)) + 1)
                newyear = CInt(year + 1)
                ' newdbname always has content here, so the Length check below always takes the
                ' first branch.
                newdbname = "garretra" & year.ToString & newyear.ToString
                If newdbname.Trim.Length > 0 Then
                    ' Any failure in the existence check or in building the temp table falls back
                    ' to the current year's table.
                    If IsDBExisted(newdbname) = True Then
                        If GenerateTempTable(newdbname) = True Then
                            LoadReport("temp", "accountmaster")
                        Else
                            LoadReport("garretra", "accountmaster")
                        End If
                    Else
                        LoadReport("garretra", "accountmaster")
                    End If
                Else
                    LoadReport("garretra", "accountmaster")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            verify = Nothing
        End Try
        Return CheckNewYearExisted
    End Function
    ''' <summary>
    ''' Rebuilds "temp" as a copy of this year's garretra table plus the named database's garretra
    ''' rows; the result is True only when the last insert succeeds, and any earlier failure leaves
    ''' it False.
    ''' </summary>
    Private Function GenerateTempTable(ByVal newdbname As String) As Boolean
        GenerateTempTable = False
        Dim sql$ = ""
        Try
            ' Dropping first lets "create table ... like" succeed on every run.
            sql = "drop table if exists temp; commit;"
            If Services.ExecuteQuery(sql, True) = True Then
                sql = "create table temp like garretra; "
                ' The copied primary key is removed so rows from the two databases that share a
                ' key value can both be inserted without a duplicate-key failure.
                sql = sql + "drop index `primary` on temp;"
                If Services.ExecuteQuery(sql, True) = True Then
                    sql = "insert into temp select * from garretra; commit;"
                    If Services.ExecuteQuery(sql, True) = True Then
                        ' Rows whose billid is -100 in the next year's table are not copied.
                        sql = "insert into temp select * from " & newdbname & ".garretra where (billid<>-100); commit;"
                        GenerateTempTable = Services.ExecuteQuery(sql, True)
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return GenerateTempTable
    End Function
    ''' <summary>
    ''' Returns True when SHOW DATABASES lists the name; an error is shown and counts as not
    ''' existing.
    ''' </summary>
    Private Function IsDBExisted(ByVal newdbname As String) As Boolean
        IsDBExisted = False
        Try

            IsDBExisted = Services.ExecuteQuery("show databases like '" & newdbname & "';", Conn).Tables(0).Rows.Count > 0

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return IsDBExisted
    End Function
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' TableName is the ledger table to read ("garretra" or "temp"). MasterTable supplies party details.
    ''' </summary>
    Private Sub LoadReport(ByVal TableName As String, Optional ByVal MasterTable As String = "accountmaster")
        ' Builds one row per account from the chosen ledger table: the period balance, the part of
        ' it covered by the last N days (the Below column) and the remainder (the Above column),
        ' plus contact details and a totals row.
        Dim sql$ = ""
        Dim rs As New DataTable

        Dim daysInterval As Integer = CInt(Val(TXT_FIXED_DAYS.Text))
        Try
            Dim mCriteria As String = ""

            ' The radio buttons choose debit balances, credit balances, or any nonzero balance
            ' through the HAVING clause.
            If rbGreaterZero.Checked = True Then
                mCriteria = "(balance>0)"
            ElseIf rdSmallerZero.Checked = True Then
                mCriteria = "(balance<0)"
            Else
                mCriteria = "(balance<>0)"
            End If

            ' Balance is signed (debits minus credits) within the From/To range, while DrAmt and
            ' CrAmt are absolute sums.
            sql = " select b.AcName, b.trnasid, b.accode, "
            sql += " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, CONCAT(ifnull(b.`mobile`,''),',' , ifnull(b.`AcPhone`,'')) as PhoneNo  , " +
                   "ifnull(b.`AcEMAIL`,'') as AcEMAIL, ifnull(d.`CityName`,'') as CityName, "
            sql = sql & " sum(a.dramount) - sum(a.cramount) Balance " &
                         " from " & TableName & " a " &
                         " left join " & MasterTable
            ' strAccount, strComp and strAcGrpType already carry their parentheses, so "in " plus
            ' the list forms a valid IN clause; an empty string drops that filter.
            sql = sql & " b on a.`AcTrnasID` = b.`TrnasID` " &
                         " left join companymaster c on a.`CompanyID` = c.trnasid " +
                         " left join citymaster d on b.`CityCode` = d.trnasid " &
                        " where (a.acdate between '" & CType(txtFromDate.Text, Date).ToString("yyyy/MM/dd") & "' and '" & CType(txtToDate.Text, Date).ToString("yyyy/MM/dd") & "') " &
                            IIf(strAccount <> "", " and (b.trnasid in " & strAccount & ") ", "") &
                            IIf(strComp <> "", " and (c.trnasid in " & strComp & ")", "") &
                            IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "") &
                         " group by b.trnasid,b.`mobile`, b.`acphone`, b.`AcEMAIL`, d.`CityName` " &
                         " having " & mCriteria &
                         " order by b.acname "


            Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
                SDA.Fill(rs)
            End Using
            ' With no qualifying accounts only a message is shown and no report object is created.
            If rs.Rows.Count > 0 Then
                Dim rpt As New SlReport(dtname, iCompanyid, Conn)
                Dim BalanceSum As Double = 0
                Dim BelowSum As Double = 0
                Dim AboveSum As Double = 0
                Dim BelowNew As Double = 0
                Dim AboveNew As Double = 0
                Dim BelowOld As Double = 0
                Dim AboveOld As Double = 0
                Dim CrNew As Double = 0
                Dim DrNew As Double = 0
                Dim BalNew As Double = 0
                Dim BalOld As Double = 0
                Dim chkBalZero As Boolean = False
                Dim chkLoopBal As Boolean = False
                ' bAppendDays is the negated interval; with 30 days it is -30 and drives both date
                ' windows below.
                Dim bAppendDays As Integer = CInt(Val(TXT_FIXED_DAYS.Text) * -1)
                Dim tbl_Below As String = ""
                Dim tbl_Above As String = ""

                Dim dtRec As New DataTable
                tbl_Below = "Below " & Math.Abs(daysInterval).ToString
                tbl_Above = "Above " & Math.Abs(daysInterval).ToString
                rpt.AddColumn("Party", "Party", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Code", "Code", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' The format puts eight optional digits before the company's decimals, e.g.
                ' "########0.00".
                rpt.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn(tbl_Below, tbl_Below, "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn(tbl_Above, tbl_Above, "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("CityName", "CityName", "C", 50, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("PhoneNo", "PhoneNo", "C", 50, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Email", "Email", "C", 50, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                ' From here the loop yields to the UI with DoEvents, so the running flag must be
                ' set before it starts.
                bReportRunning = True
                pBar.Visible = True
                ' PerformStep runs before each row, so the bar starts at 1 and is clamped at the
                ' row count.
                pBar.Minimum = 1
                pBar.Maximum = rs.Rows.Count
                pBar.Value = 1
                pBar.Step = 1

                ' Each account gets its own detail queries; Below and Above start at zero and are
                ' overwritten only when a pass finds rows.
                For Each dr As DataRow In rs.Rows
                    pBar.PerformStep()
                    rpt.InsertRow()
                    rpt.Fields("Party", dr("AcName"), False, 0, "Sub.Tot.")
                    rpt.Fields("Code", dr("AcCode"), False, 0, "Sub.Tot.")
                    rpt.Fields("CityName", dr("CityName"), False, 0, "Sub.Tot.")
                    rpt.Fields("PhoneNo", dr("PhoneNo"), False, 0, "Sub.Tot.")
                    rpt.Fields("Email", dr("AcEmail"), False, 0, "Sub.Tot.")
                    ' The balance column shows the magnitude only; a credit balance of -1000
                    ' prints as 1000.
                    rpt.Fields("Balance", IIf(dr("Balance") >= 0, 1, -1) * dr("Balance"), False, 0, "Sub.Tot.")
                    rpt.Fields(tbl_Below, CDec("0"), False, 0, "Sub.Tot.")
                    rpt.Fields(tbl_Above, CDec("0"), False, 0, "Sub.Tot.")
                    ' The grand total adds magnitudes as well, matching the printed column.
                    BalanceSum += IIf(dr("Balance") < 0, -1, 1) * dr("Balance")
                    ' Per-account working values are cleared so nothing carries over from the
                    ' previous account.
                    BelowNew = 0
                    AboveNew = 0
                    BalOld = 0
                    BalNew = 0
                    BelowOld = 0
                    CrNew = 0
                    DrNew = 0
                    chkBalZero = False
                    chkLoopBal = False
                    ' intFlag 0 queries the recent window and intFlag 1 the older entries; the
                    ' loop runs at most these two passes.
                    Dim intFlag As Integer = 0
                    'Below Calculation
                    Do
                        ' Fill appends to an existing table, so the previous pass's row must be
                        ' cleared or Rows(0) would be stale.
                        dtRec.Clear()
                        sql = " select b.AcName, b.trnasid, b.accode, "
                        sql += " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, "
                        sql = sql & " abs(sum(a.dramount) - sum(a.cramount)) Balance " & _
                                     " from " & TableName & " a " & _
                                     " left join " & MasterTable & " b on a.AcTrnasID = b.TrnasID " &
                                     " left join companymaster c on a.CompanyID = c.trnasid " &
                                    " where "
                        If intFlag = 0 Then 'Normal
                            ' For a To date D and 30 days, AddDays(-29) gives the window D-29
                            ' through D, thirty days inclusive.
                            sql += " (a.acdate between '" & CType(txtToDate.Text, Date).AddDays(bAppendDays + 1).ToString("yyyy/MM/dd") & "' and  '" & CType(txtToDate.Text, Date).ToString("yyyy/MM/dd") & "' ) "
                        ElseIf intFlag = 1 Then 'Less
                            ' The older pass takes every entry on or before D-30; it has no lower
                            ' bound, so it also reaches entries earlier than the From date.
                            sql += " (a.acdate <= '" & CType(txtToDate.Text, Date).AddDays(bAppendDays).ToString("yyyy/MM/dd") & "') "
                        End If
                        ' Detail queries are limited to this account id and reapply the company
                        ' and schedule filters but not the account selection.
                        sql = sql & " and (b.trnasid = '" & dr.Item("trnasid").ToString & "') " &
                                        IIf(strComp <> "", " and (c.trnasid in " & strComp & ") ", "") &
                                        IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "") &
                                    " group by b.trnasid " &
                                    " order by b.acname"
                        Using SDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, Conn)
                            SDA.Fill(dtRec)
                        End Using
                        ' An account with no entries in a pass leaves that column at zero and its
                        ' working values unchanged.
                        If dtRec.Rows.Count > 0 Then
                            If intFlag = 0 Then 'Normal
                                If rdSmallerZero.Checked = True Then
                                    ' For credit balances, chkBalZero is True when the recent
                                    ' window has any credits; the test then measures recent
                                    ' credits, otherwise recent debits.
                                    chkBalZero = CBool(Math.Abs(dr.Item("Balance")) <> 0 And dtRec.Rows(0).Item("CrAmt") > 0)
                                    ' Example: balance -1000 and recent credits 300 gives 300 <
                                    ' 1000, so Below is 300; recent credits of 1200 instead fall
                                    ' to the Else branch and Below becomes the full 1000.
                                    If IIf(chkBalZero, Math.Abs(dtRec.Rows(0).Item("CrAmt")), Math.Abs(dtRec.Rows(0).Item("DrAmt"))) < Math.Abs(dr.Item("Balance")) Then
                                        'example
                                        'Dr 1000
                                        'Cr 0
                                        'Bal 1000
                                        'daterange = 3 days -2 days
                                        'below nd above = cr 0
                                        'below and above = 3 day - bal 1000 then display cr 0 & 0
                                        rpt.Fields(tbl_Below, dtRec.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                        BelowSum = BelowSum + dtRec.Rows(0).Item("CrAmt")
                                        BelowOld = dtRec.Rows(0).Item("CrAmt")
                                        AboveOld = AboveOld + dtRec.Rows(0).Item("CrAmt")
                                        BalNew = BalNew + dtRec.Rows(0).Item("CrAmt")
                                    Else
                                        'example
                                        'Dr 800
                                        'Cr 1000
                                        'Bal -200
                                        'daterange = 08 days - 05
                                        'below and above
                                        'total cr 800
                                        rpt.Fields(tbl_Below, -1 * dr.Item("Balance"), False, 0, "Sub.Tot.")
                                        ' The whole credit balance, as a positive figure, is
                                        ' treated as recent.
                                        BelowOld = -1 * dr.Item("Balance")
                                        BelowSum = BelowSum + -1 * dr.Item("Balance")
                                        AboveOld = AboveOld + -1 * dr.Item("Balance")
                                        BalNew = BalNew + -1 * dr.Item("Balance")
                                    End If
                                Else
                                    ' Mirror of the credit case: chkBalZero is True when the
                                    ' recent window has debits.
                                    chkBalZero = CBool(Math.Abs(dr.Item("Balance")) <> 0 And dtRec.Rows(0).Item("DrAmt") > 0)
                                    ' Example: balance 1000 and recent debits 400 gives Below 400;
                                    ' with no recent debits and recent credits under 1000, Below
                                    ' takes DrAmt, which is 0.
                                    If IIf(chkBalZero, Math.Abs(dtRec.Rows(0).Item("DrAmt")), Math.Abs(dtRec.Rows(0).Item("CrAmt"))) < Math.Abs(dr.Item("Balance")) Then
                                        'example
                                        'Dr 1000
                                        'Cr 0
                                        'Bal 1000
                                        'daterange = 3 days -2 days
                                        'below nd above = cr 0
                                        'below and above = 3 day - bal 1000 then display cr 0 & 0
                                        rpt.Fields(tbl_Below, dtRec.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                        BelowSum = BelowSum + dtRec.Rows(0).Item("DrAmt")
                                        BelowOld = dtRec.Rows(0).Item("DrAmt")
                                        AboveOld = AboveOld + dtRec.Rows(0).Item("DrAmt")
                                        BalNew = BalNew + dtRec.Rows(0).Item("DrAmt")
                                    Else
                                        'example
                                        'Dr 800
                                        'Cr 1000
                                        'Bal -200
                                        'daterange = 08 days - 05
                                        'below and above
                                        'total cr 800
                                        rpt.Fields(tbl_Below, dr.Item("Balance"), False, 0, "Sub.Tot.")
                                        ' The whole balance, with its sign, is treated as recent.
                                        BelowOld = dr.Item("Balance")
                                        BelowSum = BelowSum + dr.Item("Balance")
                                        AboveOld = AboveOld + dr.Item("Balance")
                                        BalNew = BalNew + dr.Item("Balance")
                                    End If
                                End If
                                BalOld += IIf(BelowOld > 0, 1, -1) * BelowOld
                            ElseIf intFlag = 1 Then '01
                                ' True when a credit balance is not yet covered by the recent
                                ' part: balance -1000 and BelowOld 300 give 700 > 0; for a debit
                                ' balance such as 1000 it is negative, and the final Else applies.
                                If -1 * dr.Item("Balance") - BelowOld > 0 Then 'Previous Difference 
                                    If rdSmallerZero.Checked = True Then
                                        ' Example remaining 700: older credits of 500 put 500 in
                                        ' Above; older credits of 900 put 1000 - 300 = 700 in
                                        ' Above.
                                        If -1 * dr.Item("Balance") - BelowOld > dtRec.Rows(0).Item("CrAmt") Then 'Recently Cr
                                            'actual dr 330,   old cr 50   (5 mths diff)   new latest cr  250  real cr 0
                                            rpt.Fields(tbl_Above, dtRec.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                            AboveNew = dtRec.Rows(0).Item("CrAmt")

                                            '02
                                            AboveSum = AboveSum + dtRec.Rows(0).Item("CrAmt")
                                            AboveOld = AboveOld + dtRec.Rows(0).Item("CrAmt")
                                            BalNew = BalNew + dtRec.Rows(0).Item("CrAmt")

                                        Else
                                            ' The Above figure is capped at what the recent part
                                            ' left uncovered.
                                            rpt.Fields(tbl_Above, Math.Abs(dr.Item("Balance")) - BelowOld, False, 0, "Sub.Tot.")
                                            AboveNew = Math.Abs(dr.Item("Balance")) - BelowOld
                                            '02
                                            'minus the result from below
                                            'dr > cr
                                            AboveSum = AboveSum + (Math.Abs(dr.Item("Balance")) - BelowOld)
                                            AboveOld = AboveOld + (Math.Abs(dr.Item("Balance")) - BelowOld)
                                            BalNew = BalNew + (Math.Abs(dr.Item("Balance")) - BelowOld)
                                        End If
                                    Else
                                        ' Reached for a negative balance when the credit-only
                                        ' option is not selected; amounts are multiplied by the
                                        ' balance's sign so the column keeps that sign.
                                        If dr.Item("Balance") - BelowOld > dtRec.Rows(0).Item("DrAmt") Then 'Recently Dr
                                            rpt.Fields(tbl_Above, IIf(dr.Item("Balance") >= 0, 1, -1) * dtRec.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            AboveNew = IIf(dr.Item("Balance") >= 0, 1, -1) * dtRec.Rows(0).Item("DrAmt")

                                            '02
                                            AboveSum = AboveSum + IIf(dr.Item("Balance") >= 0, 1, -1) * dtRec.Rows(0).Item("DrAmt")
                                            AboveOld = AboveOld + IIf(dr.Item("Balance") >= 0, 1, -1) * dtRec.Rows(0).Item("DrAmt")
                                            BalNew = BalNew + IIf(dr.Item("Balance") >= 0, 1, -1) * dtRec.Rows(0).Item("DrAmt")
                                        Else
                                            rpt.Fields(tbl_Above, IIf(dr.Item("Balance") >= 0, 1, -1) * (Math.Abs(dr.Item("Balance")) - BelowOld), False, 0, "Sub.Tot.")
                                            AboveNew = IIf(dr.Item("Balance") >= 0, 1, -1) * (Math.Abs(dr.Item("Balance")) - BelowOld)
                                            '02
                                            'minus the result from below
                                            'dr < cr
                                            AboveSum = AboveSum + IIf(dr.Item("Balance") >= 0, 1, -1) * (Math.Abs(dr.Item("Balance")) - BelowOld)
                                            AboveOld = AboveOld + IIf(dr.Item("Balance") >= 0, 1, -1) * (Math.Abs(dr.Item("Balance")) - BelowOld)
                                            BalNew = BalNew + IIf(dr.Item("Balance") >= 0, 1, -1) * (Math.Abs(dr.Item("Balance")) - BelowOld)
                                        End If
                                    End If
                                Else
                                    ' Example: balance 1000 with BelowOld 400 puts 600 in Above,
                                    ' and BalNew becomes 400 + 600 = 1000.
                                    rpt.Fields(tbl_Above, IIf(dr.Item("Balance") >= 0, 1, -1) * dr.Item("Balance") - BelowOld, False, 0, "Sub.Tot.")
                                    AboveNew = IIf(dr.Item("Balance") >= 0, 1, -1) * dr.Item("Balance") - BelowOld
                                    '02
                                    'minus the result from below
                                    'dr < cr
                                    AboveSum = AboveSum + (IIf(dr.Item("Balance") >= 0, 1, -1) * dr.Item("Balance") - BelowOld)
                                    AboveOld = AboveOld + (IIf(dr.Item("Balance") >= 0, 1, -1) * dr.Item("Balance") - BelowOld)
                                    BalNew = BalNew + (IIf(dr.Item("Balance") >= 0, 1, -1) * dr.Item("Balance") - BelowOld)
                                End If
                            End If
                            ' After the recent pass this skips the older query when Below already
                            ' equals the signed balance, e.g. balance 1000 with recent debits 1200
                            ' gives Below 1000 and Above stays 0.
                            If BalNew = dr.Item("Balance") Then
                                Exit Do
                            End If
                        End If
                        intFlag += 1
                    Loop While intFlag <= 1
                    ' Lets the progress bar repaint and input be processed between accounts;
                    ' bReportRunning guards against re-entry during this call.
                    System.Windows.Forms.Application.DoEvents()
                Next
                ' The totals row sums the printed Below, Above and Balance figures accumulated
                ' across all accounts.
                rpt.InsertRow()
                rpt.Fields("Party", "Total.", True, 0, "Sub.Tot.")
                rpt.Fields(tbl_Below, BelowSum, True, 0, "Sub.Tot.")
                rpt.Fields(tbl_Above, AboveSum, True, 0, "Sub.Tot.")
                rpt.Fields("Balance", BalanceSum, True, 0, "Sub.Tot.")
                pBar.ResetText()
                rpt.cRptCaption = "Agening Report"
                ' The caption repeats the From and To dates in the same day-month-year form as the
                ' text boxes.
                rpt.cRptCaption2 = "Agening Report, For " & CType(txtFromDate.Text, Date).ToString("dd-MM-yyyy") & " and " & CType(txtToDate.Text, Date).ToString("dd-MM-yyyy")
                rpt.ShowReport(Me.MdiParent, 0, True, False)
            Else
                MessageBox.Show("No record are found.", "GARRETRA Message")
            End If

        Catch ex As Exception
            ' Any failure while querying or rendering is shown here, and the Finally block still
            ' clears the running flag.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
            ' Cleared even on failure, so the form can be closed and OK clicked again.
            bReportRunning = False
            rs.Clear()
            rs.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Closing is refused while a report is being built, since DoEvents can deliver a close request
    ''' mid-loop.
    ''' </summary>
    Private Sub frmAgeningRptFixedDays_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If bReportRunning Then
            e.Cancel = True
            Exit Sub
        End If
        ' The shared connection is disposed here only when it is not already closed.
        If Not IsNothing(Conn) AndAlso Conn.State <> ConnectionState.Closed Then
            Conn.Dispose()
        End If
    End Sub
End Class
