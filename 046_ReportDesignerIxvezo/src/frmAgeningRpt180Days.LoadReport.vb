' Builds an aged-balance report for accounts from a ledger table. A first query nets each party's
' debits and credits between the From and To dates and keeps only parties whose net has the chosen
' sign. Seven more queries per party then sum that party's entries in day ranges counted back from
' the To date. The range amounts fill the bucket columns newest first, each capped by how much of
' the party's balance is still unallocated, so older ranges only get what newer ranges did not
' already cover. Per-party running amounts carry this allocation from one range to the next, grand
' totals gathered across parties fill a closing totals row, and the headings built from the day
' text boxes double as the keys that every SlReport Fields call writes to.
Imports MIVOTOR.Class1
Imports MySql.Data.MySqlClient
Imports MIVOTOR.Math
Partial Public Class frmAgeningRpt180Days
    Inherits Form

    ''' <summary>
    ''' TableName is the entries table, used as alias a, and needs acdate, dramount, cramount,
    ''' AcTrnasID and CompanyID. MasterTable, used as b, needs TrnasID, AcName, accode, mobile,
    ''' AcPhone, AcEMAIL, CityCode and ActypeGrpID. Both names are pasted into the SQL text as they
    ''' stand. The method also reads the date boxes, the five day boxes, the radio buttons and the
    ''' strAccount, strComp and strAcGrpType filter strings.
    ''' </summary>
    Private Sub LoadReport(ByVal TableName As String, Optional ByVal MasterTable As String = "accountmaster")
        Dim SQL As String = ""
        ' Holds the party list from the first query; the Finally block clears and disposes it on
        ' every path out of the Try.
        Dim TempDAtatable As New DataTable

        ' Val takes the leading numeric part of the text, so empty or non-numeric text gives 0.
        ' Days1 feeds only the colH0 and colH1 headings, while the range queries use rgDay1, which
        ' is read from the same box.
        Dim Days1 As Integer = Val(TXT_DAY1.Text)

        Dim balFilter As String = ""

        Try
            ' The choice picks debit balances (> 0), credit balances (< 0) or any nonzero net. Each
            ' range query keeps any range with a nonzero net movement.
            If rbGreaterZero.Checked Then
                balFilter = "(balance>0)"
            ElseIf rdSmallerZero.Checked Then
                balFilter = "(balance<0)"
            Else
                ' In every choice a party whose period net is exactly zero is dropped, so every
                ' row reaching the loop has a nonzero Balance.
                balFilter = "(balance<>0)"
            End If

            ' Returns one row per party. Balance is signed (debits minus credits), so it is
            ' positive for a debit balance and negative for a credit balance. DrAmt and CrAmt are
            ' the absolute totals. PhoneNo joins mobile and phone with a comma and uses empty text
            ' for nulls.
            SQL = " select b.AcName, b.trnasid, b.accode, "
            SQL += " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, CONCAT(ifnull(b.`mobile`,''),',' , ifnull(b.`AcPhone`,'')) as PhoneNo  , ifnull(b.`AcEMAIL`,'') as AcEMAIL, ifnull(d.`CityName`,'') as CityName,  "
            SQL += " sum(a.dramount) - sum(a.cramount) Balance  from " & TableName & " a "
            SQL += " left join " & MasterTable & " b on a.`AcTrnasID` = b.`TrnasID` "
            ' companymaster is joined only so that the strComp filter can test c.trnasid.
            SQL += " left join companymaster c on a.`CompanyID` = c.trnasid "
            SQL += " left join citymaster d on b.`CityCode` = d.trnasid "
            ' CDate parses the text boxes with the current culture, and text that is not a date
            ' throws into the Catch. The yyyy/MM/dd form is one MySQL reads as a date, and BETWEEN
            ' includes both the From day and the To day.
            SQL += " where (a.acdate between '" & Format(CDate(txtFromDate.Text), "yyyy/MM/dd") & "' and '" & Format(CDate(txtToDate.Text), "yyyy/MM/dd") & "') "
            ' Each filter string is placed right after "in", so it must already be a parenthesised
            ' list such as "(3,7)". An empty string drops that filter entirely.
            SQL += IIf(strAccount <> "", " and (b.trnasid in " & strAccount & ") ", "")
            SQL += IIf(strComp <> "", " and (c.trnasid in " & strComp & ")", "")
            SQL += IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "")
            SQL += " group by b.trnasid, b.`mobile`, b.`acphone`, b.`AcEMAIL`, d.`CityName` "
            ' The HAVING clause uses the computed Balance alias, which MySQL matches without
            ' regard to case.
            SQL += " having " & balFilter
            SQL += " order by b.acname "

            ' Fill opens Conn itself if it is closed and leaves it as it found it. Using then
            ' disposes the adapter even if Fill throws.
            Using msAdp As New MySqlDataAdapter(SQL, Conn)
                msAdp.Fill(TempDAtatable)
            End Using

            ''Checking Number of Records in Datatable.
            If TempDAtatable.Rows.Count > 0 Then

                ' The report object is created only when there is at least one party. It shares
                ' the form's Conn.
                Dim aglist As SlReport = New SlReport(dtname, iCompanyid, Conn)

                ' The grand totals map to the columns as follows: gr1 to colH0, gr2 to colH1, gr3
                ' to colH3, gr4 to colH4, gr5 to colH5, gr6 to colH6 and gr7 to colH7. colH2 has
                ' no accumulator of its own. grBalance sums the absolute party balances.
                Dim grBalance As Double = 0
                Dim gr1 As Double = 0
                Dim gr2 As Double = 0
                Dim gr3 As Double = 0
                Dim gr4 As Double = 0
                Dim gr5 As Double = 0
                Dim gr6 As Double = 0
                Dim gr7 As Double = 0

                Dim grTotal As Double = 0

                ' One table is reused for all seven range queries of every party. It is cleared
                ' before each Fill, so Rows(0) always belongs to the range just queried.
                Dim TempSubSataTable As New DataTable

                ' The day counts are negated so that AddDays steps back from the To date: TXT_DAY2
                ' = 60 gives rgDay2 = -60. The ranges are only ordered and non-empty when Day1 <
                ' Day2 < Day3 < Day4 < Day5. With Day3 equal to Day2, for example, the z = 3
                ' condition (>= and <) covers no dates at all.
                Dim rgDay1 As Integer = Val(TXT_DAY1.Text) * -1
                Dim rgDay2 As Integer = Val(TXT_DAY2.Text) * -1
                Dim rgDay3 As Integer = Val(TXT_DAY3.Text) * -1
                Dim rgDay4 As Integer = Val(TXT_DAY4.Text) * -1
                Dim rgDay5 As Integer = Val(TXT_DAY5.Text) * -1

                ' Abs turns the day counts back into positive numbers. Days 30/60/90/120/180 give
                ' "Below 30", "30 to 60", "Below 60", "Above 60", "60 to 90", "90 to 120", "120 to
                ' 180" and "Above 180". These strings are also the column keys, so equal day
                ' values would give two columns the same key.
                Dim colH0 As String = "Below " & Math.Abs(Days1).ToString
                Dim colH1 As String = Math.Abs(Days1).ToString & " to " & Math.Abs(rgDay2).ToString
                Dim colH2 As String = "Below " & Math.Abs(rgDay2).ToString
                Dim colH3 As String = "Above " & Math.Abs(rgDay2).ToString
                Dim colH4 As String = Math.Abs(rgDay2).ToString & " to " & Math.Abs(rgDay3).ToString
                Dim colH5 As String = Math.Abs(rgDay3).ToString & " to " & Math.Abs(rgDay4).ToString
                Dim colH6 As String = Math.Abs(rgDay4).ToString & " to " & Math.Abs(rgDay5).ToString
                Dim colH7 As String = "Above " & Math.Abs(rgDay5).ToString

                ' Columns appear in the order they are added: Party, Code, Balance, the eight
                ' buckets in heading order, then the contact columns. Every numeric column uses
                ' the same mask built from coDecimalFormat.
                aglist.AddColumn("Party", "Party", "C", 30, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn("Code", "Code", "C", 10, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                aglist.AddColumn(colH0, colH0, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                aglist.AddColumn(colH1, colH1, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn(colH2, colH2, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn(colH3, colH3, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn(colH4, colH4, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn(colH5, colH5, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn(colH6, colH6, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn(colH7, colH7, "N", 12, "########" & coDecimalFormat, True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                aglist.AddColumn("CityName", "CityName", "C", 50, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn("PhoneNo", "PhoneNo", "C", 50, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                aglist.AddColumn("Email", "Email", "C", 50, "", True, SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                ' The bar runs from 1 up to the party count and starts at 1. PerformStep never
                ' pushes Value past Maximum, so a single party leaves the bar at 1.
                pBar.Visible = True
                pBar.Minimum = 1
                pBar.Maximum = TempDAtatable.Rows.Count
                pBar.Value = 1
                pBar.Step = 1
                ''Looping records for Creating Report.
                For Each FRow As DataRow In TempDAtatable.Rows

                    pBar.PerformStep()

                    'Inserting New Record
                    aglist.InsertRow()

                    aglist.Fields("Party", FRow("AcName"), False, 0, "Sub.Tot.")
                    aglist.Fields("Code", FRow("AcCode"), False, 0, "Sub.Tot.")
                    ' Multiplying by the sign factor shows the balance as an absolute value, so
                    ' -2,500 appears as 2,500. FRow values are Object, so comparisons and products
                    ' like this one resolve at run time through late binding.
                    aglist.Fields("Balance", IIf(FRow("Balance") >= 0, 1, -1) * FRow("Balance"), False, 0, "Sub.Tot.")
                    aglist.Fields("CityName", FRow("CityName"), False, 0, "Sub.Tot.")
                    aglist.Fields("PhoneNo", FRow("PhoneNo"), False, 0, "Sub.Tot.")
                    aglist.Fields("Email", FRow("AcEmail"), False, 0, "Sub.Tot.")

                    ' Every bucket starts at zero. A range that returns no row, or a branch that
                    ' places nothing, therefore leaves 0 in that cell rather than an empty value.
                    aglist.Fields(colH0, CDec("0"), False, 0, "Sub.Tot.")
                    aglist.Fields(colH1, CDec("0"), False, 0, "Sub.Tot.")
                    aglist.Fields(colH2, CDec("0"), False, 0, "Sub.Tot.")
                    aglist.Fields(colH3, CDec("0"), False, 0, "Sub.Tot.")
                    aglist.Fields(colH4, CDec("0"), False, 0, "Sub.Tot.")
                    aglist.Fields(colH5, CDec("0"), False, 0, "Sub.Tot.")
                    aglist.Fields(colH6, CDec("0"), False, 0, "Sub.Tot.")
                    aglist.Fields(colH7, CDec("0"), False, 0, "Sub.Tot.")

                    ' Absolute values are added here as well. Under the nonzero choice, a debit of
                    ' 10,000 and a credit of -2,500 add up to 12,500.
                    grBalance += IIf(FRow("Balance") >= 0, 1, -1) * FRow("Balance")

                    ' These are the per-party running amounts: FstDayAmt is colH0, ScdDayAmt is
                    ' colH1, TrdDayAmt is colH3, FrthDayAmt is colH4, FftDayAmt is colH5 and
                    ' SxtDayAmt is colH6. Each is redeclared with an initializer, so every party
                    ' starts from zero. Later ranges subtract them from the balance to find what
                    ' is still unallocated.
                    Dim FstDayAmt As Double = 0
                    Dim ScdDayAmt As Double = 0
                    Dim TrdDayAmt As Double = 0
                    Dim FrthDayAmt As Double = 0
                    Dim FftDayAmt As Double = 0
                    Dim SxtDayAmt As Double = 0

                    ' Holds the absolute sum of the colH0 and colH1 amounts. z = 1 uses it to see
                    ' how much of the balance is still unallocated.
                    Dim cAmt As Double = 0

                    ' Accumulates the amounts placed so far. z = 2 only tests whether it is
                    ' nonzero, which tells it whether z = 0 or z = 1 placed anything.
                    Dim SubVal3 As Double = 0


                    ' The ranges run newest first, and that order matters because each cap uses
                    ' amounts placed by earlier values of z. z = 2 covers everything older than
                    ' Day2, and z = 3 to z = 6 split that same older span. colH4 to colH7
                    ' therefore break colH3 down rather than add to it, which is why their
                    ' remainders subtract the other amounts but never TrdDayAmt.
                    For z = 0 To 6 Step 1

                        TempSubSataTable.Clear()
                        ' For this party and range, DrAmt and CrAmt are the absolute debit and
                        ' credit totals. Balance is the absolute net.
                        SQL = " select b.AcName, b.trnasid, b.accode, "
                        SQL += " abs(sum(a.dramount)) DrAmt, abs(sum(a.cramount)) CrAmt, "
                        SQL += " abs(sum(a.dramount) - sum(a.cramount)) Balance  from " & TableName & " a "
                        SQL += " left join " & MasterTable & " b on a.AcTrnasID = b.TrnasID "
                        SQL += " left join companymaster c on a.CompanyID = c.trnasid "

                        SQL += " where "


                        If z = 0 Then
                            ' The ranges count back from the To date only; the From date is not
                            ' applied here. With To = 30 June, Day1 = 30 and Day2 = 60, z = 0 is
                            ' 31 May to 30 June and z = 1 is 1 May to 30 May. z = 2 and z = 6 have
                            ' no lower bound and reach back to the earliest entry.
                            SQL += " (a.acdate between '" & Format(CDate(txtToDate.Text).AddDays(rgDay1), "yyyy/MM/dd") & "' and '" & Format(CDate(txtToDate.Text), "yyyy/MM/dd") & "') "
                        ElseIf z = 1 Then
                            SQL += " (a.acdate >= '" & Format(CDate(txtToDate.Text).AddDays(rgDay2), "yyyy/MM/dd") & "' and a.acdate < '" & Format(CDate(txtToDate.Text).AddDays(rgDay1), "yyyy/MM/dd") & "') "
                        ElseIf z = 2 Then
                            SQL += " (a.acdate < '" & Format(CDate(txtToDate.Text).AddDays(rgDay2), "yyyy/MM/dd") & "') "
                        ElseIf z = 3 Then
                            ' z = 3, 4 and 5 are half-open ranges: from the older cut inclusive up
                            ' to the newer cut exclusive. With To = 30 June, Day2 = 60 and Day3 =
                            ' 90, z = 3 covers 1 April up to but not including 1 May.
                            SQL += " (a.acdate >= '" & Format(CDate(txtToDate.Text).AddDays(rgDay3), "yyyy/MM/dd") & "' and a.acdate < '" & Format(CDate(txtToDate.Text).AddDays(rgDay2), "yyyy/MM/dd") & "') "
                        ElseIf z = 4 Then
                            SQL += " (a.acdate >= '" & Format(CDate(txtToDate.Text).AddDays(rgDay4), "yyyy/MM/dd") & "' and a.acdate < '" & Format(CDate(txtToDate.Text).AddDays(rgDay3), "yyyy/MM/dd") & "') "
                        ElseIf z = 5 Then
                            SQL += " (a.acdate >= '" & Format(CDate(txtToDate.Text).AddDays(rgDay5), "yyyy/MM/dd") & "' and a.acdate < '" & Format(CDate(txtToDate.Text).AddDays(rgDay4), "yyyy/MM/dd") & "') "
                        ElseIf z = 6 Then
                            SQL += " (a.acdate < '" & Format(CDate(txtToDate.Text).AddDays(rgDay5), "yyyy/MM/dd") & "') "
                        End If

                        ' The party is bound as a parameter. The company and group filters are
                        ' applied again here, while the account filter is not needed because the
                        ' party is already fixed.
                        SQL += " and (b.trnasid = @trnasid) "

                        SQL += IIf(strComp <> "", " and (c.trnasid in " & strComp & ") ", "")
                        SQL += IIf(strAcGrpType <> "", " and (b.ActypeGrpID in " & strAcGrpType & ") ", "")
                        SQL += " group by b.trnasid "
                        SQL += " having (balance<>0) "
                        SQL += " order by b.acname"

                        Using ScmAdp As New MySqlDataAdapter(SQL, Conn)
                            ' The party id is passed as text taken from the first query's row.
                            ScmAdp.SelectCommand.Parameters.AddWithValue("@trnasid", FRow("trnasid").ToString)
                            ScmAdp.Fill(TempSubSataTable)
                        End Using

                        ' When a range has no entries or nets to zero, no row comes back. Its
                        ' branch is then skipped, its running amount stays 0 and the colH2/colH3
                        ' rewrite below does not run for that range.
                        If TempSubSataTable.Rows.Count > 0 Then

                            If z = 0 Then

                                If rdSmallerZero.Checked Then

                                    ' Both results of this IIf are the absolute range credits, so
                                    ' the test is simply whether the newest credits are smaller
                                    ' than the party's absolute balance. If they are, the cell
                                    ' gets the credits times the balance's sign (-1 for a credit
                                    ' balance). The running amounts and gr1 take the credits
                                    ' unsigned.
                                    If IIf(Math.Abs(FRow("Balance")) <> 0 And TempSubSataTable.Rows(0)("CrAmt") > 0, Math.Abs(TempSubSataTable.Rows(0)("CrAmt")), Math.Abs(TempSubSataTable.Rows(0)("CrAmt"))) < Math.Abs(FRow("Balance")) Then
                                        aglist.Fields(colH0, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("CrAmt"), False, 0, "Sub.Tot.")
                                        gr1 += TempSubSataTable.Rows(0)("CrAmt")
                                        FstDayAmt = TempSubSataTable.Rows(0)("CrAmt")
                                        grTotal += TempSubSataTable.Rows(0)("CrAmt")
                                        SubVal3 += TempSubSataTable.Rows(0)("CrAmt")
                                    Else
                                        ' The newest range covers the whole balance, so the signed
                                        ' balance goes into colH0 and nothing is left for older
                                        ' ranges.
                                        aglist.Fields(colH0, FRow("Balance"), False, 0, "Sub.Tot.")
                                        FstDayAmt = FRow("Balance")
                                        gr1 += FRow("Balance")
                                        grTotal += FRow("Balance")
                                        SubVal3 += FRow("Balance")
                                    End If
                                Else

                                    ' Math.Abs(Balance) <> 0 always holds after the first query's
                                    ' filter, so the IIf picks DrAmt when the range has debits and
                                    ' CrAmt otherwise. With a balance of 10,000 and newest debits
                                    ' of 4,000, colH0 gets 4,000. With newest debits of 12,000,
                                    ' the else branch puts the whole 10,000 in colH0.
                                    If IIf(Math.Abs(FRow("Balance")) <> 0 And TempSubSataTable.Rows(0)("DrAmt") > 0, Math.Abs(TempSubSataTable.Rows(0)("DrAmt")), Math.Abs(TempSubSataTable.Rows(0)("CrAmt"))) < Math.Abs(FRow("Balance")) Then
                                        aglist.Fields(colH0, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                        gr1 += TempSubSataTable.Rows(0)("DrAmt")
                                        FstDayAmt = TempSubSataTable.Rows(0)("DrAmt")
                                        grTotal += TempSubSataTable.Rows(0)("DrAmt")
                                        SubVal3 += TempSubSataTable.Rows(0)("DrAmt")
                                    Else
                                        aglist.Fields(colH0, FRow("Balance"), False, 0, "Sub.Tot.")
                                        FstDayAmt = FRow("Balance")
                                        gr1 += FRow("Balance")
                                        grTotal += FRow("Balance")
                                        SubVal3 += FRow("Balance")
                                    End If

                                End If

                                ' Adds the absolute FstDayAmt. The factor becomes -1 for a
                                ' negative amount, and for zero it still gives 0.
                                cAmt += IIf(FstDayAmt > 0, 1, -1) * FstDayAmt

                            ElseIf z = 1 Then


                                If rdSmallerZero.Checked Then

                                    ' A credit balance is always negative here, so this IIf
                                    ' compares the range's debits whenever the range has credits,
                                    ' and its credits otherwise. The comparison is against the
                                    ' balance left after colH0, that is Math.Abs(Balance) - cAmt.
                                    If IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("CrAmt") > 0, Math.Abs(TempSubSataTable.Rows(0)("DrAmt")), Math.Abs(TempSubSataTable.Rows(0)("CrAmt"))) < Math.Abs(FRow("Balance")) - cAmt Then
                                        aglist.Fields(colH1, IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("CrAmt") > 0, TempSubSataTable.Rows(0)("DrAmt"), TempSubSataTable.Rows(0)("CrAmt")), False, 0, "Sub.Tot.")
                                        gr2 += IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("CrAmt") > 0, TempSubSataTable.Rows(0)("DrAmt"), TempSubSataTable.Rows(0)("CrAmt"))
                                        ScdDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("CrAmt") > 0, TempSubSataTable.Rows(0)("DrAmt"), TempSubSataTable.Rows(0)("CrAmt"))
                                        grTotal += IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("CrAmt") > 0, TempSubSataTable.Rows(0)("DrAmt"), TempSubSataTable.Rows(0)("CrAmt"))
                                        SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("CrAmt") > 0, TempSubSataTable.Rows(0)("DrAmt"), TempSubSataTable.Rows(0)("CrAmt"))
                                    Else
                                        ' This branch places something only when the range has
                                        ' credits. The value is the signed balance minus cAmt if
                                        ' FstDayAmt is positive, and plus cAmt otherwise. SubVal3
                                        ' takes the whole balance rather than the placed part.
                                        If Math.Abs(TempSubSataTable.Rows(0)("CrAmt")) <> 0 Then
                                            If FstDayAmt > 0 Then
                                                aglist.Fields(colH1, FRow("Balance") - cAmt, False, 0, "Sub.Tot.")
                                                ScdDayAmt = FRow("Balance") - cAmt
                                                gr2 += FRow("Balance") - cAmt
                                                grTotal += FRow("Balance") - cAmt
                                                SubVal3 += FRow("Balance")
                                            Else
                                                aglist.Fields(colH1, FRow("Balance") + cAmt, False, 0, "Sub.Tot.")
                                                ScdDayAmt = FRow("Balance") + cAmt
                                                gr2 += FRow("Balance") + cAmt
                                                grTotal += FRow("Balance") + cAmt
                                                SubVal3 += FRow("Balance")
                                            End If
                                        End If

                                    End If
                                Else
                                    ' For a debit balance this compares the range's debits with
                                    ' what colH0 left. Continuing the example, a balance of 10,000
                                    ' with 4,000 in colH0 leaves 6,000, so range debits of 3,000
                                    ' put 3,000 in colH1.
                                    If IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("DrAmt") > 0, Math.Abs(TempSubSataTable.Rows(0)("CrAmt")), Math.Abs(TempSubSataTable.Rows(0)("DrAmt"))) < Math.Abs(FRow("Balance")) - cAmt Then
                                        aglist.Fields(colH1, IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("DrAmt") > 0, TempSubSataTable.Rows(0)("CrAmt"), TempSubSataTable.Rows(0)("DrAmt")), False, 0, "Sub.Tot.")
                                        gr2 += IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("DrAmt") > 0, TempSubSataTable.Rows(0)("CrAmt"), TempSubSataTable.Rows(0)("DrAmt"))
                                        ScdDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("DrAmt") > 0, TempSubSataTable.Rows(0)("CrAmt"), TempSubSataTable.Rows(0)("DrAmt"))
                                        grTotal += IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("DrAmt") > 0, TempSubSataTable.Rows(0)("CrAmt"), TempSubSataTable.Rows(0)("DrAmt"))
                                        SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * IIf(FRow("Balance") < 0 And TempSubSataTable.Rows(0)("DrAmt") > 0, TempSubSataTable.Rows(0)("CrAmt"), TempSubSataTable.Rows(0)("DrAmt"))
                                    Else
                                        ' The range debits reach or exceed what is left, so colH1
                                        ' takes the remainder: a balance of 10,000, colH0 of 4,000
                                        ' and range debits of 8,000 give colH1 = 6,000. If z = 0
                                        ' placed nothing, cAmt is 0 and colH1 takes the whole
                                        ' balance.
                                        If Math.Abs(TempSubSataTable.Rows(0)("DrAmt")) <> 0 Then
                                            If FstDayAmt > 0 Then
                                                aglist.Fields(colH1, FRow("Balance") - cAmt, False, 0, "Sub.Tot.")
                                                ScdDayAmt = FRow("Balance") - cAmt
                                                gr2 += FRow("Balance") - cAmt
                                                grTotal += FRow("Balance") - cAmt
                                                SubVal3 += FRow("Balance")
                                            Else
                                                aglist.Fields(colH1, FRow("Balance") + cAmt, False, 0, "Sub.Tot.")
                                                ScdDayAmt = FRow("Balance") + cAmt
                                                gr2 += FRow("Balance") + cAmt
                                                grTotal += FRow("Balance") + cAmt
                                                SubVal3 += FRow("Balance")
                                            End If
                                        End If
                                    End If
                                End If

                                'SumAmount
                                cAmt += IIf(ScdDayAmt > 0, 1, -1) * ScdDayAmt

                            ElseIf z = 2 Then


                                ' z = 2 fills colH3 from everything older than Day2. When newer
                                ' ranges already placed something (SubVal3 <> 0), colH3 is capped
                                ' by what remains after colH0 and colH1. Otherwise the range's
                                ' credits or debits are taken as a whole, provided they do not
                                ' exceed the balance.
                                If rdSmallerZero.Checked Then
                                    If SubVal3 <> 0 Then


                                        ' If the range credits are less than Math.Abs(Balance) -
                                        ' FstDayAmt - ScdDayAmt, colH3 gets the credits. If not,
                                        ' the else branch below puts that remainder itself into
                                        ' colH3.
                                        If Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("CrAmt") - FstDayAmt - ScdDayAmt > 0 Then

                                            If Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt > TempSubSataTable.Rows(0)("CrAmt") Then

                                                aglist.Fields(colH3, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("CrAmt"), False, 0, "Sub.Tot.")
                                                aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                                TrdDayAmt = TempSubSataTable.Rows(0)("CrAmt")
                                                gr3 += TempSubSataTable.Rows(0)("CrAmt")
                                                grTotal += TempSubSataTable.Rows(0)("CrAmt")
                                                SubVal3 += TempSubSataTable.Rows(0)("CrAmt")

                                            Else

                                                aglist.Fields(colH3, Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("CrAmt") - FstDayAmt - ScdDayAmt, False, 0, "Sub.Tot.")
                                                aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                                TrdDayAmt = Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("CrAmt") - FstDayAmt - ScdDayAmt
                                                gr3 += Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("CrAmt") - FstDayAmt - ScdDayAmt
                                                grTotal += Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("CrAmt") - FstDayAmt - ScdDayAmt
                                                SubVal3 += Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("CrAmt") - FstDayAmt - ScdDayAmt

                                            End If
                                        Else
                                            aglist.Fields(colH3, Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt, False, 0, "Sub.Tot.")
                                            aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                            TrdDayAmt = Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt
                                            gr3 += Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt
                                            grTotal += Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt
                                            SubVal3 += Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt

                                        End If
                                    Else
                                        ' Nothing was placed in the newer ranges, so colH3 gets
                                        ' the range credits only when they do not exceed the
                                        ' absolute balance. If they do exceed it, TrdDayAmt stays
                                        ' 0 and so does the cell.
                                        If TempSubSataTable.Rows(0)("CrAmt") <= Math.Abs(FRow("Balance")) Then
                                            aglist.Fields(colH3, TempSubSataTable.Rows(0)("CrAmt"), False, 0, "Sub.Tot.")
                                            aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                            TrdDayAmt = TempSubSataTable.Rows(0)("CrAmt")
                                            gr3 += TempSubSataTable.Rows(0)("CrAmt")
                                            grTotal += TempSubSataTable.Rows(0)("CrAmt")
                                            SubVal3 += TempSubSataTable.Rows(0)("CrAmt")
                                        End If
                                    End If

                                Else

                                    If SubVal3 <> 0 Then

                                        ' Suppose the balance is 10,000, colH0 is 4,000 and colH1
                                        ' is 3,000, leaving 3,000. Older debits of 2,000 give
                                        ' 10,000 - 2,000 - 7,000 = 1,000 > 0, so colH3 gets 2,000.
                                        ' Older debits of 5,000 fail the test, and the else branch
                                        ' gives colH3 the 3,000 remainder.
                                        If Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("DrAmt") - FstDayAmt - ScdDayAmt > 0 Then
                                            If Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt > TempSubSataTable.Rows(0)("DrAmt") Then

                                                aglist.Fields(colH3, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                                aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                                TrdDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                                gr3 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                                grTotal += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                                SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")

                                            Else
                                                aglist.Fields(colH3, IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("DrAmt") - FstDayAmt - ScdDayAmt), False, 0, "Sub.Tot.")
                                                aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                                TrdDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("DrAmt") - FstDayAmt - ScdDayAmt)
                                                gr3 += IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("DrAmt") - FstDayAmt - ScdDayAmt)
                                                grTotal += IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("DrAmt") - FstDayAmt - ScdDayAmt)
                                                SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - TempSubSataTable.Rows(0)("DrAmt") - FstDayAmt - ScdDayAmt)

                                            End If
                                        Else
                                            aglist.Fields(colH3, IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt), False, 0, "Sub.Tot.")
                                            aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                            TrdDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * (FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            gr3 += IIf(FRow("Balance") >= 0, 1, -1) * (FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            grTotal += IIf(FRow("Balance") >= 0, 1, -1) * (FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * (FRow("Balance") - FstDayAmt - ScdDayAmt)

                                        End If
                                    Else
                                        ' With nothing placed in the newer ranges, a balance of
                                        ' 10,000 and older debits of 15,000 fail this test, so
                                        ' colH3 stays 0.
                                        If TempSubSataTable.Rows(0)("DrAmt") <= Math.Abs(FRow("Balance")) Then
                                            aglist.Fields(colH3, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                            aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                            TrdDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            gr3 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            grTotal += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                        End If
                                    End If
                                End If

                            ElseIf z = 3 Then

                                If rdSmallerZero.Checked Then


                                    ' For Day2 to Day3, the remainder is the absolute value of
                                    ' Balance - FstDayAmt - ScdDayAmt, computed on the signed
                                    ' balance. colH4 gets the range credits when they are smaller
                                    ' than that remainder, and the remainder itself otherwise.
                                    If Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt) > 0 Then


                                        If Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt) > Math.Abs(TempSubSataTable.Rows(0)("CrAmt")) Then


                                            aglist.Fields(colH4, TempSubSataTable.Rows(0)("CrAmt"), False, 0, "Sub.Tot.")
                                            FrthDayAmt = TempSubSataTable.Rows(0)("CrAmt")
                                            gr4 += TempSubSataTable.Rows(0)("CrAmt")
                                            grTotal += TempSubSataTable.Rows(0)("CrAmt")
                                            SubVal3 += TempSubSataTable.Rows(0)("CrAmt")

                                        Else

                                            aglist.Fields(colH4, Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt), False, 0, "Sub.Tot.")
                                            FrthDayAmt = Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            gr4 += Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            grTotal += Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            SubVal3 += Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)

                                        End If

                                    Else
                                        If FRow("Balance") - FstDayAmt - ScdDayAmt <> 0 Then
                                            If TempSubSataTable.Rows(0)("CrAmt") <= Math.Abs(FRow("Balance")) Then
                                                aglist.Fields(colH4, TempSubSataTable.Rows(0)("CrAmt"), False, 0, "Sub.Tot.")
                                                aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                                FrthDayAmt = TempSubSataTable.Rows(0)("CrAmt")
                                                gr4 += TempSubSataTable.Rows(0)("CrAmt")
                                                grTotal += TempSubSataTable.Rows(0)("CrAmt")
                                                SubVal3 += TempSubSataTable.Rows(0)("CrAmt")
                                            End If
                                        End If
                                    End If
                                Else


                                    If Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt) > 0 Then

                                        ' Continuing the debit example, 3,000 is left after colH0
                                        ' and colH1. Range debits of 1,000 put 1,000 in colH4,
                                        ' while debits of 5,000 put the 3,000 remainder there.
                                        If Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt) > Math.Abs(TempSubSataTable.Rows(0)("DrAmt")) Then


                                            aglist.Fields(colH4, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                            FrthDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            gr4 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            grTotal += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")

                                        Else

                                            aglist.Fields(colH4, IIf(FRow("Balance") >= 0, 1, -1) * Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt), False, 0, "Sub.Tot.")
                                            FrthDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            gr4 += IIf(FRow("Balance") >= 0, 1, -1) * Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            grTotal += IIf(FRow("Balance") >= 0, 1, -1) * Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)
                                            SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * Math.Abs(FRow("Balance") - FstDayAmt - ScdDayAmt)

                                        End If
                                    Else
                                        If FRow("Balance") - FstDayAmt - ScdDayAmt <> 0 Then
                                            If TempSubSataTable.Rows(0)("DrAmt") <= Math.Abs(FRow("Balance")) Then
                                                aglist.Fields(colH4, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                                aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                                                FrthDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                                gr4 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                                grTotal += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                                SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            End If
                                        End If
                                    End If
                                End If

                            ElseIf z = 4 Then

                                If rdSmallerZero.Checked Then

                                    ' For Day3 to Day4, the remainder also subtracts FrthDayAmt. A
                                    ' positive remainder caps colH5 at the range credits.
                                    ' Otherwise colH5 takes the remainder itself, whatever the
                                    ' range holds, which can be zero or negative.
                                    If FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt > 0 Then
                                        If FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt > TempSubSataTable.Rows(0)("CrAmt") Then

                                            aglist.Fields(colH5, TempSubSataTable.Rows(0)("CrAmt"), False, 0, "Sub.Tot.")
                                            FftDayAmt = TempSubSataTable.Rows(0)("CrAmt")
                                            gr5 += TempSubSataTable.Rows(0)("CrAmt")
                                            grTotal += TempSubSataTable.Rows(0)("CrAmt")
                                            SubVal3 += TempSubSataTable.Rows(0)("CrAmt")

                                        Else

                                            aglist.Fields(colH5, Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt, False, 0, "Sub.Tot.")
                                            FftDayAmt = Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt
                                            gr5 += Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt
                                            grTotal += Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt
                                            SubVal3 += Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt

                                        End If


                                    Else

                                        aglist.Fields(colH5, FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt, False, 0, "Sub.Tot.")
                                        FftDayAmt = FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt
                                        gr5 += FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt
                                        grTotal += FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt
                                        SubVal3 += FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt

                                    End If

                                Else


                                    If FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt > 0 Then


                                        ' Continuing the example, the balance is 10,000 with colH0
                                        ' 4,000, colH1 3,000 and colH4 1,000, leaving 2,000. Range
                                        ' debits of 2,500 are not below 2,000, so colH5 gets the
                                        ' 2,000 remainder and the older columns get nothing.
                                        If FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt > TempSubSataTable.Rows(0)("DrAmt") Then

                                            aglist.Fields(colH5, IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt"), False, 0, "Sub.Tot.")
                                            FftDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            gr5 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            grTotal += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")
                                            SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * TempSubSataTable.Rows(0)("DrAmt")

                                        Else

                                            aglist.Fields(colH5, IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt), False, 0, "Sub.Tot.")
                                            FftDayAmt = IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt)
                                            gr5 += IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt)
                                            grTotal += IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt)
                                            SubVal3 += IIf(FRow("Balance") >= 0, 1, -1) * (Math.Abs(FRow("Balance")) - FstDayAmt - ScdDayAmt - FrthDayAmt)

                                        End If
                                    Else

                                        ' When the newer columns already cover the balance, the
                                        ' remainder is zero or negative and colH5 takes it as is.
                                        ' For example, it takes 0 when nothing is left.
                                        aglist.Fields(colH5, FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt, False, 0, "Sub.Tot.")
                                        FftDayAmt = FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt
                                        gr5 += FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt
                                        grTotal += FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt
                                        SubVal3 += FRow("Balance") - FstDayAmt - ScdDayAmt - FrthDayAmt

                                    End If

                                End If

                            ElseIf z = 5 Or z = 6 Then

                                ' The two oldest ranges take the range's movement, at most what is
                                ' left of the balance after colH0, colH1, colH4, colH5 and colH6.
                                Dim rangeAmt As Double = Math.Abs(TempSubSataTable.Rows(0)(If(rdSmallerZero.Checked, "CrAmt", "DrAmt")))
                                ' The earlier amounts are subtracted as absolute values, so signed
                                ' amounts from the credit branches still reduce what is left.
                                ' SxtDayAmt is 0 during z = 5 and holds colH6 during z = 6.
                                ' Example: balance 10,000, colH0 4,000, colH1 3,000, colH4 1,000
                                ' and no Day3 to Day4 entries leave 2,000. Range debits of 500 put
                                ' 500 in colH6, and then z = 6 has 1,500 left, so older debits of
                                ' 4,000 put 1,500 in colH7.
                                Dim leftAmt As Double = Math.Abs(FRow("Balance")) - Math.Abs(FstDayAmt) - Math.Abs(ScdDayAmt) - Math.Abs(FrthDayAmt) - Math.Abs(FftDayAmt) - SxtDayAmt
                                ' When nothing is left, the range places nothing and its cell
                                ' keeps the 0 set at the start of the row.
                                If leftAmt > 0 Then
                                    Dim placedAmt As Double = Math.Min(rangeAmt, leftAmt)
                                    If z = 5 Then
                                        aglist.Fields(colH6, placedAmt, False, 0, "Sub.Tot.")
                                        SxtDayAmt = placedAmt
                                        gr6 += placedAmt
                                    Else
                                        aglist.Fields(colH7, placedAmt, False, 0, "Sub.Tot.")
                                        gr7 += placedAmt
                                    End If
                                    grTotal += placedAmt
                                End If

                            End If

                            ' This runs after every range that returns a row, including z = 5 and
                            ' z = 6. It rewrites the combined columns
                            ' from the running amounts. A party row therefore ends with colH2 =
                            ' colH0 + colH1 and colH3 = the third range's amount (TrdDayAmt), the
                            ' same amounts the totals row adds up. Example: colH0 4,000 and colH1
                            ' 3,000 give 7,000 below Day2; 3,000 left of older debits is 3,000
                            ' above it.
                            aglist.Fields(colH2, (FstDayAmt + ScdDayAmt), False, 0, "Sub.Tot.")
                            aglist.Fields(colH3, TrdDayAmt, False, 0, "Sub.Tot.")

                        End If

                    Next

                    ' Lets the window repaint the progress bar between parties. It also processes
                    ' user input, so this form's event handlers can run while the report is being
                    ' built.
                    Application.DoEvents()


                Next

                ' After the last party, one more row holds the grand totals.
                aglist.InsertRow()
                ' In the totals row, colH2 and colH3 are rebuilt as gr1 + gr2 and gr3, the
                ' same amounts each party row gets.
                aglist.Fields("Party", "Total.", True, 0, "Sub.Tot.")
                ' The bucket totals come from the per-range accumulators filled during the loop,
                ' not from summing the cells already written.
                aglist.Fields(colH0, gr1, True, 0, "Sub.Tot.")
                aglist.Fields(colH1, gr2, True, 0, "Sub.Tot.")
                aglist.Fields(colH4, gr4, True, 0, "Sub.Tot.")
                aglist.Fields(colH5, gr5, True, 0, "Sub.Tot.")
                aglist.Fields(colH6, gr6, True, 0, "Sub.Tot.")
                aglist.Fields(colH7, gr7, True, 0, "Sub.Tot.")

                aglist.Fields(colH2, (gr1 + gr2), True, 0, "Sub.Tot.")
                aglist.Fields(colH3, gr3, True, 0, "Sub.Tot.")

                ' This is the sum of absolute balances gathered at the start of each party, so
                ' debit and credit parties both add positively.
                aglist.Fields("Balance", grBalance, True, 0, "Sub.Tot.")
                ' ResetText clears the bar's text; the bar itself stays visible.
                pBar.ResetText()

                aglist.cRptCaption = "Agening Report"
                ' The dates are parsed from the text boxes again and shown as dd-MM-yyyy.
                aglist.cRptCaption2 = "Agening Report, For " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " and " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")

                ' Showing the report is the last step in the Try. An exception anywhere earlier
                ' therefore ends the method with a message and no report.
                aglist.ShowReport(MdiParent, 0, True, False)

            Else
                ' Reached when the first query returns no party at all; no report object is
                ' created in that case.
                MessageBox.Show("No record are found.", "GARRETRA Message")

            End If

        Catch ex As Exception
            ' This catches any failure: date text that CDate cannot parse, query errors, or
            ' conversion errors in the late-bound arithmetic. The progress bar is left as it was
            ' when the error happened.
            MessageBox.Show(ex.Message, "LoadReport")

        Finally
            ''Clearing DataTable.
            TempDAtatable.Clear()
            ' The table is local to this method, so disposing it here after clearing it frees the
            ' rows from the first query on every path.
            TempDAtatable.Dispose()
        End Try

    End Sub

End Class
