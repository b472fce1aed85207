' Builds the GSTR-1 views of this form: a grid of bills whose header totals or GST split disagree
' with their summed line items, and a month-by-month summary table that is previewed as a report.
' LoadDataErr reads the company period and the checked months, then fills FLX. BTN_SUMARY_Click
' runs PrintSummary, which takes its data from GenerateSummary. GenerateSummary walks the sheets
' of the GSTR-1 Excel template, creates five tax rows per sheet with CreateRow, fills one month
' column at a time through the Arrange functions, and recomputes TOTAL with SetTotal. _CompanyID
' is set by the company combo and read by LoadDataErr and PrintSummary.
Imports DevExpress.XtraEditors

Partial Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when at least one bill was found and loaded into FLX. It returns False
    ''' when nothing is found or when an error is shown, so the caller can tell an empty check from
    ''' a filled one.
    ''' </summary>
    Private Function LoadDataErr() As Boolean
        Dim result As Boolean = False
        Dim sql As String = ""
        Dim dt As New DataTable
        ' The company period bounds the date range. CMB_MONTHS then narrows that range to the
        ' chosen month numbers, so the same month in another year is not picked up.
        Dim periodStart As DateTime = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
        Dim periodEnd As DateTime = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
        Dim rowIndex As Integer = 0
        Try
            TXT_MSG.Text = "Checking for Data Errors. Please wait.."
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            PBAR_CTRL.EditValue = 0
            ' The derived table b sums every btrans line per billtransid and is joined to the bill
            ' header by trnasid. The HAVING clause keeps a bill in three cases: header taxable
            ' exceeds the line total by more than 1 (1000.00 against 998.50 gives tab_diff 1.50
            ' and is listed), IGST and CGST rates are both non-zero after summing, or CGST differs
            ' from SGST. Types 801–999 are included only when the menu's sw_gstr1 flag is '1'.
            sql = "select menumaster.menudesc,billmaster.voucherno as vhno,billmaster.bill as bno,billmaster.taxble_amt,b.acc_value as br_t,billmaster.igst_amt,b.igst_amt as br_igst,billmaster.cgst_amt,b.cgst_amt as br_cgst,billmaster.sgst_amt,b.sgst_amt as br_sgst,cast((billmaster.taxble_amt-b.acc_value) as decimal(15,2)) as tab_diff, b.cgst_rate,b.igst_rate from billmaster left join (select sum(btrans.acc_value) as acc_value,sum(btrans.igst_amt) as igst_amt,sum(btrans.cgst_amt) as cgst_amt,sum(btrans.sgst_amt) as sgst_amt,sum(btrans.cgst_rate) as cgst_rate,sum(btrans.igst_rate) as igst_rate,btrans.billtransid as id from btrans group by btrans.billtransid) b on (b.id=billmaster.trnasid) left join menumaster on menumaster.menutype=billmaster.menutype where month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") and " &
                  "(billmaster.billdate between '" & periodStart.ToString("yyyy/MM/dd") & "' and '" & periodEnd.ToString("yyyy/MM/dd") & "') and " &
                  "(billmaster.coid=" & _CompanyID & ") and " &
                  "((billmaster.menutype between 201 and 299) or  " &
                  "(billmaster.MenuType between 701 and 799) or " &
                  "((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or " &
                  "((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) " &
                  "having ((tab_diff>1) or (igst_rate<>0 and cgst_rate<>0) or ((cgst_amt-sgst_amt)<>0)) order by menumaster.menudesc,billmaster.voucherno;"
            dt = _COMON.GetData(sql, _CONN, False)
            If dt.Rows.Count > 0 Then
                With FLX
                    ' Row 0 of the grid is its header, so data rows start at index 1 and the count
                    ' is one more than the result rows.
                    .Rows.Count = dt.Rows.Count + 1
                    PBAR_CTRL.Properties.Maximum = dt.Rows.Count
                    .BeginUpdate()
                    For Each row As DataRow In dt.Rows
                        rowIndex += 1
                        .Item(rowIndex, _fcols.srno) = rowIndex.ToString("000")
                        .Item(rowIndex, _fcols.vhno) = row("vhno")
                        .Item(rowIndex, _fcols.bno) = row("bno")
                        ' A zero taxable difference means the bill passed the HAVING clause only
                        ' through the rate or CGST/SGST test, so the menu text is marked as a rate
                        ' error. Only an exact zero gets this label; a gap such as 1.50 is left to
                        ' the diff column.
                        If Val(row("tab_diff")) = 0 Then
                            .Item(rowIndex, _fcols.menu) = row("menudesc") & " (Error: GST Rate Difference)"
                        Else
                            .Item(rowIndex, _fcols.menu) = row("menudesc")
                        End If
                        .Item(rowIndex, _fcols.btaxamt) = Val(row("taxble_amt")).ToString("0.00")
                        .Item(rowIndex, _fcols.bigst) = Val(row("igst_amt")).ToString("0.00")
                        .Item(rowIndex, _fcols.bcgst) = Val(row("cgst_amt")).ToString("0.00")
                        .Item(rowIndex, _fcols.bsgst) = Val(row("sgst_amt")).ToString("0.00")
                        .Item(rowIndex, _fcols.brtaxamt) = Val(row("br_t")).ToString("0.00")
                        .Item(rowIndex, _fcols.brigst) = Val(row("br_igst")).ToString("0.00")
                        .Item(rowIndex, _fcols.brcgst) = Val(row("br_cgst")).ToString("0.00")
                        .Item(rowIndex, _fcols.brsgst) = Val(row("br_sgst")).ToString("0.00")
                        .Item(rowIndex, _fcols.diff) = Val(row("tab_diff")).ToString("0.00")
                        ' The bar's Maximum equals the row count, so one step per bill brings it
                        ' to full at the last row.
                        PBAR_CTRL.PerformStep()
                        Application.DoEvents()
                    Next
                    .EndUpdate()
                End With
                result = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadDataErr]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether or not the query failed, so the message, progress bar and cursor never
            ' stay in their busy state.
            TXT_MSG.Text = " "
            PBAR_CTRL.EditValue = 0
            If Not IsNothing(dt) Then dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return result
    End Function

    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        ' Keeps _CompanyID in step with the combo text, because LoadDataErr and PrintSummary read
        ' this field rather than the combo.
        _CompanyID = CInt(_COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, ""))
    End Sub

    Private Sub BTN_SUMARY_Click(sender As Object, e As EventArgs) Handles BTN_SUMARY.Click
        ' Requires at least one month because GenerateSummary fills only the checked months. After
        ' the summary runs, the preview tab (index 1) is shown whether or not a report was
        ' produced.
        If CMB_MONTHS.Text.Trim.Length > 0 Then
            PrintSummary()
            TAB_CTRL.SelectedTabPageIndex = 1
        Else
            XtraMessageBox.Show("Select Month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CMB_MONTHS.Select()
        End If
    End Sub

    Private Sub PrintSummary()
        Dim prn As GARRETRA.Printer.Printer
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_EXP_GSTR1.Enabled = False
            BTN_LOCK_DATA.Enabled = False
            BTN_SUMARY.Enabled = False
            Application.DoEvents()
            ' Builds the report only while the first tab is active. When the preview tab is
            ' already showing, a click only re-enables the buttons.
            If TAB_CTRL.SelectedTabPageIndex = 0 Then
                prn = New GARRETRA.Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.GSTR1_SUMMARY, 0, 0, _CompanyID)
                prn.ReportEmailBody = ""
                prn.ReportEmailSubject = ""
                prn.ReportParamSelectedCompanies = CStr(_CompanyID)
                prn.ReportParamTitle = ""
                ' The printer gets its rows from GenerateSummary, not from a query. The empty
                ' where, having and period strings leave the data table as the only filter.
                prn.ReportParamDataTable = GenerateSummary()
                prn.ReportParamPeriod = ""
                prn.ReportParamWhere = ""
                prn.ReportParamHaving = ""
                ' The tab switches to the preview only when ReportPrint reports success. On
                ' failure the user stays on the current tab.
                If prn.ReportPrint(MdiParent, GARRETRA.Common.Enumerations.PrintMethod.Preview, SASPREVIEW, True, 1) Then
                    TAB_CTRL.SelectedTabPageIndex = 1
                    SASPREVIEW.Select()
                    SASPREVIEW.Focus()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintSummary]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' These buttons are re-enabled in Finally so that a failed print does not leave them
            ' locked.
            BTN_EXP_GSTR1.Enabled = True
            BTN_LOCK_DATA.Enabled = True
            BTN_SUMARY.Enabled = True
            Application.DoEvents()
            prn = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the summary table in every case. If ValidateFilters fails it holds only the columns,
    ''' and if an error is shown it holds the rows built up to that point.
    ''' </summary>
    Private Function GenerateSummary() As DataTable
        Dim summary As New DataTable
        Dim sourceData As New DataTable
        Dim book As New C1.C1Excel.C1XLBook
        Dim whereClause As String = " where (1=1) "
        Dim monthNumber As Integer = 0
        ' Reads the company from the combo text on each call instead of using _CompanyID, so the
        ' period always matches the company now shown.
        Dim companyId As Integer = CInt(_COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, ""))
        Dim periodStart As DateTime = _VALIDATOR.GetCompanyPediodStart(companyId, _CONN, 0, "")
        Dim periodEnd As DateTime = _VALIDATOR.GetCompanyPediodEnd(companyId, _CONN, 0, "")
        Dim reportPeriod As String = GetSummaryPeriod(periodStart, periodEnd)
        Dim sheetIndex As Integer = 0
        Try
            CMB_MONTHS.Enabled = False
            BTN_EXP_GSTR1.Enabled = False
            BTN_SUMARY.Enabled = False
            summary.Columns.Add("ID", GetType(Integer)).DefaultValue = 0
            summary.Columns.Add("PERIOD", GetType(String)).DefaultValue = " "
            summary.Columns.Add("SHEET_HEADER", GetType(String)).DefaultValue = " "
            summary.Columns.Add("SHEET", GetType(String)).DefaultValue = " "
            summary.Columns.Add("TAX_TYPE", GetType(String)).DefaultValue = " "
            ' The month columns run April to March, the order of the financial year. Each defaults
            ' to 0, so months that are unchecked or have no data print as zero.
            summary.Columns.Add("APR", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("MAY", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("JUN", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("JUL", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("AUG", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("SEP", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("OCT", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("NOV", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("DEC", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("JAN", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("FEB", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("MAR", GetType(Double)).DefaultValue = 0
            summary.Columns.Add("TOTAL", GetType(Double)).DefaultValue = 0
            If ValidateFilters() Then
                TXT_MSG.Text = "Generating GSTR-1 Summary. Please wait.."
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor
                book.Load(GSTR1Template)
                ' One progress step per template sheet, including the sheets that are skipped.
                PBAR_CTRL.Properties.Maximum = book.Sheets.Count
                For Each sheet As C1.C1Excel.XLSheet In book.Sheets
                    sheetIndex += 1
                    ' The template's sheet names decide which summary blocks exist, so adding a
                    ' sheet to the template adds a block here.
                    Select Case sheet.Name.ToUpper
                        ' These sheets get no rows, but sheetIndex has already advanced, so the
                        ' numbers in SHEET_HEADER can have gaps.
                        Case "DOCS", "HELP INSTRUCTION", "MASTER"
                        ' HSN sheets return a single totals row with named tax columns, so they
                        ' use their own query and a positional arrange step.
                        Case "HSN(B2B)", "HSN(B2C)"
                            CreateRow(summary, sheet.Name, reportPeriod, sheetIndex)
                            For i As Integer = 0 To CMB_MONTHS.Properties.Items.Count - 1
                                If CMB_MONTHS.Properties.Items(i).CheckState = CheckState.Checked Then
                                    monthNumber = CInt(CMB_MONTHS.Properties.Items(i).Value)
                                    sourceData.Reset()
                                    whereClause = GetWhere(sheet.Name, False, monthNumber)
                                    ' An empty clause from GetWhere means this sheet has no data
                                    ' source for the month. The month is skipped and its column
                                    ' stays 0.
                                    If whereClause.Trim.Length > 0 Then
                                        whereClause = "where (1=1) " & whereClause
                                        sourceData = GetHSNSummaryData(whereClause)
                                        If sourceData.Rows.Count > 0 Then ArrangeHSNSummaryData(sourceData, summary, monthNumber, sheet.Name)
                                    End If
                                End If
                                ' Runs on every pass of the month loop. The totals are rebuilt
                                ' from all twelve columns each time, so the value left after the
                                ' last pass is correct.
                                SetTotal(summary, sheet.Name)
                            Next
                        Case Else
                            CreateRow(summary, sheet.Name, reportPeriod, sheetIndex)
                            For i As Integer = 0 To CMB_MONTHS.Properties.Items.Count - 1
                                If CMB_MONTHS.Properties.Items(i).CheckState = CheckState.Checked Then
                                    monthNumber = CInt(CMB_MONTHS.Properties.Items(i).Value)
                                    sourceData.Reset()
                                    whereClause = GetWhere(sheet.Name, False, monthNumber)
                                    If whereClause.Trim.Length > 0 Then
                                        whereClause = "where (1=1) " & whereClause
                                        sourceData = GetSummaryData(whereClause)
                                        ' The sheet name is passed as given, while CreateRow
                                        ' stored it upper-cased. The Select filter still matches
                                        ' because DataTable string comparison ignores case unless
                                        ' CaseSensitive is set.
                                        If sourceData.Rows.Count > 0 Then ArrangeSummaryData(sourceData, summary, monthNumber, sheet.Name)
                                    End If
                                End If
                                SetTotal(summary, sheet.Name)
                            Next
                    End Select
                    PBAR_CTRL.PerformStep()
                    Application.DoEvents()
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateSummary]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Only the last table from the month loop is still referenced here. The tables
            ' replaced earlier in the loop were reset but are not disposed in this block.
            If Not IsNothing(sourceData) Then sourceData.Dispose()
            book = Nothing
            PBAR_CTRL.EditValue = 0
            CMB_MONTHS.Enabled = True
            BTN_EXP_GSTR1.Enabled = True
            BTN_SUMARY.Enabled = True
            TXT_MSG.Text = " "
            Me.Cursor = Cursors.Default
        End Try
        Return summary
    End Function

    ''' <summary>
    ''' Adds one block of five rows per sheet, IDs 1–5 in the fixed order AV, IGST, CGST, SGST,
    ''' CESS. ArrangeHSNSummaryData depends on this order.
    ''' </summary>
    Private Sub CreateRow(dt As DataTable, sheet_name As String, report_period As String, SheetHeaderIndex As Integer)
        Dim row As DataRow
        Try
            For i As Integer = 1 To 5
                row = dt.NewRow
                row("ID") = i
                ' A sheet index of 4 and the name "b2b" give "04_B2B". The zero-padded prefix
                ' keeps blocks in template order when headers are sorted as text.
                row("SHEET_HEADER") = SheetHeaderIndex.ToString("00") & "_" & sheet_name.Trim.ToUpper
                row("SHEET") = sheet_name.Trim.ToUpper
                row("PERIOD") = report_period
                Select Case i
                    Case 1
                        row("TAX_TYPE") = "AV"
                    Case 2
                        row("TAX_TYPE") = "IGST"
                    Case 3
                        row("TAX_TYPE") = "CGST"
                    Case 4
                        row("TAX_TYPE") = "SGST"
                    Case 5
                        row("TAX_TYPE") = "CESS"
                End Select
                dt.Rows.Add(row)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[CreateRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Each source row must carry TAX_TYPE and AMOUNT. The amount goes into the month column of the
    ''' row in this sheet's block with the same tax type. A tax type outside the five is ignored,
    ''' and a repeated one overwrites the earlier amount.
    ''' </summary>
    Private Function ArrangeSummaryData(source_data As DataTable, dt As DataTable, month_number As Integer, sheet_name As String) As Boolean
        Dim result As Boolean = False
        Dim rows() As DataRow
        Dim monthColumn As String = ""
        Try
            monthColumn = GetMonthColumn(month_number)
            For Each sourceRow As DataRow In source_data.Rows
                rows = dt.Select("SHEET='" & sheet_name & "' and TAX_TYPE='" & sourceRow("TAX_TYPE") & "'", "ID")
                For i As Integer = 0 To rows.Length - 1
                    rows(i)(monthColumn) = sourceRow("AMOUNT")
                Next
            Next
            ' Commits the edits so the table has no pending changes when it is handed to the
            ' printer.
            dt.AcceptChanges()
            result = True
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[ArrangeSummaryData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rows = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Only the first source row is read. Block rows are taken in ID order and filled by position:
    ''' ACC_VALUE to AV, then IGST, CGST, SGST and CESS. Changing the row order in CreateRow would
    ''' put amounts under the wrong tax type.
    ''' </summary>
    Private Function ArrangeHSNSummaryData(source_data As DataTable, dt As DataTable, month_number As Integer, sheet_name As String) As Boolean
        Dim result As Boolean = False
        Dim rows() As DataRow
        Dim monthColumn As String = ""
        Try
            monthColumn = GetMonthColumn(month_number)
            ' Returns the five rows of this sheet's block. Any extra rows would fall outside cases
            ' 0–4 and stay unchanged.
            rows = dt.Select("SHEET='" & sheet_name & "'", "ID")
            For i As Integer = 0 To rows.Length - 1
                Select Case i
                    Case 0
                        rows(i)(monthColumn) = source_data.Rows(0)("ACC_VALUE")
                    Case 1
                        rows(i)(monthColumn) = source_data.Rows(0)("IGST")
                    Case 2
                        rows(i)(monthColumn) = source_data.Rows(0)("CGST")
                    Case 3
                        rows(i)(monthColumn) = source_data.Rows(0)("SGST")
                    Case 4
                        rows(i)(monthColumn) = source_data.Rows(0)("CESS")
                End Select
            Next
            dt.AcceptChanges()
            result = True
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[ArrangeHSNSummaryData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rows = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Maps calendar month numbers 1–12 to the column names. Any other value returns an empty
    ''' string, and using that as a column name raises an error that the calling Arrange function's
    ''' Catch shows.
    ''' </summary>
    Private Function GetMonthColumn(month_number As Integer) As String
        Dim column As String = ""
        Select Case month_number
            Case 1
                column = "JAN"
            Case 2
                column = "FEB"
            Case 3
                column = "MAR"
            Case 4
                column = "APR"
            Case 5
                column = "MAY"
            Case 6
                column = "JUN"
            Case 7
                column = "JUL"
            Case 8
                column = "AUG"
            Case 9
                column = "SEP"
            Case 10
                column = "OCT"
            Case 11
                column = "NOV"
            Case 12
                column = "DEC"
        End Select
        Return column
    End Function

    ''' <summary>
    ''' Recomputes TOTAL for each of the five rows of the sheet as the sum of the twelve month
    ''' columns. For example, APR 100 and MAY 250.5 with other months 0 give 350.5. Val turns any
    ''' value that is not numeric into 0.
    ''' </summary>
    Private Sub SetTotal(dt As DataTable, sheet_name As String)
        Dim total As Double = 0
        Dim rows() As DataRow
        Try
            rows = dt.Select("SHEET='" & sheet_name & "'", "ID")
            For i As Integer = 0 To rows.Length - 1
                total = 0
                ' Columns are matched by name, so ID, PERIOD and TOTAL itself are never added into
                ' the sum.
                For Each col As DataColumn In dt.Columns
                    Select Case col.ColumnName.ToUpper
                        Case "APR", "MAY", "JUN", "JUL", "AUG", "SEP", "OCT", "NOV", "DEC", "JAN", "FEB", "MAR"
                            total += Val(rows(i)(col.ColumnName))
                    End Select
                Next
                rows(i)("TOTAL") = total
            Next
            dt.AcceptChanges()
        Catch ex As Exception
            XtraMessageBox.Show("[SetTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rows = Nothing
        End Try
    End Sub
End Class
