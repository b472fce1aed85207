' Builds a two-sided interest statement for one account into the grid `flx` and returns True when
' rows were loaded. A single MySQL query returns an opening-balance row plus the period's entries,
' with a signed AMT column. The rows are then written in two passes: positive amounts fill the
' debit columns and negative amounts fill the credit columns. Both passes start just below
' `pLastRow`, so debit and credit entries sit side by side by position, not by matching. After
' both passes, the accumulated totals go to SetGrndTotal and SetSummary, and the row indexes those
' two return go on to SetDaysTotal.
Imports GARRETRA.DataValidator
Imports C1.Win.C1FlexGrid

Partial Public Class intrep2Sform
    Inherits Form

    ''' <summary>
    ''' `pLastRow` is the grid row after which writing starts. The result is False when the query
    ''' returns no rows or any step throws.
    ''' </summary>
    Private Function GetEstimate(ByVal pLastRow As Integer) As Boolean
        Dim _RtnVar As Boolean = False
        Dim strSQL As String = ""

        ' `intDays` is the grace period for a row and `intDaysBtWeen` is the number of days that
        ' earn interest. `_DayRate` is the amount scaled by days, and `_IntRate` is the interest
        ' on it.
        Dim intDaysBtWeen As Integer = 0 : Dim intDays As Integer = 0 : Dim _DayRate As Double = 0 : Dim _IntRate As Double = 0
        Dim DrTotal As Double = 0 : Dim CrTotal As Double = 0 : Dim DrInt As Double = 0 : Dim CrInt As Double = 0
        Dim DrAnk As Double = 0 : Dim CrAnk As Double = 0
        Dim dt As New DataTable
        Dim SqlCondition As String = ""
        ' The end date is one day after the To date, so a transaction dated on the To date still
        ' counts for one day. For example, an entry ten days before the To date gets 11 days.
        Dim EndDt As Date = DateAdd(DateInterval.Day, 1, DateTime.Parse(txt_to_dt.Text))

        Dim chdt_from_settings As Boolean = False
        Dim act_dt As String = "AcDate"

        Try
            ' `_dSalesTotal` is reset on every call because the debit pass only adds to it.
            _dSalesTotal = 0
            ShowProbar(True, "Reading Accounts...")
            'Get Condition
            Select Case cmb_type.SelectedIndex
                ' Combo index 0 applies no tallied filter, index 1 keeps tallied='1' rows, and any
                ' other index keeps tallied='0' rows. The same clause is appended to both halves
                ' of the union.
                Case 0
                    SqlCondition = ""
                Case 1
                    SqlCondition = " and (" & parent_account_table & ".tallied='1') "
                Case Else
                    SqlCondition = " and (" & parent_account_table & ".tallied='0') "
            End Select
            'CHECKS THE CHECKBOX STATUS IN SETTINGS
            Using getopt As New Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                ' The stored option only switches the query branch when its text is exactly "1".
                chdt_from_settings = getopt.CO_INT_ON_CHLNDT = "1"
            End Using
            ' When the clearing-date box is ticked, the else-branch query filters, totals the
            ' opening balance and dates the rows on ClearingDate instead of AcDate. The settings
            ' branch ignores this choice.
            If CHK_CLRNG_DT.Checked Then
                act_dt = "ClearingDate"
            End If
            ' In this branch, filtering and the opening balance always use AcDate. Rows whose
            ' MenuType lies from `from_menutype` to `To_menutype` inclusive are dated by
            ' billmaster.chdt, and the rest by AcDate. The first SELECT nets all debits minus
            ' credits up to the day before the From date into one row with MenuType -100. Because
            ' it uses GROUP BY, no opening row comes back when there are no earlier entries.
            If chdt_from_settings Then
                strSQL = "SELECT " & _
                         "cast('" & DateTime.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' as date) AS AC_DATE," & _
                         "CAST('-100' AS CHAR) as MenuType," & _
                         "CAST('0' AS CHAR) AS PAY_DAYS," & _
                         "(SUM(" & parent_account_table & ".DrAmount)-SUM(" & parent_account_table & ".CrAmount)) AS AMT," & _
                         "CAST('Opening' AS CHAR) as BNO," & _
                         "CAST('Opening' AS CHAR) as CQNO, " & _
                         "'OPENING BALANCE' as REF_AC," & _
                         parent_account_table & ".Remarks as RMK " & _
                         "FROM " & parent_account_table & " left join accountmaster on " & _
                         "(" & parent_account_table & ".refactrnasid = accountmaster.trnasid) " & _
                         "where (" & parent_account_table & ".actrnasid=" & Val(txt_account.Tag).ToString & ") and " & _
                         IIf(COMPANY_ID = 0, "", "(" & parent_account_table & ".CompanyID=" & COMPANY_ID.ToString + ") AND ") & "(" & parent_account_table & ".AcDate <= " & _
                         "DATE_SUB('" & DateTime.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "',INTERVAL 1 DAY)) " & _
                         IIf(SqlCondition.Trim.Length = 0, "", SqlCondition) & _
                         "GROUP BY " & parent_account_table & ".AcTrnasID " & _
                         "UNION ALL " & _
                         "SELECT " & _
                         "CAST((CASE WHEN " & parent_account_table & ".MenuType>=" & from_menutype & " and " & parent_account_table & ".MenuType<=" & To_menutype & " THEN billmaster.chdt ELSE " & parent_account_table & ".AcDate END) AS DATE) AS AC_DATE," & _
                         "CAST(" & parent_account_table & ".MenuType AS CHAR) AS MenuType," & _
                         "IFNULL(billmaster.PayDays,0) AS PAY_DAYS," & _
                         "(CASE WHEN " & parent_account_table & ".DrAmount=0 THEN " & parent_account_table & ".CrAmount*-1 ELSE " & parent_account_table & ".DrAmount END) AS AMT," & _
                         "CAST(" & parent_account_table & ".Bill AS CHAR) AS BNO," & _
                         "CAST(" & parent_account_table & ".ChequeNo AS CHAR) AS CQNO, " & _
                         "ifnull(accountmaster.acname,space(1)) as REF_AC, " & _
                         "" & parent_account_table & ".Remarks as RMK " & _
                         "FROM " & parent_account_table & " " & _
                         "LEFT JOIN billmaster ON (" & parent_account_table & ".BillID = billmaster.TrnasID) " & _
                         "LEFT JOIN accountmaster ON (" & parent_account_table & ".RefAcTrnasID = accountmaster.TrnasID) " & _
                         "WHERE (" & parent_account_table & ".AcTrnasID=" & Val(txt_account.Tag).ToString & ") AND " & _
                         IIf(COMPANY_ID = 0, "", "(" & parent_account_table & ".CompanyID=" & COMPANY_ID.ToString + ") AND ") & "(" & parent_account_table & ".AcDate BETWEEN '" & DateTime.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd") & "') " & _
                         IIf(SqlCondition.Trim.Length = 0, "", SqlCondition) & _
                         "ORDER BY AC_DATE,BNO;"
            Else
                ' Same shape as the settings branch, but every date, for both the filter and the
                ' displayed AC_DATE, comes from the column chosen in `act_dt`. Credits are negated
                ' into AMT, so the sign alone decides the side. ORDER BY applies to the combined
                ' union, which places the opening row among the period rows by its From date.
                strSQL = "SELECT " & _
                         "cast('" & DateTime.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' as date) AS AC_DATE," & _
                         "CAST('-100' AS CHAR) as MenuType," & _
                         "CAST('0' AS CHAR) AS PAY_DAYS," & _
                         "(SUM(" & parent_account_table & ".`DrAmount`)-SUM(" & parent_account_table & ".`CrAmount`)) AS AMT," & _
                         "CAST('Opening' AS CHAR) as BNO," & _
                         "CAST('Opening' AS CHAR) as CQNO, " & _
                         "'OPENING BALANCE' as REF_AC, " & _
                         "" & parent_account_table & ".Remarks as RMK " & _
                         "FROM " & parent_account_table & " LEFT JOIN `accountmaster` ON " & _
                         "(" & parent_account_table & ".RefAcTrnasID = `accountmaster`.TrnasID) " & _
                         "WHERE (" & parent_account_table & ".AcTrnasID=" & Val(txt_account.Tag).ToString & ") AND " & _
                         IIf(COMPANY_ID = 0, "", "(" & parent_account_table & ".CompanyID=" & COMPANY_ID.ToString + ") AND ") & "(" & parent_account_table & "." & act_dt & " <= " & _
                         "DATE_SUB('" & DateTime.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "',INTERVAL 1 DAY)) " & _
                         IIf(SqlCondition.Trim.Length = 0, "", SqlCondition) & _
                         "GROUP BY " & parent_account_table & ".AcTrnasID " & _
                         " UNION ALL " & _
                         "SELECT " & _
                         "" & parent_account_table & "." & act_dt & " AS AC_DATE," & _
                         "CAST(" & parent_account_table & ".MenuType AS CHAR) AS MenuType," & _
                         "IFNULL(`billmaster`.PayDays,0) AS PAY_DAYS," & _
                         "(CASE WHEN " & parent_account_table & ".`DrAmount`=0 THEN " & parent_account_table & ".`CrAmount`*-1 ELSE " & parent_account_table & ".`DrAmount` END) AS AMT," & _
                         "CAST(" & parent_account_table & ".`Bill` AS CHAR) AS BNO," & _
                         "CAST(" & parent_account_table & ".`ChequeNo` AS CHAR) AS CQNO, " & _
                         "ifnull(accountmaster.acname,space(1)) as REF_AC, " & _
                         "" & parent_account_table & ".Remarks as RMK " & _
                         "FROM " & parent_account_table & " LEFT JOIN `billmaster` ON (`" & parent_account_table & "`.BillID = `billmaster`.TrnasID) " & _
                         "LEFT JOIN `accountmaster` ON (" & parent_account_table & ".RefAcTrnasID = `accountmaster`.TrnasID) " & _
                         "WHERE (" & parent_account_table & ".AcTrnasID=" & Val(txt_account.Tag).ToString & ") AND " & _
                         IIf(COMPANY_ID = 0, "", "(" & parent_account_table & ".CompanyID=" & COMPANY_ID.ToString + ") AND ") & "(" & parent_account_table & "." & act_dt & " BETWEEN '" & DateTime.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd") & "') " & _
                         IIf(SqlCondition.Trim.Length = 0, "", SqlCondition) & _
                         "ORDER BY AC_DATE,BNO;"
            End If
            Using adp As New MySql.Data.MySqlClient.MySqlDataAdapter(strSQL, CONN)
                adp.Fill(dt)
            End Using
            With flx
                .Redraw = False
                If dt.Rows.Count > 0 Then
                    ' The grid grows by the larger of the two counts so the longer side fits. For
                    ' example, 5 positive and 3 negative rows add 5 rows. Rows whose AMT is zero
                    ' are not counted and are skipped by both passes.
                    If dt.Compute("COUNT (AMT)", "AMT>0") < dt.Compute("COUNT (AMT)", "AMT<0") Then
                        .Rows.Add(dt.Compute("COUNT (AMT)", "AMT<0"))
                    Else
                        .Rows.Add(dt.Compute("COUNT (AMT)", "AMT>0"))
                    End If

                    Dim intRow As Integer = pLastRow

                    ' The maximum is the full row count, but the bar only advances for non-zero
                    ' rows.
                    pbar.Maximum = dt.Rows.Count
                    lbl_pro_msg.Text = "Loading..."
                    Application.DoEvents()

                    'Dr Part
                    For Each SplitRow As DataRow In dt.Rows
                        If Val(SplitRow.Item("AMT")) > 0 Then
                            intRow += 1

                            ' The grace days come from the bill's PayDays (0 when no bill is
                            ' linked) or from the fixed grace-days box, chosen per row.
                            If chk_sday_fm_bill.Checked Then
                                intDays = Val(SplitRow.Item("PAY_DAYS"))
                            Else
                                intDays = Val(txt_sdays.Text)
                            End If
                            ' Only rows whose MenuType is at least `from_menutype` and below
                            ' `To_menutype` get grace days deducted and show the bill number.
                            ' Other debit rows earn interest for the full span and show the cheque
                            ' number.
                            If Val(SplitRow.Item("MenuType")) >= from_menutype And Val(SplitRow.Item("MenuType")) < To_menutype Then
                                If CHK_LESS_SDAYS.Checked Then
                                    ' Deducting both the grace and extra days can make the count
                                    ' negative, and the product and interest for that row then
                                    ' come out negative too.
                                    intDaysBtWeen = DateDiff(DateInterval.Day, DateTime.Parse(SplitRow.Item("AC_DATE").ToString()), EndDt) - intDays - Val(txt_extradays.Text)
                                Else
                                    intDaysBtWeen = DateDiff(DateInterval.Day, DateTime.Parse(SplitRow.Item("AC_DATE").ToString()), EndDt)
                                End If
                                .Item(intRow, grdcol.dr_bno) = SplitRow.Item("BNO")
                                If CHK_ADD_EXDYSWSIDEDYS.Checked Then
                                    .Item(intRow, grdcol.dr_sdays) = intDays + Val(Val(txt_extradays.Text))
                                Else
                                    .Item(intRow, grdcol.dr_sdays) = intDays
                                End If

                            Else
                                intDaysBtWeen = DateDiff(DateInterval.Day, DateTime.Parse(SplitRow.Item("AC_DATE").ToString()), EndDt)

                                .Item(intRow, grdcol.dr_bno) = SplitRow.Item("CQNO")

                                ' -1 in the grace-days column marks a debit row that had no grace
                                ' period applied.
                                .Item(intRow, grdcol.dr_sdays) = -1
                            End If
                            ' The amount is divided by the year-length box and multiplied by the
                            ' days, then the rate is applied as a percent. For example, 10000 /
                            ' 365 × 73 = 2000, and at 12 the interest is 240.
                            _DayRate = (Val(SplitRow.Item("AMT")) / Val(txt_days.Text)) * intDaysBtWeen
                            _IntRate = (_DayRate * Val(txt_Rate.Text)) / 100

                            ' Only the first ten characters of the date's string form are kept.
                            .Item(intRow, grdcol.dr_dt) = Mid$(SplitRow.Item("AC_DATE").ToString(), 1, 10)
                            .Item(intRow, grdcol.dr_days) = intDaysBtWeen
                            .Item(intRow, grdcol.dr_amt) = Val(SplitRow.Item("AMT")).ToString("0.00")
                            .Item(intRow, grdcol.dr_ank) = _DayRate.ToString("0.00")
                            .Item(intRow, grdcol.dr_int) = _IntRate.ToString("0.00")
                            .Item(intRow, grdcol.dr_refac) = SplitRow.Item("REF_AC")
                            ' Debit rows with MenuType 201 to 299 add to `_dSalesTotal` and get a
                            ' blank remark. Every other debit row shows its own remark.
                            Select Case Val(SplitRow.Item("MenuType"))
                                Case 201 To 299
                                    _dSalesTotal += Val(SplitRow.Item("AMT"))
                                    .Item(intRow, grdcol.dr_rmk) = " "
                                Case Else
                                    .Item(intRow, grdcol.dr_rmk) = SplitRow.Item("RMK")
                            End Select
                            ' Totals are summed from the displayed two-decimal text rather than
                            ' the raw doubles, so they agree with the rounded cells.
                            DrTotal += Val(.GetDataDisplay(intRow, grdcol.dr_amt))
                            DrAnk += Val(.GetDataDisplay(intRow, grdcol.dr_ank))
                            DrInt += Val(.GetDataDisplay(intRow, grdcol.dr_int))

                            pbar.Value += 1
                            Application.DoEvents()
                        End If
                    Next
                    'Cr Part
                    intRow = pLastRow
                    For Each SplitRow As DataRow In dt.Rows
                        If Val(SplitRow.Item("AMT")) < 0 Then
                            intRow += 1

                            ' The credit range test excludes `from_menutype` itself, and the
                            ' credit pass deducts only the grace days, not the extra days.
                            If Val(SplitRow.Item("MenuType")) > from_menutype And Val(SplitRow.Item("MenuType")) < To_menutype Then
                                If CHK_LESS_SDAYS.Checked Then
                                    intDays = If(chk_sday_fm_bill.Checked, Val(SplitRow.Item("PAY_DAYS")), Val(txt_sdays.Text))
                                    intDaysBtWeen = DateDiff(DateInterval.Day, DateTime.Parse(SplitRow.Item("AC_DATE").ToString()), EndDt) - intDays

                                Else
                                    intDaysBtWeen = DateDiff(DateInterval.Day, DateTime.Parse(SplitRow.Item("AC_DATE").ToString()), EndDt)
                                End If
                                ' In the credit pass the bill number goes into the cheque-number
                                ' column.
                                .Item(intRow, grdcol.cr_cqno) = SplitRow.Item("BNO")
                            Else
                                intDaysBtWeen = DateDiff(DateInterval.Day, DateTime.Parse(SplitRow.Item("AC_DATE").ToString()), EndDt)
                                .Item(intRow, grdcol.cr_cqno) = SplitRow.Item("CQNO")
                            End If
                            ' The absolute amount is used so credit products and interest come out
                            ' positive, with the same formula as the debit side.
                            _DayRate = (Math.Abs(Val(SplitRow.Item("AMT"))) / Val(txt_days.Text)) * intDaysBtWeen
                            _IntRate = (_DayRate * Val(txt_Rate.Text)) / 100

                            .Item(intRow, grdcol.cr_dt) = Mid$(SplitRow.Item("AC_DATE").ToString(), 1, 10)
                            .Item(intRow, grdcol.cr_days) = intDaysBtWeen
                            .Item(intRow, grdcol.cr_amt) = Val(Math.Abs(SplitRow.Item("AMT"))).ToString("0.00")

                            .Item(intRow, grdcol.cr_ank) = _DayRate.ToString("0.00")
                            .Item(intRow, grdcol.cr_int) = _IntRate.ToString("0.00")
                            .Item(intRow, grdcol.cr_refac) = SplitRow.Item("REF_AC")
                            Select Case Val(SplitRow.Item("MenuType"))
                                ' Credit rows with MenuType 9 show a blank remark. All other
                                ' credit rows show their own remark.
                                Case 9
                                    .Item(intRow, grdcol.cr_rmk) = " "
                                Case Else
                                    .Item(intRow, grdcol.cr_rmk) = SplitRow.Item("RMK")

                            End Select

                            CrTotal += Val(.GetDataDisplay(intRow, grdcol.cr_amt))
                            CrAnk += Val(.GetDataDisplay(intRow, grdcol.cr_ank))
                            CrInt += Val(.GetDataDisplay(intRow, grdcol.cr_int))

                            pbar.Value += 1
                            Application.DoEvents()
                        End If
                    Next

                    ' The border is drawn on the current last grid row, marking where the
                    ' statement rows end before the total rows are added.
                    .GetCellRange(.Rows.Count - 1, 0, .Rows.Count - 1, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both

                    Dim intGT As Integer = 0
                    ' `intGT` and `intSmy` are passed by reference, and SetDaysTotal then uses
                    ' their values together with the raw table.
                    SetGrndTotal(DrTotal, DrAnk, DrInt, CrTotal, CrAnk, CrInt, intGT)

                    Dim intSmy As Integer = 0
                    SetSummary(DrTotal, DrAnk, DrInt, CrTotal, CrAnk, CrInt, intSmy)
                    SetDaysTotal(dt, intGT, intSmy)
                    _RtnVar = True
                Else
                    MessageBox.Show("There is no data belongs to the specified account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                .Redraw = True
            End With
        Catch ex As Exception
            ' Any failure, including a date text box that cannot be parsed, ends up here and
            ' returns False after showing the message.
            _RtnVar = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [LoadCompanies]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
            ' Redraw is switched back on here as well, so an exception raised while Redraw is off
            ' does not leave the grid frozen.
            flx.Redraw = True
            ShowProbar(False)
        End Try

        Return _RtnVar

    End Function

End Class
