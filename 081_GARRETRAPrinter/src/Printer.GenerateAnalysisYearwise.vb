' Builds one table for a year-wise account analysis by running the same analysis against up to
' three yearly databases over one shared connection. For each year it switches _CONN's database,
' maps the requested from and to dates into that database's company period with DateInPeriod,
' writes them to the shared report date fields, and calls GetAccountAnalysisYearWise. The results
' are stacked in Y1, Y2, Y3 order into a table whose columns are the union of all results plus
' per-year copies of the figures, with year headers taken from the database names. The shared date
' fields and the connection's database are changed during the run and put back in Finally, so the
' caller finds them as before, even after an error.
Imports MySql.Data.MySqlClient
Imports DevExpress.Printing
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraBars.Ribbon.Customization
Imports DevExpress.XtraBars.Docking2010
Imports GARRETRA.Core.Config
Imports DevExpress.XtraCharts
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.Native
Imports DevExpress.XtraReports
Imports GARRETRA.Validator.Interface

Partial Public Class Printer

    ''' <summary>
    ''' Returns the combined table even when the Catch runs. After an error the caller may get the
    ''' columns built so far and some rows or none, because the error is only shown in a message box
    ''' and not rethrown.
    ''' </summary>
    Private Function GenerateAnalysisYearwise() As DataTable
        ' Saved so the Finally block can switch the connection back after the per-year
        ' ChangeDatabase calls.
        Dim con_DatabaseName As String = _CONN.Database

        Dim GetY1Data As New DataTable
        Dim GetY2Data As New DataTable
        Dim GetY3Data As New DataTable
        Dim GetReportData As New DataTable

        ' Each year block maps from these originals, not from the previous year's mapped dates.
        ' Finally writes them back to the shared fields.
        Dim tmpFromDate As Date = _ReportParamFromDate
        Dim tmpToDate As Date = _ReportParamToDate

        Dim newRow As DataRow

        Try
            Dim tmpY1Database As String = ""
            Dim tmpY2Database As String = ""
            Dim tmpY3Database As String = ""

            ' A name that is blank or whitespace after this call skips its whole year block. That
            ' year's table then stays a new DataTable with no columns and no rows.
            _COMNFUNC.GetThreeYearDatabasesForYearWiseReports(tmpY1Database, tmpY2Database, tmpY3Database, _CONN)

            Dim Start_Date As String = ""
            Dim End_Date As String = ""
            Dim tmpYear As Integer = 0
            Dim tmpYear1 As Integer = 0
            Dim tmpPeriodStart As Date
            Dim tmpPeriodEnd As Date

            ' The database is switched before the period lookups because they take _CONN, so the
            ' period read is that of the database about to be queried. The date fields are set
            ' after the lookups and before the analysis call.
            If tmpY1Database.Trim.Length > 0 Then

                _CONN.ChangeDatabase(tmpY1Database)

                ' Each date takes the year in which its day and month fall within the period. For
                ' example, a range of 1 April to 31 March over a period from 2022 to 2023 becomes
                ' 1/4/2022 to 31/3/2023, and 1 January to 31 March becomes 1/1/2023 to 31/3/2023.
                tmpPeriodStart = _Validator.GetCompanyPediodStart(_ReportParamCompanyID, _CONN, 0, "")
                tmpPeriodEnd = _Validator.GetCompanyPediodEnd(_ReportParamCompanyID, _CONN, 0, "")

                Start_Date = tmpFromDate.Day
                End_Date = tmpFromDate.Month

                ' The date is built from numbers, so the current culture doesn't affect it. A day
                ' that doesn't exist in the target year, such as 29/2 in a non-leap year, becomes
                ' the last day of that month.
                _ReportParamFromDate = DateInPeriod(tmpFromDate, tmpPeriodStart, tmpPeriodEnd)

                Start_Date = tmpToDate.Day
                End_Date = tmpToDate.Month
                ' The to date is mapped on its own. With a period of 1/4/2022 to 31/3/2023, a from
                ' date of 1 March (key 301 < 401) becomes 1/3/2023, while a to date of 30 April
                ' (430 ≥ 401) becomes 30/4/2022, which is earlier than the from date.
                _ReportParamToDate = DateInPeriod(tmpToDate, tmpPeriodStart, tmpPeriodEnd)

                ' The call takes no arguments. Between the three calls, this method changes only
                ' the connection's database and the two report date fields.
                GetY1Data = GetAccountAnalysisYearWise()
            End If

            If tmpY2Database.Trim.Length > 0 Then

                ' The period is looked up again after this switch, so the dates are mapped into
                ' this database's period rather than reusing the first year's.
                _CONN.ChangeDatabase(tmpY2Database)

                tmpPeriodStart = _Validator.GetCompanyPediodStart(_ReportParamCompanyID, _CONN, 0, "")
                tmpPeriodEnd = _Validator.GetCompanyPediodEnd(_ReportParamCompanyID, _CONN, 0, "")

                Start_Date = tmpFromDate.Day
                End_Date = tmpFromDate.Month

                _ReportParamFromDate = DateInPeriod(tmpFromDate, tmpPeriodStart, tmpPeriodEnd)

                Start_Date = tmpToDate.Day
                End_Date = tmpToDate.Month
                _ReportParamToDate = DateInPeriod(tmpToDate, tmpPeriodStart, tmpPeriodEnd)

                GetY2Data = GetAccountAnalysisYearWise()

            End If

            If tmpY3Database.Trim.Length > 0 Then

                ' Same steps again for the third database, read into GetY3Data.
                _CONN.ChangeDatabase(tmpY3Database)

                tmpPeriodStart = _Validator.GetCompanyPediodStart(_ReportParamCompanyID, _CONN, 0, "")
                tmpPeriodEnd = _Validator.GetCompanyPediodEnd(_ReportParamCompanyID, _CONN, 0, "")

                Start_Date = tmpFromDate.Day
                End_Date = tmpFromDate.Month

                _ReportParamFromDate = DateInPeriod(tmpFromDate, tmpPeriodStart, tmpPeriodEnd)

                Start_Date = tmpToDate.Day
                End_Date = tmpToDate.Month
                _ReportParamToDate = DateInPeriod(tmpToDate, tmpPeriodStart, tmpPeriodEnd)

                GetY3Data = GetAccountAnalysisYearWise()
            End If

            ' The shared columns come from the third year's result first, then any further columns
            ' of the first and second years. Rows are written by column name, so every column a
            ' year returns exists here even when another year's database name is empty.
            For Each srcTable As DataTable In New DataTable() {GetY3Data, GetY1Data, GetY2Data}
                ' A column keeps the type of the first result that has it. A later year's value
                ' under the same name is converted to that type when copied in.
                For Each col As DataColumn In srcTable.Columns
                    If Not GetReportData.Columns.Contains(col.ColumnName) Then
                        GetReportData.Columns.Add(col.ColumnName, col.DataType)
                    End If
                Next
            Next

            ' These are added after the union, so Columns.Add throws if a year result already has
            ' a column with one of these names, and the Catch shows that error. A DefaultValue of
            ' 0 means a new row starts at 0 in every prefixed figure column, so a row from one
            ' year shows 0 for the other two.
            GetReportData.Columns.Add("Y1_OPENING", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_OPENING", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_OPENING", GetType(Double)).DefaultValue = 0

            GetReportData.Columns.Add("Y1_DR_AMT", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_DR_AMT", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_DR_AMT", GetType(Double)).DefaultValue = 0

            GetReportData.Columns.Add("Y1_CR_AMT", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_CR_AMT", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_CR_AMT", GetType(Double)).DefaultValue = 0

            GetReportData.Columns.Add("Y1_BALANCE", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_BALANCE", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_BALANCE", GetType(Double)).DefaultValue = 0

            GetReportData.Columns.Add("Y1_DR_WITH_OP", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_DR_WITH_OP", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_DR_WITH_OP", GetType(Double)).DefaultValue = 0

            GetReportData.Columns.Add("Y1_CR_WITH_OP", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_CR_WITH_OP", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_CR_WITH_OP", GetType(Double)).DefaultValue = 0

            ' The PCS columns are Integer, unlike the other figure columns, so a PCS value is
            ' converted to Integer when it is copied in.
            GetReportData.Columns.Add("Y1_PCS", GetType(Integer)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_PCS", GetType(Integer)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_PCS", GetType(Integer)).DefaultValue = 0

            GetReportData.Columns.Add("Y1_QTY", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_QTY", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_QTY", GetType(Double)).DefaultValue = 0

            GetReportData.Columns.Add("Y1_PERC", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_PERC", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_PERC", GetType(Double)).DefaultValue = 0

            ' The header columns default to an empty string. Each row gets them set below from the
            ' database names.
            GetReportData.Columns.Add("Y1_HEADER", GetType(String)).DefaultValue = ""
            GetReportData.Columns.Add("Y2_HEADER", GetType(String)).DefaultValue = ""
            GetReportData.Columns.Add("Y3_HEADER", GetType(String)).DefaultValue = ""

            GetReportData.Columns.Add("Y1_TOT_SALES", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y2_TOT_SALES", GetType(Double)).DefaultValue = 0
            GetReportData.Columns.Add("Y3_TOT_SALES", GetType(Double)).DefaultValue = 0

            ' Each Y1 result row becomes one new report row. Rows of different years are appended,
            ' not matched, so an account found in all three years appears as three rows, each with
            ' figures only in its own year's prefixed columns.
            If GetY1Data.Rows.Count > 0 Then
                For Each row As DataRow In GetY1Data.Rows
                    newRow = GetReportData.NewRow()
                    For Each col As DataColumn In GetY1Data.Columns
                        ' Matching on the upper-cased name makes the figure names
                        ' case-insensitive, so "Dr_Amt" goes into Y1_DR_AMT. Every column, matched
                        ' or not, is also copied under its own name, so the unprefixed columns
                        ' hold this row's year values. A DBNull source value is stored as DBNull,
                        ' replacing the 0 default.
                        Select Case col.ColumnName.ToUpper

                            Case "OPENING"
                                newRow("Y1_OPENING") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "DR_AMT"
                                newRow("Y1_DR_AMT") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "CR_AMT"
                                newRow("Y1_CR_AMT") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "BALANCE"
                                newRow("Y1_BALANCE") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "DR_WITH_OP"
                                newRow("Y1_DR_WITH_OP") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "CR_WITH_OP"
                                newRow("Y1_CR_WITH_OP") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "PCS"
                                newRow("Y1_PCS") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "QTY"
                                newRow("Y1_QTY") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "PERC"
                                newRow("Y1_PERC") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "TOT_SALES"
                                newRow("Y1_TOT_SALES") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case Else
                                newRow(col.ColumnName) = row(col.ColumnName)

                        End Select
                    Next

                    ' Every row, whatever its year, gets all three headers, so any single row
                    ' carries the labels for all three years. Replace is case-sensitive and
                    ' reassigns the variable, so from the second row on the name is already
                    ' stripped and this Replace leaves it as it is.
                    If tmpY1Database.Trim.Length > 0 Then
                        tmpY1Database = tmpY1Database.Replace("garretra", "")

                        ' Mid is one-based: this takes characters 1 to 4, then up to 8 characters
                        ' from position 5. Both parts go through an implicit conversion to
                        ' Integer, so a name that isn't digits after the prefix throws. For
                        ' example, "garretra20222023" gives 2022 and 2023 and the header
                        ' "2022-2023".
                        tmpYear = Mid(tmpY1Database, 1, 4)
                        ' Mid returns an empty string when position 5 is past the end. A stripped
                        ' name of "2022" sets tmpYear to 2022 and then throws when converting the
                        ' empty string to Integer.
                        tmpYear1 = Mid(tmpY1Database, 5, 8)

                        ' tmpYear and tmpYear1 are reused by all three header blocks. Each block
                        ' sets both before building its header.
                        newRow("Y1_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        ' A blank database name gives an empty header, and that year's prefixed
                        ' figure columns stay at 0 on every row.
                        newRow("Y1_HEADER") = ""
                    End If
                    If tmpY2Database.Trim.Length > 0 Then
                        tmpY2Database = tmpY2Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY2Database, 1, 4)
                        tmpYear1 = Mid(tmpY2Database, 5, 8)

                        newRow("Y2_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y2_HEADER") = ""

                    End If
                    If tmpY3Database.Trim.Length > 0 Then
                        tmpY3Database = tmpY3Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY3Database, 1, 4)
                        tmpYear1 = Mid(tmpY3Database, 5, 8)

                        newRow("Y3_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y3_HEADER") = ""

                    End If

                    GetReportData.Rows.Add(newRow)
                Next
            End If

            ' Y2 rows are appended after all Y1 rows, so the table's row order is Y1, Y2, Y3,
            ' unlike the Y3-first order used to collect columns.
            If GetY2Data.Rows.Count > 0 Then
                For Each row As DataRow In GetY2Data.Rows
                    newRow = GetReportData.NewRow()
                    For Each col As DataColumn In GetY2Data.Columns

                        Select Case col.ColumnName.ToUpper

                            Case "OPENING"
                                newRow("Y2_OPENING") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "DR_AMT"
                                newRow("Y2_DR_AMT") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "CR_AMT"
                                newRow("Y2_CR_AMT") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "BALANCE"
                                newRow("Y2_BALANCE") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "DR_WITH_OP"
                                newRow("Y2_DR_WITH_OP") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "CR_WITH_OP"
                                newRow("Y2_CR_WITH_OP") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "PCS"
                                newRow("Y2_PCS") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "QTY"
                                newRow("Y2_QTY") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "PERC"
                                newRow("Y2_PERC") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "TOT_SALES"
                                newRow("Y2_TOT_SALES") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case Else
                                newRow(col.ColumnName) = row(col.ColumnName)

                        End Select
                    Next

                    ' If Y1 had rows, the names were already stripped there, and the headers come
                    ' out the same. If it had none, this is the first stripping.
                    If tmpY1Database.Trim.Length > 0 Then
                        tmpY1Database = tmpY1Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY1Database, 1, 4)
                        tmpYear1 = Mid(tmpY1Database, 5, 8)

                        newRow("Y1_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y1_HEADER") = ""
                    End If
                    If tmpY2Database.Trim.Length > 0 Then
                        tmpY2Database = tmpY2Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY2Database, 1, 4)
                        tmpYear1 = Mid(tmpY2Database, 5, 8)

                        newRow("Y2_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y2_HEADER") = ""
                    End If
                    If tmpY3Database.Trim.Length > 0 Then
                        tmpY3Database = tmpY3Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY3Database, 1, 4)
                        tmpYear1 = Mid(tmpY3Database, 5, 8)

                        newRow("Y3_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y3_HEADER") = ""

                    End If

                    GetReportData.Rows.Add(newRow)
                Next
            End If

            ' Y3 rows come last. With all three results empty, no rows are added, so no header
            ' values are written anywhere.
            If GetY3Data.Rows.Count > 0 Then
                For Each row As DataRow In GetY3Data.Rows
                    newRow = GetReportData.NewRow()
                    For Each col As DataColumn In GetY3Data.Columns
                        Select Case col.ColumnName.ToUpper

                            Case "OPENING"
                                newRow("Y3_OPENING") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "DR_AMT"
                                newRow("Y3_DR_AMT") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "CR_AMT"
                                newRow("Y3_CR_AMT") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "BALANCE"
                                newRow("Y3_BALANCE") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "DR_WITH_OP"
                                newRow("Y3_DR_WITH_OP") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "CR_WITH_OP"
                                newRow("Y3_CR_WITH_OP") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "PCS"
                                newRow("Y3_PCS") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "QTY"
                                newRow("Y3_QTY") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case "PERC"
                                newRow("Y3_PERC") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)

                            Case "TOT_SALES"
                                newRow("Y3_TOT_SALES") = row(col.ColumnName)
                                newRow(col.ColumnName) = row(col.ColumnName)
                            Case Else
                                newRow(col.ColumnName) = row(col.ColumnName)

                        End Select
                    Next

                    If tmpY1Database.Trim.Length > 0 Then
                        tmpY1Database = tmpY1Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY1Database, 1, 4)
                        tmpYear1 = Mid(tmpY1Database, 5, 8)

                        newRow("Y1_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y1_HEADER") = ""
                    End If
                    If tmpY2Database.Trim.Length > 0 Then
                        tmpY2Database = tmpY2Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY2Database, 1, 4)
                        tmpYear1 = Mid(tmpY2Database, 5, 8)

                        newRow("Y2_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y2_HEADER") = ""
                    End If
                    If tmpY3Database.Trim.Length > 0 Then
                        tmpY3Database = tmpY3Database.Replace("garretra", "")

                        tmpYear = Mid(tmpY3Database, 1, 4)
                        tmpYear1 = Mid(tmpY3Database, 5, 8)

                        newRow("Y3_HEADER") = tmpYear & "-" & tmpYear1

                    Else
                        newRow("Y3_HEADER") = ""

                    End If


                    GetReportData.Rows.Add(newRow)
                Next
            End If

        Catch ex As Exception
            ' The error is shown and swallowed. Execution continues through Finally and then
            ' returns GetReportData as it stood at the failure.
            XtraMessageBox.Show("[GenerateAnalysisYearwise]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The year tables can be disposed because their values have already been copied into
            ' GetReportData's own rows.
            GetY1Data.Dispose()
            GetY2Data.Dispose()
            GetY3Data.Dispose()
            newRow = Nothing
            ' Restoring here, in Finally, keeps the shared fields from holding the last mapped
            ' year's dates after both success and error.
            _ReportParamFromDate = tmpFromDate
            _ReportParamToDate = tmpToDate
            ' If no database was selected when the method started, the connection stays on the
            ' last yearly database selected. The inequality check skips the call when no switch
            ' took effect.
            If con_DatabaseName.Length > 0 AndAlso _CONN.Database <> con_DatabaseName Then
                _CONN.ChangeDatabase(con_DatabaseName)
            End If
        End Try

        ' Finally has already run, so the caller gets the table with the date fields and the
        ' database restored.
        Return GetReportData
    End Function

    ''' <summary>
    ''' Gives d's day and month the year in which they fall in the period, comparing keys of month
    ''' times 100 plus day. With a period of 1/4/2022 to 31/3/2023, 15 June gives 615 ≥ 401 and so
    ''' 2022, while 10 February gives 210 &lt; 401 and so 2023.
    ''' </summary>
    Private Function DateInPeriod(ByVal d As Date, ByVal periodStart As Date, ByVal periodEnd As Date) As Date
        ' Only the start's day and month are compared, and periodEnd supplies only its year. With
        ' a period starting 1 January, the key 101 is always reached, so every date takes the
        ' start year.
        Dim y As Integer = If(d.Month * 100 + d.Day >= periodStart.Month * 100 + periodStart.Day, periodStart.Year, periodEnd.Year)
        ' Only February's length depends on the year, so the Min changes only 29 February moved
        ' into a non-leap year. Every other day is kept as it is.
        Return New Date(y, d.Month, Math.Min(d.Day, Date.DaysInMonth(y, d.Month)))
    End Function
End Class
