' Collects the parameters for an ageing report and then builds it. The parameters are a date range
' plus optional account, company and account-group filters. For each party, the report spreads the
' outstanding balance over seven age windows and shows the result through SlReport. The
' constructor opens one MySqlConnection, Conn, which every query and picker lookup shares. LoadMe
' then checks the user's privilege, presets the filters and shows the form. The picker buttons
' fill the filter strings through GridList1, and its Validating handler writes the choice back. OK
' decides between the garretra ledger and a temp table merged with next year's database, then
' calls LoadReport.
Imports MIVOTOR
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Public Class frmAgening15Rpt
    Dim MySqlDataAdapter As MySqlDataAdapter
    ''' <summary>
    ''' Opened in the constructor and used by every adapter, Services call and SlReport on this
    ''' form. LoadMe closes it when the privilege check fails or an error occurs.
    ''' </summary>
    Dim Conn As MySqlConnection
    ''' <summary>
    ''' Empty means no account filter. Otherwise it is a parenthesised id list that is placed
    ''' straight after "in" in SQL. The pickers strip two characters from each end to get the bare
    ''' list, so "( 5 )" becomes "5".
    ''' </summary>
    Dim strAccount As String = ""
    ''' <summary>
    ''' Same format as strAccount, but holds company ids. LoadMe presets it to the current company,
    ''' so the report is limited to that company until the user changes the pick.
    ''' </summary>
    Dim strComp As String = ""
    ''' <summary>
    ''' Same format as strAccount, but holds account-group ids. They are matched against
    ''' b.ActypeGrpID in both the summary query and the window queries.
    ''' </summary>
    Dim strAcGrpType As String = ""
    ''' <summary>
    ''' The company and group pickers pass this to GridList1.LoadCursor and reset it to 0
    ''' afterwards. Nothing else on this form assigns it.
    ''' </summary>
    Dim nCompid As Integer = 0
    ''' <summary>
    ''' The database name given to the constructor, which is later passed to SlReport.
    ''' </summary>
    Dim dtname As String = ""
    ''' <summary>
    ''' The numeric format suffix for the report columns. It stays "0.00" until LoadMe rebuilds it
    ''' from the company's decimal count.
    ''' </summary>
    Dim coDecimalFormat As String = ""
    Dim Services As RaldaDor.Services.Fetch
    Dim iCompanyid As Integer 'This is current company id
    ''' <summary>
    ''' LoadMe reads the first four characters of this value as the year for the default From date.
    ''' </summary>
    Dim _GolbalDate As String
    ''' <summary>
    ''' Binds Services to the named database and opens Conn at once. There is no Try here, so a
    ''' failure to connect reaches the caller and no form is produced.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)
        Conn = New MySqlConnection(Services.GetConnectionString)
        Conn.Open()
    End Sub
    Public Sub LoadMe(ByVal parent As System.Windows.Forms.Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)
        Dim sqlstr As String = ""
        Try
            'CHECK PRIVILEGES FOR THE LOGIN USER
            Using Priv As New GARRETRA.Users.Privileges
                ' The check runs on the already-open Conn. When access is denied, the connection
                ' is closed and the method leaves before Me.Show, so the form is never displayed.
                If Not Priv.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.Agening15Rpt, Conn) Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Conn.Close()
                    Exit Sub
                End If
            End Using

            iCompanyid = pCompanyid
            MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Builds one zero for each decimal place the company uses. A count of 3 gives
            ' Space(3), which becomes "000" and then "0.000". A count of 0 leaves just "0.".
            coDecimalFormat = String.Concat("0.", Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0"))
            ' Defaults the From date to the first of April in the year taken from GolbalDate. A
            ' value starting "2023" gives "01-04-2023", which Date.Parse reads with the current
            ' culture and which is then reformatted as dd-MM-yyyy.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Reads the first row's CoName. If no CompanyMaster row matches, Rows(0) throws, and
            ' the Catch below closes Conn without showing the form.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0)
            ' Uses the "( id )" wrapping that the pickers later strip with Substring(2, Length -
            ' 4).
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
            ' Any failure during setup shows the message, closes the shared connection and
            ' returns. This leaves the form hidden and its connection unusable.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Conn.Close()
            Exit Sub
        End Try
        ' Reached only when both the privilege check and the setup succeed.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Loads every account and hands the list and the current strAccount to GridList1.LoadCursor.
    ''' It then refreshes lblAccount from strAccount. The Validating handler also calls this method
    ''' after a selection, which is how the label catches up with the new choice.
    ''' </summary>
    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim dt_gridlist As New DataTable
        Dim strsql As String = ""
        strsql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a " & _
            "   order by 2;"
        Using da As New MySqlDataAdapter(strsql, Conn)
            da.Fill(dt_gridlist)
        End Using
        ' The current selection string is passed along with the full account list and the
        ' "SELECTION" and "sFieldText" arguments.
        GridList1.LoadCursor(dt_gridlist, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Strips the two-character wrapper at each end. For example, "( 3,8 )" becomes "3,8",
            ' which is then placed inside the "in (...)" clause below.
            Dim strString As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dt As New DataTable
            strsql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a " & _
            "   where a.trnasId in (" & strString & ") order by 2;"
            Using da As New MySqlDataAdapter(strsql, Conn)
                da.Fill(dt)
            End Using
            ' Counts items by splitting the wrapped string on commas. "( 3 )" gives 1, so the
            ' account's own name is shown. "( 3,8 )" gives 2, which leads to the All or Selective
            ' choice.
            If strAccount.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblAccount.Text = dt.Rows(0).Item(1)
                End If
            Else
                ' Picking every account shows "All", but strAccount still holds the full id list,
                ' so LoadReport still filters by it.
                If dt.Rows.Count = dt_gridlist.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If

            dt.Dispose()
        End If
        ' Shows the picker over the form. The button's Text becomes GridList1.Tag, and the
        ' Validating handler routes on that value.
        GridListValid(sender)
    End Sub


    ''' <summary>
    ''' Same flow as the account picker, but for CompanyMaster, strComp and lblCompany. This picker
    ''' passes True and nCompid to LoadCursor, where the account picker passes False and 0.
    ''' </summary>
    Private Sub btnCompany_Click(sender As Object, e As EventArgs) Handles btnCompany.Click
        Dim dt_gridlist As New DataTable
        Dim strsql As String = ""
        strsql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a " & _
            "   order by 2;"
        Using da As New MySqlDataAdapter(strsql, Conn)
            da.Fill(dt_gridlist)
        End Using
        GridList1.LoadCursor(dt_gridlist, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            ' Turns a value such as "( 7 )" into "7". It needs at least four characters, which
            ' both the LoadMe preset and a non-empty picker result provide.
            Dim strString As String = strComp.Substring(2, strComp.Length - 4)

            Dim dt As New DataTable
            strsql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a " & _
            "   where a.trnasId in (" & strString & ") order by 2;"
            Using da As New MySqlDataAdapter(strsql, Conn)
                da.Fill(dt)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblCompany.Text = dt.Rows(0).Item(1)
                End If
            Else
                If dt.Rows.Count = dt_gridlist.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If

            dt.Dispose()
        End If
        GridListValid(sender)
        ' Cleared after each use, so the next picker call starts from 0.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Wired to btnSchedules. It picks account groups from acgroupmaster into strAcGrpType and
    ''' updates lblSchedules, following the same rules as the other pickers.
    ''' </summary>
    Private Sub btnGrpType_Click(sender As Object, e As EventArgs) Handles btnSchedules.Click
        Dim dt_gridlist As New DataTable
        Dim strsql As String = ""
        strsql = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a " & _
            " order by 2"
        Using da As New MySqlDataAdapter(strsql, Conn)
            da.Fill(dt_gridlist)
        End Using
        GridList1.LoadCursor(dt_gridlist, "", True, nCompid, True, strAcGrpType, "SELECTION", "sFieldText")
        If strAcGrpType = "" Then
            lblSchedules.Text = "All"
        Else
            Dim strString As String = strAcGrpType.Substring(2, strAcGrpType.Length - 4)

            Dim dt As New DataTable
            strsql = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a " & _
            " where a.trnasId in (" & strString & ") order by 2;"
            Using da As New MySqlDataAdapter(strsql, Conn)
                da.Fill(dt)
            End Using
            If strAcGrpType.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblSchedules.Text = dt.Rows(0).Item(1)
                End If
            Else
                If dt.Rows.Count = dt_gridlist.Rows.Count Then
                    lblSchedules.Text = "All"
                Else
                    lblSchedules.Text = "Selective"
                End If
            End If

            dt.Dispose()
        End If
        GridListValid(sender)
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Closes the picker overlay and brings OK and Cancel back. It also clears the search box so
    ''' the next picker opens unfiltered.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Lays GridList1 over Panel1 with a small inset and places Back near the bottom-right corner
    ''' of the client area. OK and Cancel are hidden so the report cannot run while a selection is
    ''' open.
    ''' </summary>
    Private Sub GridListValid(sender As Object)
        GridList1.Visible = True
        ' The button Text must be "Account", "Company" or "Schedules" for GridList1_Validating to
        ' route the selection back.
        GridList1.Tag = DirectCast(sender, Button).Text
        GridList1.Top = Panel1.Top - 2
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5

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
    ''' Fires as focus leaves the grid while it is still visible. Based on Tag, it rewrites the
    ''' matching filter string from the grid's selected values, then re-runs the matching button
    ''' handler to refresh that label.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible Then
            If GridList1.Tag = "Account" Then
                strAccount = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnCompany_Click(btnCompany, Nothing)
            ElseIf GridList1.Tag = "Schedules" Then
                strAcGrpType = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnGrpType_Click(btnSchedules, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Escape or F9 acts like the Back button.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' OK triggers all of the report work through CheckNewYearExisted, which chooses the ledger
    ''' table and calls LoadReport itself. Errors raised there are shown in its own handler.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strSqlDefault As String = ""
        Try
            If CheckNewYearExisted() = True Then
            End If

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the ledger table for LoadReport: temp when the next year's database exists and the
    ''' merge succeeds, otherwise garretra.
    ''' </summary>
    Private Function CheckNewYearExisted() As Boolean
        Dim functionReturnValue As Boolean = False
        ' The database name, with "garretra" removed, must start with a four-digit year. A database
        ' named garretra20232024 gives 2023, so the next one looked for is garretra20242025. If the first
        ' four characters are not digits, Val yields 0 and the name becomes garretra12.
        Dim mydbName As String = Conn.Database.Replace("garretra", "")
        Dim newdbName As String = ""
        Dim newdbName2 As String = ""
        Try

            Dim nextyear As Integer = (Val(Mid(mydbName, 1, 4)) + 1)
            Dim nextyear2 As Integer = nextyear + 1
            newdbName2 = "garretra" & nextyear.ToString & nextyear2.ToString
            'CALL THE FUNCTION TO GENERATE THE TEMP TABLE
            If newdbName2.Trim.Length > 0 Then
                ' If there is no next-year database, or building temp fails, the report runs on
                ' garretra alone.
                If IsDBExisted(newdbName2) = True Then
                    If GenerateTempTable(newdbName2) = True Then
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
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Builds temp in the current database from this year's garretra plus next year's garretra, so the report
    ''' also sees entries posted in the following year. Returns what ExecuteQuery returns, or False
    ''' after showing the error.
    ''' </summary>
    Private Function GenerateTempTable(ByVal newdbname As String) As Boolean
        Dim functionReturnValue As Boolean = False
        Dim strsqlTypeI As String = ""
        Try
            ' Each run drops and rebuilds temp, so no rows from an earlier run remain. A commit
            ' follows each statement in the batch.
            strsqlTypeI = "drop table if exists temp; commit;"
            ' Copies the structure of garretra, including its primary key, which the next
            ' statement removes.
            strsqlTypeI &= "create table temp like garretra; commit;"

            ' The primary key is dropped so that rows from both years that share a TrnasID can sit
            ' in temp together. A plain, non-unique index on TrnasID replaces it.
            strsqlTypeI &= "drop index `PRIMARY` ON temp;commit;"
            strsqlTypeI &= "create index ID ON temp (TrnasID);commit;"

            strsqlTypeI &= "insert into temp select * from garretra; commit;"
            ' Adds next year's ledger rows from the other database, leaving out rows whose billid
            ' is -100.
            strsqlTypeI &= "insert into temp select * from " & newdbname & ".garretra where (billid<>-100); commit;"

            ' The whole batch goes to ExecuteQuery in one call with True as its second argument.
            ' Whatever that returns decides whether the report uses temp or garretra.
            functionReturnValue = Services.ExecuteQuery(strsqlTypeI, True)
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Uses SHOW DATABASES LIKE with the name as the pattern and returns True when at least one
    ''' database matches. On an error it shows the message and returns False, so the caller falls
    ''' back to garretra.
    ''' </summary>
    Private Function IsDBExisted(ByVal newdbname As String) As Boolean
        Dim functionReturnValue As Boolean = False
        Try
            functionReturnValue = (Services.ExecuteQuery("show databases like '" & newdbname & "';", Conn).Tables(0).Rows.Count > 0)
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return functionReturnValue
    End Function
    ''' <summary>
    ''' Closing the form is the only exit path besides the failures in LoadMe.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' tblename is "garretra" or the merged "temp" table in the current database. Both are queried with
    ''' the same columns.
    ''' </summary>
    Private Sub LoadReport(tblename As String)
        Dim sqlstr As String = ""
        Dim dt As New DataTable
        Try
            ' The summary query totals debits and credits for each account between the From and To
            ' dates, with Balance as debits minus credits. Each filter string that is not empty is
            ' appended as "in" plus its parenthesised list.
            sqlstr = " select b.AcName, b.trnasid, b.accode, sum(a.dramount) DrAmt, sum(a.cramount) CrAmt, " & _
                 " sum(a.dramount) - sum(a.cramount) Balance " & _
                 " from " & tblename & " a " & _
                 " left join `accountmaster` b on a.`AcTrnasID` = b.`TrnasID` " & _
                " left join companymaster c on a.`CompanyID` = c.trnasid " & _
                " where a.acdate between '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" & IIf(strAccount <> "", " and b.trnasid in " & strAccount, "") & IIf(strComp <> "", " and c.trnasid in " & strComp, "") & IIf(strAcGrpType <> "", " and b.ActypeGrpID in " & strAcGrpType, "")
            ' Keeps only accounts with a non-zero balance. rbGreaterZero limits the result to
            ' positive balances and rdSmallerZero to negative ones. With neither checked, both
            ' kinds remain. Rows are sorted by account name.
            sqlstr = sqlstr & " group by b.trnasid " & _
                    " having balance <> 0 " & _
                    IIf(rbGreaterZero.Checked = True, " and sum(a.dramount) - sum(a.cramount) > 0", IIf(rdSmallerZero.Checked = True, " and sum(a.dramount) - sum(a.cramount) < 0", "")) & _
                    " order by b.acname"

            Using da As New MySqlDataAdapter(sqlstr, Conn)
                da.Fill(dt)
            End Using

            ' With no rows the method shows a message and leaves. The Finally block still clears
            ' and disposes dt.
            If dt.Rows.Count > 0 Then
                Dim rptstk As New SlReport(dtname, iCompanyid, Conn)

                Dim _15days_TotVal As Double = 0
                Dim _30days_TotVal As Double = 0
                Dim _45days_TotVal As Double = 0
                Dim _60days_TotVal As Double = 0
                Dim _90days_TotVal As Double = 0
                Dim _120days_TotVal As Double = 0
                Dim _above120Day_TotVal As Double = 0
                Dim _BLTotVal As Double = 0

                ' Grand total of every amount placed in any bucket, across all parties.
                Dim Tot_Val As Double = 0

                ' Reused for every window query. It is cleared at the start of each pass so that
                ' Rows(0) always belongs to the current window.
                Dim dtNew As New DataTable

                ' Column order is Party, Code and Balance, followed by the seven age buckets.
                ' Numeric columns use "########" plus coDecimalFormat, for example "########0.00".
                rptstk.AddColumn("Party", "Party", "C", 30, "", True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("Code", "Code", "C", 10, "", True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("15 Days", "15 Days", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("15 to 30", "15 to 30", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("30 to 45", "30 to 45", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("45 to 60", "45 to 60", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("60 to 90", "60 to 90", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("90 to 120", "90 to 120", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rptstk.AddColumn("Above 120", "Above 120", "N", 12, "########" & coDecimalFormat, True, Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                pBar.Visible = True
                ' The bar runs from 1 to the number of parties, with one PerformStep for each
                ' party row.
                pBar.Minimum = 1
                pBar.Maximum = dt.Rows.Count
                pBar.Value = 1
                pBar.Step = 1
                For Each r As DataRow In dt.Rows
                    pBar.PerformStep()
                    rptstk.InsertRow()
                    rptstk.Fields("Party", r("AcName"), False, 0, "Sub.Tot.")
                    rptstk.Fields("Code", r("AcCode"), False, 0, "Sub.Tot.")
                    ' Every bucket starts at zero so that windows with no qualifying rows show 0.
                    ' Later steps overwrite only the buckets that receive an amount.
                    rptstk.Fields("15 Days", CDec("0"), False, 0, "Sub.Tot.")
                    rptstk.Fields("15 to 30", CDec("0"), False, 0, "Sub.Tot.")
                    rptstk.Fields("30 to 45", CDec("0"), False, 0, "Sub.Tot.")
                    rptstk.Fields("45 to 60", CDec("0"), False, 0, "Sub.Tot.")
                    rptstk.Fields("60 to 90", CDec("0"), False, 0, "Sub.Tot.")
                    rptstk.Fields("90 to 120", CDec("0"), False, 0, "Sub.Tot.")
                    rptstk.Fields("Above 120", CDec("0"), False, 0, "Sub.Tot.")
                    rptstk.Fields("Balance", r("Balance"), False, 0, "Sub.Tot.")
                    ' Sums every party's balance for the Balance cell of the total row.
                    _BLTotVal += r("Balance")

                    ' Per-party amounts already placed in each bucket. Later windows subtract them
                    ' to find how much of the balance is left to place.
                    Dim _15days_SunVal As Double = 0
                    Dim _30days_SunVal As Double = 0
                    Dim _45days_SunVal As Double = 0
                    Dim _60days_SunVal As Double = 0
                    Dim _90days_SunVal As Double = 0
                    Dim _120days_SunVal As Double = 0
                    Dim _above120Day_SunVal As Double = 0

                    ' t selects the window: 0 is the last 15 days, and each next step is an older
                    ' window, with 6 meaning older than 120 days. _Tot_Val is the amount placed so
                    ' far for this party.
                    Dim t As Integer = 0
                    Dim _Tot_Val As Double = 0

                    ' Runs up to seven window queries per party and stops early once the placed
                    ' amount equals the party's balance.
                    Do
                        dtNew.Clear()

                        ' The window queries use the same columns as the summary query. They are
                        ' bounded only by the To date, not the From date, and the party id takes
                        ' the place of the account filter.
                        sqlstr = " select b.AcName, b.trnasid, b.accode, sum(a.dramount) DrAmt, sum(a.cramount) CrAmt, " & _
                              " sum(a.dramount) - sum(a.cramount) Balance " & _
                              " from " & tblename & " a " & _
                              " left join `accountmaster` b on a.`AcTrnasID` = b.`TrnasID` " & _
                              " left join companymaster c on a.`CompanyID` = c.trnasid " & _
                              " where "

                        ' With To date D, t=0 covers D-15 through D, both ends included. t=1
                        ' covers D-30 up to but not including D-15, and so on up to t=5. The
                        ' half-open ranges keep each date in exactly one window.
                        If t = 0 Then
                            'get here 15 days
                            sqlstr &= " a.acdate between '" & CDate(txtToDate.Text).AddDays(-15).ToString("yyyy-MM-dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'"
                        ElseIf t = 1 Then
                            'get here 15 - 30 days
                            sqlstr &= " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-30).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-15).ToString("yyyy-MM-dd") & "'"
                        ElseIf t = 2 Then
                            'get here 30 - 45 days
                            sqlstr &= " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-45).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-30).ToString("yyyy-MM-dd") & "'"
                        ElseIf t = 3 Then
                            'get here 45 - 60 days
                            sqlstr &= " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-60).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-45).ToString("yyyy-MM-dd") & "'"
                        ElseIf t = 4 Then
                            'get here 60 - 90 days
                            sqlstr &= " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-90).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-60).ToString("yyyy-MM-dd") & "'"
                        ElseIf t = 5 Then
                            'get here 90 - 120 days
                            sqlstr &= " a.acdate >= '" & CDate(txtToDate.Text).AddDays(-120).ToString("yyyy-MM-dd") & "' and a.acdate < '" & CDate(txtToDate.Text).AddDays(-90).ToString("yyyy-MM-dd") & "'"
                        ElseIf t = 6 Then
                            ' The oldest window has no lower bound, so it takes every entry dated
                            ' before D-120.
                            sqlstr &= " a.acdate < '" & CDate(txtToDate.Text).AddDays(-120).ToString("yyyy-MM-dd") & "'"
                        End If

                        ' Ties the query to the current party. The company and group filters are
                        ' applied again so that the windows match the summary row.
                        sqlstr &= " and b.trnasid = '" & r("trnasid").ToString & "'" & IIf(strComp <> "", " and c.trnasid in " & strComp, "") & IIf(strAcGrpType <> "", " and b.ActypeGrpID in " & strAcGrpType, "")

                        ' If a window's debits and credits cancel, no row comes back, so that
                        ' bucket stays 0 and t simply moves on.
                        sqlstr &= (" group by b.trnasid " & _
                                " having balance <> 0 ") & _
                               " order by b.acname"

                        Using da As New MySqlDataAdapter(sqlstr, Conn)
                            da.Fill(dtNew)
                        End Using

                        ' When the window returns nothing, no bucket is written, _Tot_Val is
                        ' unchanged and the early-exit check is skipped.
                        If dtNew.Rows.Count > 0 Then
                            If t = 0 Then
                                ' The newest window gets its debits, capped at the balance. With a
                                ' balance of 1000, window debits of 400 give 400, while debits of
                                ' 1200 give 1000. Credits in the window play no part in this
                                ' choice.
                                If dtNew.Rows(0)("DrAmt") <= r("Balance") Then
                                    rptstk.Fields("15 Days", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                    _15days_TotVal += dtNew.Rows(0)("DrAmt")
                                    _15days_SunVal = dtNew.Rows(0)("DrAmt")
                                    Tot_Val += dtNew.Rows(0)("DrAmt")
                                    _Tot_Val += dtNew.Rows(0)("DrAmt")
                                Else
                                    rptstk.Fields("15 Days", r("Balance"), False, 0, "Sub.Tot.")
                                    _15days_SunVal = r("Balance")
                                    _15days_TotVal += r("Balance")
                                    Tot_Val += r("Balance")
                                    _Tot_Val += r("Balance")
                                End If
                            ElseIf t = 1 Then
                                ' _Tot_Val is the part of this party's balance already placed in
                                ' earlier buckets. When it is positive, the bucket gets this
                                ' window's debits if they are below balance minus the earlier
                                ' buckets, else balance minus the earlier buckets. With balance
                                ' 1000, 15 Days 400 and 300 debits in this window, the bucket gets
                                ' 300. With 700 debits it gets 1000 - 400 =
                                ' 600.
                                If _Tot_Val > 0 Then
                                    If (r("Balance") - dtNew.Rows(0)("DrAmt") - _15days_SunVal) > 0 Then
                                        rptstk.Fields("15 to 30", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _30days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _30days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("15 to 30", r("Balance") - _15days_SunVal, False, 0, "Sub.Tot.")
                                        _30days_SunVal = r("Balance") - _15days_SunVal
                                        _30days_TotVal += r("Balance") - _15days_SunVal
                                        Tot_Val += r("Balance") - _15days_SunVal
                                        _Tot_Val += r("Balance") - _15days_SunVal
                                    End If
                                Else
                                    If dtNew.Rows(0)("DrAmt") <= r("Balance") Then
                                        rptstk.Fields("15 to 30", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _30days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _30days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("15 to 30", r("Balance"), False, 0, "Sub.Tot.")
                                        _30days_SunVal = r("Balance")
                                        _30days_TotVal += r("Balance")
                                        Tot_Val += r("Balance")
                                        _Tot_Val += r("Balance")
                                    End If
                                End If
                            ElseIf t = 2 Then
                                ' Same rule as the 15-to-30 bucket, with both earlier buckets
                                ' subtracted. Take a balance of 1000 with 400 and 300 already
                                ' placed and 500 debits in this window: 1000-500-400-300 is -200,
                                ' so the bucket gets 1000-400-300 = 300.
                                If _Tot_Val > 0 Then
                                    If (r("Balance") - dtNew.Rows(0)("DrAmt") - _15days_SunVal - _30days_SunVal) > 0 Then
                                        rptstk.Fields("30 to 45", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _45days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _45days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("30 to 45", r("Balance") - _15days_SunVal - _30days_SunVal, False, 0, "Sub.Tot.")
                                        _45days_SunVal = r("Balance") - _15days_SunVal - _30days_SunVal
                                        _45days_TotVal += r("Balance") - _15days_SunVal - _30days_SunVal
                                        Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal
                                        _Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal
                                    End If
                                Else
                                    If dtNew.Rows(0)("DrAmt") <= r("Balance") Then
                                        rptstk.Fields("30 to 45", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _45days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _45days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("30 to 45", r("Balance"), False, 0, "Sub.Tot.")
                                        _45days_SunVal = r("Balance")
                                        _45days_TotVal += r("Balance")
                                        Tot_Val += r("Balance")
                                        _Tot_Val += r("Balance")
                                    End If
                                End If
                            ElseIf t = 3 Then
                                ' Same remaining-balance rule, now subtracting the 15 Days, 15 to
                                ' 30 and 30 to 45 amounts already placed for this party.
                                If _Tot_Val > 0 Then
                                    If (r("Balance") - dtNew.Rows(0)("DrAmt") - _15days_SunVal - _30days_SunVal - _45days_SunVal) > 0 Then
                                        rptstk.Fields("45 to 60", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _60days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _60days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("45 to 60", r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal, False, 0, "Sub.Tot.")
                                        _60days_SunVal = r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal
                                        _60days_TotVal += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal
                                        Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal
                                        _Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal
                                    End If
                                Else
                                    If dtNew.Rows(0)("DrAmt") <= r("Balance") Then
                                        rptstk.Fields("45 to 60", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _60days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _60days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("45 to 60", r("Balance"), False, 0, "Sub.Tot.")
                                        _60days_SunVal = r("Balance")
                                        _60days_TotVal += r("Balance")
                                        Tot_Val += r("Balance")
                                        _Tot_Val += r("Balance")
                                    End If
                                End If
                            ElseIf t = 4 Then
                                ' Same rule, subtracting the four newer buckets. If the window's
                                ' debits fit under what is left, they are placed whole; otherwise
                                ' the rest of the balance is placed.
                                If _Tot_Val > 0 Then
                                    If (r("Balance") - dtNew.Rows(0)("DrAmt") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal) > 0 Then
                                        rptstk.Fields("60 to 90", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _90days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _90days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("60 to 90", r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal, False, 0, "Sub.Tot.")
                                        _90days_SunVal = r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal
                                        _90days_TotVal += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal
                                        Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal
                                        _Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal
                                    End If
                                Else
                                    If dtNew.Rows(0)("DrAmt") <= r("Balance") Then
                                        rptstk.Fields("60 to 90", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _90days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _90days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("60 to 90", r("Balance"), False, 0, "Sub.Tot.")
                                        _90days_SunVal = r("Balance")
                                        _90days_TotVal += r("Balance")
                                        Tot_Val += r("Balance")
                                        _Tot_Val += r("Balance")
                                    End If
                                End If
                            ElseIf t = 5 Then
                                ' Same rule, subtracting the five newer buckets before it compares
                                ' the window's debits with what is left of the balance.
                                If _Tot_Val > 0 Then
                                    If (r("Balance") - dtNew.Rows(0)("DrAmt") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal) > 0 Then
                                        rptstk.Fields("90 to 120", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _120days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _120days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("90 to 120", r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal, False, 0, "Sub.Tot.")
                                        _120days_SunVal = r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal
                                        _120days_TotVal += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal
                                        Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal
                                        _Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal
                                    End If
                                Else
                                    If dtNew.Rows(0)("DrAmt") <= r("Balance") Then
                                        rptstk.Fields("90 to 120", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _120days_SunVal = dtNew.Rows(0)("DrAmt")
                                        _120days_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("90 to 120", r("Balance"), False, 0, "Sub.Tot.")
                                        _120days_SunVal = r("Balance")
                                        _120days_TotVal += r("Balance")
                                        Tot_Val += r("Balance")
                                        _Tot_Val += r("Balance")
                                    End If
                                End If
                            ElseIf t = 6 Then
                                ' The last bucket subtracts all six newer amounts. When that rule
                                ' applies and the window's debits exceed what is left, it places
                                ' only the remaining balance.
                                If _Tot_Val > 0 Then
                                    If (r("Balance") - dtNew.Rows(0)("DrAmt") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal - _120days_SunVal) > 0 Then
                                        rptstk.Fields("Above 120", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _above120Day_SunVal = dtNew.Rows(0)("DrAmt")
                                        _above120Day_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("Above 120", r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal - _120days_SunVal, False, 0, "Sub.Tot.")
                                        _above120Day_SunVal = r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal - _120days_SunVal
                                        _above120Day_TotVal += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal - _120days_SunVal
                                        Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal - _120days_SunVal
                                        _Tot_Val += r("Balance") - _15days_SunVal - _30days_SunVal - _45days_SunVal - _60days_SunVal - _90days_SunVal - _120days_SunVal
                                    End If
                                Else
                                    If dtNew.Rows(0)("DrAmt") <= r("Balance") Then
                                        rptstk.Fields("Above 120", dtNew.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        _above120Day_SunVal = dtNew.Rows(0)("DrAmt")
                                        _above120Day_TotVal += dtNew.Rows(0)("DrAmt")
                                        Tot_Val += dtNew.Rows(0)("DrAmt")
                                        _Tot_Val += dtNew.Rows(0)("DrAmt")
                                    Else
                                        rptstk.Fields("Above 120", r("Balance"), False, 0, "Sub.Tot.")
                                        _above120Day_SunVal = r("Balance")
                                        _above120Day_TotVal += r("Balance")
                                        Tot_Val += r("Balance")
                                        _Tot_Val += r("Balance")
                                    End If
                                End If

                            End If
                            ' Exact equality ends the loop. With a balance of 1000 and 400 plus
                            ' 600 placed at t=0 and t=1, the older buckets keep their zeros and no
                            ' more queries run for this party.
                            If _Tot_Val = r("Balance") Then Exit Do
                        End If
                        t += 1
                    Loop While t <= 6

                Next

                ' Adds one total row labelled "Total." that carries the per-bucket sums and the
                ' summed balance. The Code column is left unset in this row.
                rptstk.InsertRow()
                rptstk.Fields("Party", "Total.", True, 0, "Sub.Tot.")
                rptstk.Fields("15 Days", _15days_TotVal, True, 0, "Sub.Tot.")
                rptstk.Fields("15 to 30", _30days_TotVal, True, 0, "Sub.Tot.")
                rptstk.Fields("30 to 45", _45days_TotVal, True, 0, "Sub.Tot.")
                rptstk.Fields("45 to 60", _60days_TotVal, True, 0, "Sub.Tot.")
                rptstk.Fields("60 to 90", _90days_TotVal, True, 0, "Sub.Tot.")
                rptstk.Fields("90 to 120", _120days_TotVal, True, 0, "Sub.Tot.")
                rptstk.Fields("Above 120", _above120Day_TotVal, True, 0, "Sub.Tot.")
                rptstk.Fields("Balance", _BLTotVal, True, 0, "Sub.Tot.")
                pBar.ResetText()
                rptstk.cRptCaption = "Agening Report"
                ' The second caption shows the From and To dates as dd-MM-yyyy, the same format
                ' the text boxes use.
                rptstk.cRptCaption2 = "Agening Report between 15 days, For " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " and " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")
                ' The report opens under the same MDI parent that LoadMe assigned to this form.
                rptstk.ShowReport(Me.MdiParent, 0, True, False)

            Else
                MessageBox.Show("No record are found.", "GARRETRA Message") : Exit Sub
            End If

        Catch ex As Exception
            ' Any failure while querying or building the report is shown under the caption
            ' "LoadReport". Part of the report may already have been filled when this happens.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
            ' Runs on every exit, including the early Exit Sub when no rows are found, and
            ' releases the summary table.
            dt.Clear() : dt.Dispose()
        End Try
    End Sub

End Class
