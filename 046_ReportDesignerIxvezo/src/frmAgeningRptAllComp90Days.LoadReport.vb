' Builds an aging report of party balances from one or more yearly databases and shows it through
' SlReport. LoadReport picks database names from the entered years and checks that each exists
' with SHOW DATABASES. It then joins per-database sums with UNION ALL into one query, which
' returns one row per party whose balance is not zero. For each party it shows, it runs six more
' queries, one per day window counted back from the To date. It spreads the party's balance over
' the bucket columns by placing the smaller of each window's movement and the amount not yet
' placed. Per-party subtotals and report-wide totals feed a closing total row; the balance-sign
' options decide which parties appear and whether debit or credit movements fill the buckets.
Imports MIVOTOR
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class frmAgeningRptAllComp90Days
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TableName is the transaction table found inside each yearly database. MasterTable is joined
    ''' without a database prefix, so it is read from the connection's current database. Every
    ''' failure, from unreadable date text to SQL errors, ends in the Catch as a message box, and no
    ''' report is shown.
    ''' </summary>
    Private Sub LoadReport(ByVal TableName As String, Optional ByVal MasterTable As String = "accountmaster")
        Dim DbNameArray() As String
        Dim sSql As String = ""
        Dim sSQLDB As String = ""
        Dim dtData As New DataTable

        ' Val returns 0 for text that is not a number. An empty first day box therefore gives
        ' headers such as "Below 0", and window 0 then covers only the To date itself.
        Dim DiffDay As Integer = Val(TXT_DAY1.Text)
        Dim WhereCond As String = ""
        Dim dtDB As New DataTable
        Dim dtCompare As New DataTable
        ' Counts database checks and is never reset; both the main loop and every window query add
        ' to it. It is compared with dtDB.Rows.Count - 1. dtDB is never filled, so that value is
        ' -1, and every included database branch is followed by UNION ALL, which is trimmed after
        ' the loop.
        Dim i_chkLoop As Integer = -1

        Dim iDbdiffFromDate As Integer = 0
        Dim iDbdiffToDate As Integer = 0

        Try
            ' CDate reads the text using the current culture. Text it cannot read throws, and the
            ' Catch shows the message. Only the years are used here to choose databases; the full
            ' dates filter rows later.
            iDbdiffFromDate = CDate(txtFromDate.Text).Year
            iDbdiffToDate = CDate(txtToDate.Text).Year
            ' When both dates fall in the same or in adjacent calendar years, only one database is
            ' read. Its name is "garretra" plus the text of _GolbalDate with its dashes removed, so
            ' here the entered dates do not choose the database.
            If (iDbdiffFromDate = iDbdiffToDate OrElse iDbdiffFromDate = iDbdiffToDate - 1) Then
                ReDim Preserve DbNameArray(0)
                DbNameArray(0) = "garretra" & _GolbalDate.ToString.Replace("-", "")
            ElseIf iDbdiffFromDate < iDbdiffToDate Then
                Dim iAddLessDb As Integer = 0
                ' A To date from April onward adds the year that starts in its own calendar year.
                ' For example, From in 2019 and To in June 2022 give 2022 + 1 - 2019 = 4 names,
                ' garretra20192020 to garretra20222023. To in February 2022 gives 3 names, ending at
                ' garretra20212022.
                If (CDate(txtToDate.Text).Month > 3) Then
                    iAddLessDb = 1
                End If
                Dim iTotalDbCreate As Integer = iDbdiffToDate + iAddLessDb - iDbdiffFromDate
                Dim DbYear = iDbdiffFromDate
                ' ReDim Preserve on an array that has not been set yet just allocates it, with
                ' indexes 0 to iTotalDbCreate - 1.
                ReDim Preserve DbNameArray(iTotalDbCreate - 1)
                For i = 0 To iTotalDbCreate - 1
                    DbNameArray(i) = "garretra" & DbYear & (DbYear + 1)
                    DbYear = DbYear + 1
                Next
            End If

            sSql = ""
            ' Used as the HAVING filter of the main query and inside every window branch. In the
            ' window queries it tests that branch's abs() Balance, so a database whose window
            ' movement nets to zero adds no row.
            WhereCond = "(balance<>0)"

            'set sql of database transactions, looping for databases selected by Date
            sSql += "select AcName, trnasid, accode, " & _
                    " sum(DrAmt) DrAmt, sum(CrAmt) CrAmt, " & _
                    " PhoneNo  , AcEMAIL, CityName, " & _
                    "  sum(balance) Balance " & _
                    " FROM  ( "
            ' A From year later than the To year matches neither branch above, so DbNameArray
            ' stays unset; reading its Length then throws, and the Catch reports the error.
            For iDb As Integer = 0 To DbNameArray.Length - 1
                dtCompare = New DataTable
                ' Returns one row only when a database with that exact name exists, so a year
                ' range may reach past the yearly databases that are present without failing.
                sSQLDB = " SHOW DATABASES LIKE '" & DbNameArray(iDb) & "' "
                Using adpDB As New MySqlDataAdapter(sSQLDB, Conn)
                    adpDB.Fill(dtCompare)
                End Using

                ' Counted before the existence test, so skipped databases also raise it; the UNION
                ' ALL test below only ever compares it with -1.
                i_chkLoop += 1

                ' A skipped database adds no branch. If none of the names exist, nothing sits
                ' between "FROM (" and ") AgnRpt", the server rejects the statement, and the error
                ' reaches the Catch.
                If dtCompare.Rows.Count = 0 Then Continue For

                ' Each branch sums one database's rows per party; the outer query then adds those
                ' partial sums across years.
                sSql += " select b.AcName, b.trnasid, b.accode, "
                ' DrAmt and CrAmt are made non-negative by abs, while Balance keeps its sign as
                ' debit sum minus credit sum. PhoneNo joins mobile and AcPhone with a comma and
                ' uses empty text for nulls, so a party with neither number shows a lone comma.
                sSql += " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, " & _
                        "CONCAT(ifnull(b.`mobile`,''),',' , ifnull(b.`AcPhone`,'')) as PhoneNo  , " & _
                        "ifnull(b.`AcEMAIL`,'') as AcEMAIL, " & _
                        "ifnull(d.`CityName`,'') as CityName,  "

                ' The date range is inclusive at both ends. strAccount, strComp and strAcGrpType
                ' are placed right after IN as they stand, so each must carry its own
                ' parenthesized list; an empty string drops that filter.
                sSql += " sum(a.dramount) - sum(a.cramount) Balance " & _
                        " from " & DbNameArray(iDb) & "." & TableName & " a " & _
                        " left join " & MasterTable & " b on a.`AcTrnasID` = b.`TrnasID` " & _
                        " left join " & DbNameArray(iDb) & ".companymaster c on a.`CompanyID` = c.trnasid " & _
                        " left join " & DbNameArray(iDb) & ".citymaster d on b.`CityCode` = d.trnasid " & _
                        " where (a.acdate between '" & CDate(txtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy/MM/dd") & "') " & _
                        IIf(strAccount <> "", " and (b.trnasid in " & strAccount & ") ", "") & _
                        IIf(strComp <> "", " and (c.trnasid in " & strComp & ")", "") & _
                        IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "")
                ' Databases after the first in the array only accept rows whose menutype is not
                ' -1. Under SQL rules a NULL menutype also fails this test and is left out.
                If DbNameArray(iDb) <> DbNameArray(0) Then sSql += " AND a.menutype <> -1 "
                ' Grouping is by the master-table id. Transaction rows with no matching master row
                ' fall into a single group with null party fields.
                sSql += " group by b.trnasid  "

                If i_chkLoop <> dtDB.Rows.Count - 1 Then sSql += " UNION ALL "
            Next
            ' " UNION ALL " is 11 characters, so the substring cuts exactly the final separator
            ' that the loop always leaves.
            If sSql.EndsWith(" UNION ALL ") Then
                sSql = sSql.Substring(0, sSql.Length - 11)
            End If

            ' The outer GROUP BY merges one party's rows from different years. HAVING then drops
            ' parties whose balance nets to zero over all of them, for example 300 debit in one
            ' year and 300 credit in the next.
            sSql += " ) AgnRpt " & _
                    " GROUP BY AcName, trnasid, accode " & _
                    " having " & WhereCond & "   ORDER BY AcName "

            ' MySqlDataAdapter.Fill opens Conn if it is closed and returns it to its earlier state
            ' afterwards.
            Using adp1 As New MySqlDataAdapter(sSql, Conn)
                adp1.Fill(dtData)
            End Using
            ' No rows means no party has a nonzero balance in range, and only the message box is
            ' shown.
            If dtData.Rows.Count > 0 Then
                Dim Report As New SlReport(dtname, iCompanyid, Conn)

                'Initialize Variables for Totals
                Dim GrandTotal As Double = 0
                ' Total1, Total2, Total4, Total5 and Total6 collect each bucket's placed amounts
                ' over all parties and feed the total row. Total3 is kept for window 2, and Total7
                ' adds up every placed amount.
                Dim Total1 As Double = 0
                Dim Total2 As Double = 0
                Dim Total3 As Double = 0
                Dim Total4 As Double = 0
                Dim Total5 As Double = 0
                Dim Total6 As Double = 0
                Dim Total7 As Double = 0

                'Fetching Data from Database for Past Days
                Dim dtPastDays As New DataTable

                ' The day counts are negated so that AddDays moves back from the To date: "30"
                ' gives -30, and 31 March minus 30 days is 1 March.
                Dim iDiff1 As Integer = Val(TXT_DAY1.Text) * (-1)
                Dim iDiff2 As Integer = Val(TXT_DAY2.Text) * (-1)
                Dim iDiff3 As Integer = Val(TXT_DAY3.Text) * (-1)
                Dim iDiff4 As Integer = Val(TXT_DAY4.Text) * (-1)

                ' With day boxes 30, 60, 90 and 120 the headers read "Below 30", "30 to 60",
                ' "Below 60", "Above 60", "60 to 90", "90 to 120" and "Above 120". Each header
                ' string is both the column key and the caption, and every Fields call for that
                ' bucket uses it again.
                Dim Col1Head As String = "Below " & Math.Abs(DiffDay).ToString
                Dim Col2Head As String = Math.Abs(DiffDay).ToString & " to " & Math.Abs(iDiff2).ToString
                Dim Col3Head As String = "Below " & Math.Abs(iDiff2).ToString
                Dim Col4Head As String = "Above " & Math.Abs(iDiff2).ToString
                Dim Col5Head As String = Math.Abs(iDiff2).ToString & " to " & Math.Abs(iDiff3).ToString
                Dim Col6Head As String = Math.Abs(iDiff3).ToString & " to " & Math.Abs(iDiff4).ToString
                Dim Col7Head As String = "Above " & Math.Abs(iDiff4).ToString

                ' Column order here is the printed order: party data, the signed balance, the
                ' seven day columns, then contact details.
                Report.AddColumn("Party", "Party", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn("Code", "Code", "C", 10, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn(Col1Head, Col1Head, "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn(Col2Head, Col2Head, "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' The "Below" and "Above" summary columns differ from the other numeric columns
                ' only in the sixth argument, which is False here.
                Report.AddColumn(Col3Head, Col3Head, "N", 12, "########" & coDecimalFormat, False, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn(Col4Head, Col4Head, "N", 12, "########" & coDecimalFormat, False, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn(Col5Head, Col5Head, "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn(Col6Head, Col6Head, "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn(Col7Head, Col7Head, "N", 12, "########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn("CityName", "CityName", "C", 50, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn("PhoneNo", "PhoneNo", "C", 50, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Report.AddColumn("Email", "Email", "C", 50, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                ' The bar steps only for parties that are shown, so it can stop short of Maximum
                ' when the sign filter skips rows; PerformStep never goes past Maximum.
                pBar.Visible = True
                pBar.Minimum = 1
                pBar.Maximum = dtData.Rows.Count
                pBar.Value = 1
                pBar.Step = 1

                For Each Row As DataRow In dtData.Rows
                    'Party Level Grand Total Calcution for Past Days
                    Dim flg As Boolean = True
                    ' With "greater than zero" only debit balances pass, and with "smaller than
                    ' zero" only credit balances pass. When neither option is checked, flg stays
                    ' True and every nonzero balance is listed.
                    If rbGreaterZero.Checked = True Then
                        flg = (Row("balance") > 0)
                    ElseIf rdSmallerZero.Checked = True Then
                        flg = (Row("balance") < 0)
                    End If
                    ' Zero balances are already removed by the query's HAVING; this test also
                    ' applies the sign option.
                    If (Row("Balance") <> 0) AndAlso flg = True Then
                        pBar.PerformStep()
                        Report.InsertRow()
                        Report.Fields("Party", Row("AcName"), False, 0, "Sub.Tot.")
                        Report.Fields("Code", Row("AcCode"), False, 0, "Sub.Tot.")
                        ' In the credit mode the balance is negated for display, so -500 prints as
                        ' 500; the bucket amounts below follow the same positive sign.
                        Report.Fields("Balance", IIf(rdSmallerZero.Checked = True, (-1), (1)) * Row("Balance"), False, 0, "Sub.Tot.")
                        Report.Fields("CityName", Row("CityName"), False, 0, "Sub.Tot.")
                        Report.Fields("PhoneNo", Row("PhoneNo"), False, 0, "Sub.Tot.")
                        Report.Fields("Email", Row("AcEmail"), False, 0, "Sub.Tot.")

                        ' Every bucket starts at zero, so a window whose query returns no row
                        ' still shows 0 instead of an empty cell.
                        Report.Fields(Col1Head, CDec("0"), False, 0, "Sub.Tot.")
                        Report.Fields(Col2Head, CDec("0"), False, 0, "Sub.Tot.")
                        Report.Fields(Col3Head, CDec("0"), False, 0, "Sub.Tot.")
                        Report.Fields(Col4Head, CDec("0"), False, 0, "Sub.Tot.")
                        Report.Fields(Col5Head, CDec("0"), False, 0, "Sub.Tot.")
                        Report.Fields(Col6Head, CDec("0"), False, 0, "Sub.Tot.")
                        Report.Fields(Col7Head, CDec("0"), False, 0, "Sub.Tot.")

                        ' The grand total adds the displayed balance, so in the credit mode it is
                        ' a sum of positive figures.
                        GrandTotal = GrandTotal + (IIf(rdSmallerZero.Checked = True, (-1), (1)) * Row("Balance"))

                        'Sub_Level Grand Total Calcution for Past Days
                        Dim SubTotal1 As Double = 0
                        ' SubTotal1 to SubTotal6 hold the amount placed by windows 0 to 5.
                        ' SubTotal7 sums the absolute amounts placed by windows 0 and 1. SubTotal8
                        ' is a running sum that window 2 checks to see whether anything was placed
                        ' earlier. All of them restart for each party.
                        Dim SubTotal2 As Double = 0
                        Dim SubTotal3 As Double = 0
                        Dim SubTotal4 As Double = 0
                        Dim SubTotal5 As Double = 0
                        Dim SubTotal6 As Double = 0
                        Dim SubTotal7 As Double = 0
                        Dim SubTotal8 As Double = 0

                        ' Window 0 is the last D1 days up to the To date, window 1 runs from D2
                        ' back to D1, and window 2 is everything before D2. Windows 3 and 4 cover
                        ' D2 to D3 and D3 to D4, and window 5 is everything before D4.
                        For subC As Integer = 0 To 5

                            ' Clearing first means Rows(0) below always belongs to the current
                            ' window, not to a row left by the previous one.
                            dtPastDays.Clear()

                            sSql = ""

                            ' Same year-by-year union shape as the main query, but limited to one
                            ' party and one date window, and without contact columns.
                            sSql += "Select AcName, trnasid, accode, " & _
                                    " sum(DrAmt) DrAmt, sum(CrAmt) CrAmt, " & _
                                    " sum(balance) Balance " & _
                                    " FROM  ( "

                            ' Existence is checked again for every window of every party. With 3
                            ' databases and 100 parties that makes 1,800 SHOW DATABASES calls plus
                            ' 600 window queries.
                            For i_chkLoopsub As Integer = 0 To DbNameArray.Length - 1
                                dtCompare = New DataTable
                                sSQLDB = " SHOW DATABASES Like '" & DbNameArray(i_chkLoopsub) & "' "
                                Using adpDB As New MySqlDataAdapter(sSQLDB, Conn)
                                    adpDB.Fill(dtCompare)
                                End Using

                                ' Keeps rising across windows and parties; like the main loop, the
                                ' UNION ALL test below compares it only with -1.
                                i_chkLoop += 1

                                If dtCompare.Rows.Count = 0 Then Continue For

                                sSql += " select b.AcName, b.trnasid, b.accode, "
                                sSql += " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, "

                                ' Balance is taken as an absolute value here, so the HAVING test
                                ' only removes branches whose debits and credits cancel exactly.
                                ' Those branches drop their DrAmt and CrAmt as well.
                                sSql += " abs(sum(a.dramount) - sum(a.cramount)) Balance " & _
                                        " from " & DbNameArray(i_chkLoopsub) & "." & TableName & " a " & _
                                        " left join " & MasterTable & " b on a.AcTrnasID = b.TrnasID " & _
                                        " left join " & DbNameArray(i_chkLoopsub) & ".companymaster c on a.CompanyID = c.trnasid " & _
                                        " where "

                                ' Example with a To date of 31 March 2023 and D1 = 30: window 0
                                ' runs from 1 March to 31 March, both days included.
                                If subC = 0 Then
                                    sSql += " (a.acdate between '" & CDate(CDate(txtToDate.Text).AddDays(iDiff1)).ToString("yyyy/MM/dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy/MM/dd") & "') "
                                ElseIf subC = 1 Then
                                    ' With D2 = 60, window 1 runs from 30 January up to, but not
                                    ' including, 1 March, so no day falls into two windows.
                                    sSql += " (a.acdate >= '" & CDate(CDate(txtToDate.Text).AddDays(iDiff2)).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(iDiff1)).ToString("yyyy/MM/dd") & "') "
                                ElseIf subC = 2 Then
                                    ' Window 2 has no lower bound and ignores the From date. It
                                    ' takes every earlier transaction in the listed databases, so
                                    ' it overlaps windows 3, 4 and 5.
                                    sSql += " (a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(iDiff2)).ToString("yyyy/MM/dd") & "') "
                                ElseIf subC = 3 Then
                                    ' With D3 = 90 this is 31 December 2022 up to, but not
                                    ' including, 30 January 2023.
                                    sSql += " (a.acdate >= '" & CDate(CDate(txtToDate.Text).AddDays(iDiff3)).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(iDiff2)).ToString("yyyy/MM/dd") & "') "
                                ElseIf subC = 4 Then
                                    ' With D4 = 120 this is 1 December 2022 up to, but not
                                    ' including, 31 December 2022.
                                    sSql += " (a.acdate >= '" & CDate(CDate(txtToDate.Text).AddDays(iDiff4)).ToString("yyyy/MM/dd") & "' and a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(iDiff3)).ToString("yyyy/MM/dd") & "') "
                                ElseIf subC = 5 Then
                                    ' Like window 2, this is open-ended and holds all history
                                    ' before To minus D4.
                                    sSql += " (a.acdate < '" & CDate(CDate(txtToDate.Text).AddDays(iDiff4)).ToString("yyyy/MM/dd") & "') "
                                End If

                                ' The party is fixed by the bound parameter, so the strAccount
                                ' list is not needed here; company and account-group filters still
                                ' apply.
                                sSql += " and (b.trnasid = @trnasid) " & _
                                        IIf(strComp <> "", " and (c.trnasid in " & strComp & ") ", "") & _
                                        IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "")
                                If DbNameArray(i_chkLoopsub) <> DbNameArray(0) Then sSql += " AND a.menutype <> -1 "
                                sSql += " group by b.trnasid " & _
                                        " having " & WhereCond & " "

                                If i_chkLoop <> dtDB.Rows.Count - 1 Then sSql += " UNION ALL "
                            Next
                            If sSql.EndsWith(" UNION ALL ") Then
                                sSql = sSql.Substring(0, sSql.Length - 11)
                            End If

                            sSql += " ) AgnRpt " & _
                                    " GROUP BY AcName, trnasid, accode " & _
                                    " ORDER BY AcName "

                            Using adp2 As New MySqlDataAdapter(sSql, Conn)
                                ' A single named parameter supplies every @trnasid in the union,
                                ' whatever the number of branches; the party id is passed as text.
                                adp2.SelectCommand.Parameters.AddWithValue("@trnasid", Row("trnasid").ToString)
                                adp2.Fill(dtPastDays)
                            End Using

                            'Validating Data Fetched
                            If dtPastDays.Rows.Count > 0 Then
                                'Sub Level Total Calculation

                                If rdSmallerZero.Checked Then
                                    ' In the credit mode the balance is negative, so buckets are
                                    ' filled from CrAmt, and -1 * Balance is the positive amount
                                    ' to spread.
                                    If subC = 0 Then
                                        ' Places the smaller of the window's credits and the whole
                                        ' balance. With Balance -500 and CrAmt 300, bucket 1 gets
                                        ' 300; with CrAmt 700 it gets 500. When CrAmt is zero the
                                        ' test compares DrAmt instead.
                                        If IIf((Math.Abs(Row("Balance")) <> 0) And (dtPastDays.Rows(0).Item("CrAmt") > 0), Math.Abs(dtPastDays.Rows(0).Item("CrAmt")), Math.Abs(dtPastDays.Rows(0).Item("DrAmt"))) < Math.Abs(Row("Balance")) Then
                                            Report.Fields(Col1Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                            Total1 = Total1 + dtPastDays.Rows(0).Item("CrAmt")
                                            SubTotal1 = dtPastDays.Rows(0).Item("CrAmt")
                                            Total7 = Total7 + dtPastDays.Rows(0).Item("CrAmt")
                                            SubTotal8 = SubTotal8 + dtPastDays.Rows(0).Item("CrAmt")
                                        Else
                                            Report.Fields(Col1Head, (-1) * Row("Balance"), False, 0, "Sub.Tot.")
                                            SubTotal1 = (-1) * Row("Balance")
                                            Total1 = Total1 + ((-1) * Row("Balance"))
                                            Total7 = Total7 + ((-1) * Row("Balance"))
                                            SubTotal8 = SubTotal8 + ((-1) * Row("Balance"))
                                        End If

                                        ' Adds the absolute amount just placed, so the amount
                                        ' still unplaced is |Balance| - SubTotal7.
                                        SubTotal7 = SubTotal7 + (IIf(SubTotal1 > 0, 1, (-1)) * SubTotal1)

                                    ElseIf subC = 1 Then
                                        ' When the earlier window already placed the whole
                                        ' balance, for example 300 of a -300 balance, this window
                                        ' and the summary writes that follow it are skipped.
                                        If Math.Abs(Row("Balance")) - SubTotal7 = 0 Then Continue For
                                        ' Continuing the example, 200 is still open. CrAmt 150
                                        ' fits and is placed, while CrAmt 250 does not, so the
                                        ' remaining 200 is placed instead.
                                        If dtPastDays.Rows(0).Item("CrAmt") < Math.Abs(Row("Balance")) - SubTotal7 Then
                                            Report.Fields(Col2Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                            Total2 = Total2 + dtPastDays.Rows(0).Item("CrAmt")
                                            SubTotal2 = dtPastDays.Rows(0).Item("CrAmt")
                                            Total7 = Total7 + dtPastDays.Rows(0).Item("CrAmt")
                                            SubTotal8 = SubTotal8 + dtPastDays.Rows(0).Item("CrAmt")
                                        Else
                                            ' A window with no credits places nothing, and
                                            ' SubTotal2 stays 0.
                                            If Math.Abs(dtPastDays.Rows(0).Item("CrAmt")) <> 0 Then

                                                If SubTotal1 > 0 Then
                                                    Report.Fields(Col2Head, ((-1) * Row("Balance")) - SubTotal7, False, 0, "Sub.Tot.")
                                                    SubTotal2 = ((-1) * Row("Balance")) - SubTotal7
                                                    Total2 = Total2 + (((-1) * Row("Balance")) - SubTotal7)
                                                    Total7 = Total7 + (((-1) * Row("Balance")) - SubTotal7)
                                                    SubTotal8 = SubTotal8 + ((-1) * Row("Balance"))
                                                Else
                                                    Report.Fields(Col2Head, ((-1) * Row("Balance")) + SubTotal7, False, 0, "Sub.Tot.")
                                                    SubTotal2 = ((-1) * Row("Balance")) + SubTotal7
                                                    Total2 = Total2 + (((-1) * Row("Balance")) + SubTotal7)
                                                    Total7 = Total7 + (((-1) * Row("Balance")) + SubTotal7)
                                                    SubTotal8 = SubTotal8 + ((-1) * Row("Balance"))
                                                End If

                                            End If
                                        End If

                                        ' After this step SubTotal7 holds what the first two
                                        ' windows placed, 300 + 200 = 500 in the example.
                                        SubTotal7 = SubTotal7 + (IIf(SubTotal2 > 0, 1, (-1)) * SubTotal2)

                                    ElseIf subC = 2 Then

                                        ' SubTotal8 is nonzero when windows 0 or 1 placed
                                        ' something. The branches set SubTotal3, Total3 and the
                                        ' two summary columns; the writes after the branches then
                                        ' set those columns again.
                                        If SubTotal8 <> 0 Then
                                            If Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("CrAmt") - SubTotal1 - SubTotal2 > 0 Then
                                                If Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 > dtPastDays.Rows(0).Item("CrAmt") Then
                                                    Report.Fields(Col4Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                                    Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                    SubTotal3 = dtPastDays.Rows(0).Item("CrAmt")
                                                    Total3 = Total3 + dtPastDays.Rows(0).Item("CrAmt")
                                                Else
                                                    Report.Fields(Col4Head, Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("CrAmt") - SubTotal1 - SubTotal2, False, 0, "Sub.Tot.")
                                                    Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                    SubTotal3 = Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("CrAmt") - SubTotal1 - SubTotal2
                                                    Total3 = Total3 + (Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("CrAmt") - SubTotal1 - SubTotal2)
                                                End If
                                            Else
                                                Report.Fields(Col4Head, Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2, False, 0, "Sub.Tot.")
                                                Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                SubTotal3 = Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2
                                                Total3 = Total3 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2)
                                            End If
                                        Else
                                            If dtPastDays.Rows(0).Item("DrAmt") <= Math.Abs(Row("Balance")) Then
                                                Report.Fields(Col4Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                                Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                SubTotal3 = dtPastDays.Rows(0).Item("CrAmt")
                                                Total3 = Total3 + dtPastDays.Rows(0).Item("CrAmt")
                                            End If
                                        End If

                                    ElseIf subC = 3 Then

                                        ' The open remainder is |Balance| - SubTotal1 - SubTotal2,
                                        ' and window 3 takes the smaller of it and the window's
                                        ' credits. With Balance -500, 300 and 150 already placed,
                                        ' 50 is open: CrAmt 80 gives 50 and CrAmt 30 gives 30.
                                        If Math.Abs(Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2) > 0 Then
                                            If Math.Abs(Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2) > Math.Abs(dtPastDays.Rows(0).Item("CrAmt")) Then
                                                Report.Fields(Col5Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                                SubTotal4 = dtPastDays.Rows(0).Item("CrAmt")
                                                Total4 = Total4 + dtPastDays.Rows(0).Item("CrAmt")
                                                Total7 = Total7 + dtPastDays.Rows(0).Item("CrAmt")
                                                SubTotal8 = SubTotal8 + dtPastDays.Rows(0).Item("CrAmt")
                                            Else
                                                Report.Fields(Col5Head, Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2, False, 0, "Sub.Tot.")
                                                SubTotal4 = Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2
                                                Total4 = Total4 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2)
                                                Total7 = Total7 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2)
                                                SubTotal8 = SubTotal8 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2)
                                            End If
                                        Else
                                            If Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 <> 0 Then
                                                If dtPastDays.Rows(0).Item("CrAmt") <= Math.Abs(Row("Balance")) Then
                                                    Report.Fields(Col5Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                                    Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                    SubTotal4 = dtPastDays.Rows(0).Item("CrAmt")
                                                    Total4 = Total4 + dtPastDays.Rows(0).Item("CrAmt")
                                                    Total7 = Total7 + dtPastDays.Rows(0).Item("CrAmt")
                                                    SubTotal8 = SubTotal8 + dtPastDays.Rows(0).Item("CrAmt")
                                                End If
                                            End If
                                        End If

                                    ElseIf subC = 4 Then

                                        ' Subtracts window 3's amount as well. A positive
                                        ' remainder is capped by this window's credits; otherwise
                                        ' the remainder is written as it stands.
                                        If Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 > 0 Then
                                            If Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 > dtPastDays.Rows(0).Item("CrAmt") Then
                                                Report.Fields(Col6Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                                SubTotal5 = dtPastDays.Rows(0).Item("CrAmt")
                                                Total5 = Total5 + dtPastDays.Rows(0).Item("CrAmt")
                                                Total7 = Total7 + dtPastDays.Rows(0).Item("CrAmt")
                                                SubTotal8 = SubTotal8 + dtPastDays.Rows(0).Item("CrAmt")
                                            Else
                                                Report.Fields(Col6Head, Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4, False, 0, "Sub.Tot.")
                                                SubTotal5 = Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4
                                                Total5 = Total5 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4)
                                                Total7 = Total7 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4)
                                                SubTotal8 = SubTotal8 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4)
                                            End If
                                        Else
                                            Report.Fields(Col6Head, Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4, False, 0, "Sub.Tot.")
                                            SubTotal5 = Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4
                                            Total5 = Total5 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4)
                                            Total7 = Total7 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4)
                                            SubTotal8 = SubTotal8 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4)
                                        End If

                                    ElseIf subC = 5 Then

                                        ' Last window, with all four earlier buckets subtracted.
                                        ' In this mode only negative balances get this far, so -1
                                        ' * Balance in the fallback equals |Balance|.
                                        If Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5 > 0 Then
                                            If Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5 > dtPastDays.Rows(0).Item("CrAmt") Then
                                                Report.Fields(Col7Head, dtPastDays.Rows(0).Item("CrAmt"), False, 0, "Sub.Tot.")
                                                SubTotal6 = dtPastDays.Rows(0).Item("CrAmt")
                                                Total6 = Total6 + dtPastDays.Rows(0).Item("CrAmt")
                                                Total7 = Total7 + dtPastDays.Rows(0).Item("CrAmt")
                                                SubTotal8 = SubTotal8 + dtPastDays.Rows(0).Item("CrAmt")
                                            Else
                                                Report.Fields(Col7Head, Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5, False, 0, "Sub.Tot.")
                                                SubTotal6 = Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5
                                                Total6 = Total6 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                                Total7 = Total7 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                                SubTotal8 = SubTotal8 + (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                            End If
                                        Else
                                            Report.Fields(Col7Head, ((-1) * Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5, False, 0, "Sub.Tot.")
                                            SubTotal6 = ((-1) * Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5
                                            Total6 = Total6 + (((-1) * Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                            Total7 = Total7 + (((-1) * Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                            SubTotal8 = SubTotal8 + (((-1) * Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                        End If
                                    End If

                                Else
                                    ' Debit mode, also used when neither sign option is checked.
                                    ' Buckets follow DrAmt, and the sign of the placed amount
                                    ' follows the balance's sign.
                                    If subC = 0 Then

                                        ' With Balance 800 and DrAmt 500, bucket 1 gets 500; with
                                        ' DrAmt 900 it gets the whole 800. If DrAmt is zero, CrAmt
                                        ' is compared instead.
                                        If IIf((Math.Abs(Row("Balance")) <> 0) And (dtPastDays.Rows(0).Item("DrAmt") > 0), Math.Abs(dtPastDays.Rows(0).Item("DrAmt")), Math.Abs(dtPastDays.Rows(0).Item("CrAmt"))) < Math.Abs(Row("Balance")) Then
                                            Report.Fields(Col1Head, IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                            Total1 = Total1 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                            SubTotal1 = IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt")
                                            Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                            SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                        Else
                                            Report.Fields(Col1Head, Row("Balance"), False, 0, "Sub.Tot.")
                                            SubTotal1 = Row("Balance")
                                            Total1 = Total1 + Row("Balance")
                                            Total7 = Total7 + Row("Balance")
                                            SubTotal8 = SubTotal8 + Row("Balance")
                                        End If

                                        SubTotal7 = SubTotal7 + (IIf(SubTotal1 > 0, 1, (-1)) * SubTotal1)

                                    ElseIf subC = 1 Then
                                        ' For a negative balance with debits in the window, the
                                        ' credits are used; otherwise the debits are. Continuing
                                        ' the example, 300 is open: DrAmt 200 places 200, and
                                        ' DrAmt 400 places the remaining 300.
                                        If IIf((Row("Balance") < 0) And (dtPastDays.Rows(0).Item("DrAmt") > 0), Math.Abs(dtPastDays.Rows(0).Item("CrAmt")), Math.Abs(dtPastDays.Rows(0).Item("DrAmt"))) < Math.Abs(Row("Balance")) - SubTotal7 Then
                                            Report.Fields(Col2Head, IIf(Row("Balance") >= 0, 1, (-1)) * IIf((Row("Balance") < 0) And (dtPastDays.Rows(0).Item("DrAmt") > 0), dtPastDays.Rows(0).Item("CrAmt"), dtPastDays.Rows(0).Item("DrAmt")), False, 0, "Sub.Tot.")
                                            Total2 = Total2 + (IIf(Row("Balance") >= 0, 1, (-1)) * IIf((Row("Balance") < 0) And (dtPastDays.Rows(0).Item("DrAmt") > 0), dtPastDays.Rows(0).Item("CrAmt"), dtPastDays.Rows(0).Item("DrAmt")))
                                            SubTotal2 = IIf(Row("Balance") >= 0, 1, (-1)) * IIf((Row("Balance") < 0) And (dtPastDays.Rows(0).Item("DrAmt") > 0), dtPastDays.Rows(0).Item("CrAmt"), dtPastDays.Rows(0).Item("DrAmt"))
                                            Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * IIf((Row("Balance") < 0) And (dtPastDays.Rows(0).Item("DrAmt") > 0), dtPastDays.Rows(0).Item("CrAmt"), dtPastDays.Rows(0).Item("DrAmt")))
                                            SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * IIf((Row("Balance") < 0) And (dtPastDays.Rows(0).Item("DrAmt") > 0), dtPastDays.Rows(0).Item("CrAmt"), dtPastDays.Rows(0).Item("DrAmt")))
                                        Else
                                            ' The remaining balance is written only when the
                                            ' window has debits; with none, SubTotal2 stays 0.
                                            If Math.Abs(dtPastDays.Rows(0).Item("DrAmt")) <> 0 Then
                                                If SubTotal1 > 0 Then
                                                    Report.Fields(Col2Head, Row("Balance") - SubTotal7, False, 0, "Sub.Tot.")
                                                    SubTotal2 = Row("Balance") - SubTotal7
                                                    Total2 = Total2 + (Row("Balance") - SubTotal7)
                                                    Total7 = Total7 + (Row("Balance") - SubTotal7)
                                                    SubTotal8 = SubTotal8 + Row("Balance")
                                                Else
                                                    Report.Fields(Col2Head, Row("Balance") + SubTotal7, False, 0, "Sub.Tot.")
                                                    SubTotal2 = Row("Balance") + SubTotal7
                                                    Total2 = Total2 + (Row("Balance") + SubTotal7)
                                                    Total7 = Total7 + (Row("Balance") + SubTotal7)
                                                    SubTotal8 = SubTotal8 + Row("Balance")
                                                End If
                                            End If
                                        End If

                                        SubTotal7 = SubTotal7 + (IIf(SubTotal2 > 0, 1, (-1)) * SubTotal2)

                                    ElseIf subC = 2 Then

                                        ' Same structure as the credit-mode window 2, built on
                                        ' DrAmt and the balance's sign. Its column writes are also
                                        ' set again by the two writes after the branches.
                                        If SubTotal8 <> 0 Then
                                            If Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("DrAmt") - SubTotal1 - SubTotal2 > 0 Then
                                                If Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 > dtPastDays.Rows(0).Item("DrAmt") Then
                                                    Report.Fields(Col4Head, IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                                    Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                    SubTotal3 = IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt")
                                                    Total3 = Total3 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                    Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                    SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                Else
                                                    Report.Fields(Col4Head, IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("DrAmt") - SubTotal1 - SubTotal2), False, 0, "Sub.Tot.")
                                                    Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                    SubTotal3 = IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("DrAmt") - SubTotal1 - SubTotal2)
                                                    Total3 = Total3 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("DrAmt") - SubTotal1 - SubTotal2))
                                                    Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("DrAmt") - SubTotal1 - SubTotal2))
                                                    SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - dtPastDays.Rows(0).Item("DrAmt") - SubTotal1 - SubTotal2))
                                                End If
                                            Else
                                                Report.Fields(Col4Head, IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2), False, 0, "Sub.Tot.")
                                                Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                SubTotal3 = IIf(Row("Balance") >= 0, 1, (-1)) * (Row("Balance") - SubTotal1 - SubTotal2)
                                                Total3 = Total3 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Row("Balance") - SubTotal1 - SubTotal2))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Row("Balance") - SubTotal1 - SubTotal2))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Row("Balance") - SubTotal1 - SubTotal2))
                                            End If
                                        Else
                                            If dtPastDays.Rows(0).Item("DrAmt") <= Math.Abs(Row("Balance")) Then
                                                Report.Fields(Col4Head, IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                                Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                SubTotal3 = IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt")
                                                Total3 = Total3 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                            End If
                                        End If

                                    ElseIf subC = 3 Then

                                        ' The remainder here uses the signed balance: 800 - 500 -
                                        ' 200 = 100. DrAmt 60 places 60 and DrAmt 150 places 100.
                                        If Math.Abs(Row("Balance") - SubTotal1 - SubTotal2) > 0 Then
                                            If Math.Abs(Row("Balance") - SubTotal1 - SubTotal2) > Math.Abs(dtPastDays.Rows(0).Item("DrAmt")) Then
                                                Report.Fields(Col5Head, IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                                SubTotal4 = IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt")
                                                Total4 = Total4 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                            Else
                                                Report.Fields(Col5Head, IIf(Row("Balance") >= 0, 1, (-1)) * Math.Abs(Row("Balance") - SubTotal1 - SubTotal2), False, 0, "Sub.Tot.")
                                                SubTotal4 = IIf(Row("Balance") >= 0, 1, (-1)) * Math.Abs(Row("Balance") - SubTotal1 - SubTotal2)
                                                Total4 = Total4 + (IIf(Row("Balance") >= 0, 1, (-1)) * Math.Abs(Row("Balance") - SubTotal1 - SubTotal2))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * Math.Abs(Row("Balance") - SubTotal1 - SubTotal2))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * Math.Abs(Row("Balance") - SubTotal1 - SubTotal2))
                                            End If
                                        Else
                                            If Row("Balance") - SubTotal1 - SubTotal2 <> 0 Then
                                                If dtPastDays.Rows(0).Item("DrAmt") <= Math.Abs(Row("Balance")) Then
                                                    Report.Fields(Col5Head, IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                                    Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                                    SubTotal4 = IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt")
                                                    Total4 = Total4 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                    Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                    SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                End If
                                            End If
                                        End If

                                    ElseIf subC = 4 Then

                                        ' A positive remainder is capped by this window's debits.
                                        ' A zero or negative remainder is written as it stands, so
                                        ' a bucket can show a negative figure when earlier windows
                                        ' placed more than the balance.
                                        If Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 > 0 Then
                                            If Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 > dtPastDays.Rows(0).Item("DrAmt") Then
                                                Report.Fields(Col6Head, IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                                SubTotal5 = IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt")
                                                Total5 = Total5 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                            Else
                                                Report.Fields(Col6Head, IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4), False, 0, "Sub.Tot.")
                                                SubTotal5 = IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4)
                                                Total5 = Total5 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4))
                                            End If
                                        Else
                                            Report.Fields(Col6Head, Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4, False, 0, "Sub.Tot.")
                                            SubTotal5 = Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4
                                            Total5 = Total5 + (Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4)
                                            Total7 = Total7 + (Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4)
                                            SubTotal8 = SubTotal8 + (Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4)
                                        End If

                                    ElseIf subC = 5 Then

                                        ' Final window, with all four earlier buckets subtracted,
                                        ' capped by DrAmt in the same way as window 4.
                                        If Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5 > 0 Then
                                            If Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5 > dtPastDays.Rows(0).Item("DrAmt") Then
                                                Report.Fields(Col7Head, IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"), False, 0, "Sub.Tot.")
                                                SubTotal6 = IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt")
                                                Total6 = Total6 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * dtPastDays.Rows(0).Item("DrAmt"))
                                            Else
                                                Report.Fields(Col7Head, IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5), False, 0, "Sub.Tot.")
                                                SubTotal6 = IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                                Total6 = Total6 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5))
                                                Total7 = Total7 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5))
                                                SubTotal8 = SubTotal8 + (IIf(Row("Balance") >= 0, 1, (-1)) * (Math.Abs(Row("Balance")) - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5))
                                            End If
                                        Else
                                            Report.Fields(Col7Head, Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5, False, 0, "Sub.Tot.")
                                            SubTotal6 = Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5
                                            Total6 = Total6 + (Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                            Total7 = Total7 + (Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                            SubTotal8 = SubTotal8 + (Row("Balance") - SubTotal1 - SubTotal2 - SubTotal4 - SubTotal5)
                                        End If

                                    End If

                                End If

                                ' Runs after every window that returned a row. It always leaves
                                ' "Below" as buckets 1 + 2 and "Above" as the last three buckets;
                                ' with 500, 300, 0, 0 and 0 they read 800 and 0.
                                Report.Fields(Col3Head, SubTotal1 + SubTotal2, False, 0, "Sub.Tot.")
                                Report.Fields(Col4Head, SubTotal4 + SubTotal5 + SubTotal6, False, 0, "Sub.Tot.")
                            End If

                        Next

                    End If
                    ' Keeps the form responsive and lets the progress bar repaint between parties,
                    ' including parties that were skipped.
                    Application.DoEvents()
                Next
                'Total Calculations for Past Days
                Report.InsertRow()
                ' The total row passes True as the third Fields argument, where party rows pass
                ' False.
                Report.Fields("Party", "Total.", True, 0, "Sub.Tot.")
                Report.Fields(Col1Head, Total1, True, 0, "Sub.Tot.")
                Report.Fields(Col2Head, Total2, True, 0, "Sub.Tot.")
                Report.Fields(Col5Head, Total4, True, 0, "Sub.Tot.")
                Report.Fields(Col6Head, Total5, True, 0, "Sub.Tot.")
                Report.Fields(Col7Head, Total6, True, 0, "Sub.Tot.")
                ' Built with the same rule as each party row's summary columns: the first two
                ' bucket totals, then the sum of the last three.
                Report.Fields(Col3Head, Total1 + Total2, True, 0, "Sub.Tot.")
                Report.Fields(Col4Head, Total4 + Total5 + Total6, True, 0, "Sub.Tot.")
                ' GrandTotal uses the displayed sign, so in the credit mode it is positive.
                Report.Fields("Balance", GrandTotal, True, 0, "Sub.Tot.")

                pBar.ResetText()

                Report.cRptCaption = "Agening Report"
                ' The second caption shows both entered dates as day-month-year.
                Report.cRptCaption2 = "Agening Report, For " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " and " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")

                ' The report opens inside the form's MDI parent.
                Report.ShowReport(Me.MdiParent, 0, True, False)
            Else
                MessageBox.Show("No record are found.", "GARRETRA Message")
            End If
        Catch ex As Exception
            ' Any exception in building SQL, reading data or filling the report ends here; it is
            ' shown with the method's name as title and not raised again.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
            ' Runs on success and failure alike, releasing the main result table after the report
            ' has used it.
            dtData.Clear()
            dtData.Dispose()
        End Try

    End Sub

End Class
