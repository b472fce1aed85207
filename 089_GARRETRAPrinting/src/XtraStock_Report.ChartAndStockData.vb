' Builds the rows of the stock report table dtble_report and draws them as three charts, one each
' for grey, mill and finish stock. GetWhere builds an SQL filter on bill date, company and account
' ids. WriteOpeningData adds one opening-stock row, using the balances read by GetOpeningBalance
' and summed by AddOpening. WriteStockData passes each row of a result table to WritStockDataRow
' and moves a progress bar as it goes. GenerateChartData only reads dtble_report, so the charts
' show whatever rows were added before it runs. CMB_STOCK_ON's index (0 or 1) decides which
' opening column is used and how totals are formatted.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Validators

Partial Public Class XtraStock_Report
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds the three rotated stacked-bar charts from a sorted copy of dtble_report. Each chart
    ''' is bound to the same copy and gets four series: three movement columns and a running-balance
    ''' column, all keyed by "period". It also writes the current-stock total into each layout group
    ''' caption.
    ''' </summary>
    Private Sub GenerateChartData()
        'Step 1. Create Series objects.

        'GREY
        Dim SRS_GREY_INWARD As New DevExpress.XtraCharts.Series("INWARD", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_GREY_OUTWARD As New DevExpress.XtraCharts.Series("OUTWARD", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_GREY_RETURN As New DevExpress.XtraCharts.Series("RETURN", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_GREY_STOCK As New DevExpress.XtraCharts.Series("STOCK", DevExpress.XtraCharts.ViewType.StackedBar)
        ' These totals are computed before the Try, so an error here reaches the caller instead of
        ' the message box. For example, if every grey_balance value is null, Compute returns
        ' DBNull and CDbl of DBNull throws.
        Dim CUR_GREY_STOCK As Double = CDbl(Me.dtble_report.Compute("sum(grey_balance)", String.Empty))
        'MILL
        Dim SRS_MILL_INWARD As New DevExpress.XtraCharts.Series("INWARD", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_MILL_OUTWARD As New DevExpress.XtraCharts.Series("OUTWARD", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_MILL_SHORTAGE As New DevExpress.XtraCharts.Series("SHORTAGE", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_MILL_STOCK As New DevExpress.XtraCharts.Series("STOCK", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim CUR_MILL_STOCK As Double = CDbl(Me.dtble_report.Compute("sum(mill_balance)", String.Empty))
        'FINISH
        Dim SRS_FINISH_INWARD As New DevExpress.XtraCharts.Series("INWARD", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_FINISH_OUTWARD As New DevExpress.XtraCharts.Series("OUTWARD", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_FINISH_RETURN As New DevExpress.XtraCharts.Series("RETURN", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim SRS_FINISH_STOCK As New DevExpress.XtraCharts.Series("STOCK", DevExpress.XtraCharts.ViewType.StackedBar)
        Dim CUR_FINISH_STOCK As Double = CDbl(Me.dtble_report.Compute("sum(finish_balance)", String.Empty))

        Try
            ' The sort stays on dtble_report.DefaultView after this method returns. ToTable copies
            ' the rows in descending uniq_id order, so the opening row (uniq_id 0) comes last in
            ' DT.
            Me.dtble_report.DefaultView.Sort = "uniq_id DESC"

            'READ DATA TABLE
            Dim DT As DataTable = Me.dtble_report.DefaultView.ToTable

            'Step 2: Set the source of data from which the chart will import information.

            Me.ChartCtrl_Grey.AnimationStartMode = DevExpress.XtraCharts.ChartAnimationMode.OnDataChangedOnly
            ' The old series are cleared before new ones are added, so each call replaces the
            ' series rather than piling up duplicates.
            Me.ChartCtrl_Grey.ClearCache()
            Me.ChartCtrl_Grey.ClearSelection()
            Me.ChartCtrl_Grey.Series.Clear()
            Me.ChartCtrl_Grey.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.True

            ' Every series uses "period" as its argument, so points from the four series that
            ' share a period stack into one bar. The opening row's period is "OPENING STOCK".
            SRS_GREY_INWARD.DataSource = DT
            SRS_GREY_INWARD.ArgumentDataMember = "period"
            SRS_GREY_INWARD.ValueDataMembers.AddRange(New String() {"grey_inward"})

            SRS_GREY_OUTWARD.DataSource = DT
            SRS_GREY_OUTWARD.ArgumentDataMember = "period"
            SRS_GREY_OUTWARD.ValueDataMembers.AddRange(New String() {"grey_outward"})

            SRS_GREY_RETURN.DataSource = DT
            SRS_GREY_RETURN.ArgumentDataMember = "period"
            SRS_GREY_RETURN.ValueDataMembers.AddRange(New String() {"grey_return"})

            SRS_GREY_STOCK.DataSource = DT
            SRS_GREY_STOCK.ArgumentDataMember = "period"
            ' The stock series plots the running balance and hides its point labels. The three
            ' movement series keep their default label setting.
            SRS_GREY_STOCK.ValueDataMembers.AddRange(New String() {"grey_running_balance"})
            SRS_GREY_STOCK.LabelsVisibility = DevExpress.Utils.DefaultBoolean.False

            ' The order of this array is the order in which segments stack in each bar.
            Me.ChartCtrl_Grey.Series.AddRange(New DevExpress.XtraCharts.Series() {SRS_GREY_INWARD, SRS_GREY_OUTWARD, SRS_GREY_RETURN, SRS_GREY_STOCK})

            ' The casts below expect an XY diagram, which the StackedBar series give. Another view
            ' type would make the cast throw, and the Catch would then show the error.
            CType(Me.ChartCtrl_Grey.Diagram, DevExpress.XtraCharts.XYDiagram2D).EnableAxisXZooming = True

            Me.ChartCtrl_Grey.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
            ' Rotated makes the bars horizontal. The period axis is hidden, so only the value axis
            ' shows.
            DirectCast(Me.ChartCtrl_Grey.Diagram, DevExpress.XtraCharts.XYDiagram).Rotated = True
            DirectCast(Me.ChartCtrl_Grey.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Visibility = DevExpress.Utils.DefaultBoolean.False
            DirectCast(Me.ChartCtrl_Grey.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Visibility = DevExpress.Utils.DefaultBoolean.True

            'Step 3: Animate the chart
            Me.ChartCtrl_Grey.Animate()
            ' Index 0 formats the total with no decimals and any other index with two. For
            ' example, 1234.567 shows as "1235" or "1234.57".
            If Me.CMB_STOCK_ON.SelectedIndex = 0 Then
                Me.LayoutControlGroup4.Text = "<color=0, 0, 255>GREY</color> <b>STOCK</b> <color=255, 0, 0>  [Current Stock: " & CUR_GREY_STOCK.ToString("0") & "] </color>"
            Else
                Me.LayoutControlGroup4.Text = "<color=0, 0, 255>GREY</color> <b>STOCK</b> <color=255, 0, 0>  [Current Stock: " & CUR_GREY_STOCK.ToString("0.00") & "] </color>"
            End If

            'MILL
            Me.ChartCtrl_Mill.AnimationStartMode = DevExpress.XtraCharts.ChartAnimationMode.OnDataChangedOnly
            Me.ChartCtrl_Mill.ClearCache()
            Me.ChartCtrl_Mill.ClearSelection()

            Me.ChartCtrl_Mill.Series.Clear()
            Me.ChartCtrl_Mill.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.True

            SRS_MILL_INWARD.DataSource = DT
            SRS_MILL_INWARD.ArgumentDataMember = "period"
            SRS_MILL_INWARD.ValueDataMembers.AddRange(New String() {"mill_inward"})

            SRS_MILL_OUTWARD.DataSource = DT
            SRS_MILL_OUTWARD.ArgumentDataMember = "period"
            SRS_MILL_OUTWARD.ValueDataMembers.AddRange(New String() {"mill_outward"})

            SRS_MILL_SHORTAGE.DataSource = DT
            SRS_MILL_SHORTAGE.ArgumentDataMember = "period"
            SRS_MILL_SHORTAGE.ValueDataMembers.AddRange(New String() {"mill_shortage"})

            SRS_MILL_STOCK.DataSource = DT
            SRS_MILL_STOCK.ArgumentDataMember = "period"
            SRS_MILL_STOCK.ValueDataMembers.AddRange(New String() {"mill_running_balance"})
            SRS_MILL_STOCK.LabelsVisibility = DevExpress.Utils.DefaultBoolean.False

            ' The mill chart stacks OUTWARD before INWARD. The opening row puts its mill balance
            ' into MILL_OUTWARD.
            Me.ChartCtrl_Mill.Series.AddRange(New DevExpress.XtraCharts.Series() {SRS_MILL_OUTWARD, SRS_MILL_INWARD, SRS_MILL_SHORTAGE, SRS_MILL_STOCK})

            ' Axis zooming is turned on for the grey chart only.
            CType(Me.ChartCtrl_Mill.Diagram, DevExpress.XtraCharts.XYDiagram2D).EnableAxisXZooming = False

            Me.ChartCtrl_Mill.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
            DirectCast(Me.ChartCtrl_Mill.Diagram, DevExpress.XtraCharts.XYDiagram).Rotated = True
            DirectCast(Me.ChartCtrl_Mill.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Visibility = DevExpress.Utils.DefaultBoolean.False
            DirectCast(Me.ChartCtrl_Mill.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Visibility = DevExpress.Utils.DefaultBoolean.True

            'Step 3: Animate the chart
            Me.ChartCtrl_Mill.Animate()

            If Me.CMB_STOCK_ON.SelectedIndex = 0 Then
                Me.LayoutControlGroup6.Text = "<color=0, 0, 255>MILL</color> <b>STOCK</b> <color=255, 0, 0>  [Current Stock: " & CUR_MILL_STOCK.ToString("0") & "] </color>"
            Else
                Me.LayoutControlGroup6.Text = "<color=0, 0, 255>MILL</color> <b>STOCK</b> <color=255, 0, 0>  [Current Stock: " & CUR_MILL_STOCK.ToString("0.00") & "] </color>"
            End If

            'FINISH
            Me.ChartCtrl_Finish.AnimationStartMode = DevExpress.XtraCharts.ChartAnimationMode.OnDataChangedOnly
            Me.ChartCtrl_Finish.ClearCache()
            Me.ChartCtrl_Finish.ClearSelection()
            Me.ChartCtrl_Finish.Series.Clear()
            Me.ChartCtrl_Finish.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.True

            SRS_FINISH_INWARD.DataSource = DT
            SRS_FINISH_INWARD.ArgumentDataMember = "period"
            SRS_FINISH_INWARD.ValueDataMembers.AddRange(New String() {"finish_inward"})

            SRS_FINISH_OUTWARD.DataSource = DT
            SRS_FINISH_OUTWARD.ArgumentDataMember = "period"
            SRS_FINISH_OUTWARD.ValueDataMembers.AddRange(New String() {"finish_outward"})

            SRS_FINISH_RETURN.DataSource = DT
            SRS_FINISH_RETURN.ArgumentDataMember = "period"
            SRS_FINISH_RETURN.ValueDataMembers.AddRange(New String() {"finish_return"})

            SRS_FINISH_STOCK.DataSource = DT
            SRS_FINISH_STOCK.ArgumentDataMember = "period"
            SRS_FINISH_STOCK.ValueDataMembers.AddRange(New String() {"finish_running_balance"})
            SRS_FINISH_STOCK.LabelsVisibility = DevExpress.Utils.DefaultBoolean.False

            Me.ChartCtrl_Finish.Series.AddRange(New DevExpress.XtraCharts.Series() {SRS_FINISH_INWARD, SRS_FINISH_OUTWARD, SRS_FINISH_RETURN, SRS_FINISH_STOCK})

            CType(Me.ChartCtrl_Finish.Diagram, DevExpress.XtraCharts.XYDiagram2D).EnableAxisXZooming = False

            Me.ChartCtrl_Finish.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
            DirectCast(Me.ChartCtrl_Finish.Diagram, DevExpress.XtraCharts.XYDiagram).Rotated = True
            DirectCast(Me.ChartCtrl_Finish.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Visibility = DevExpress.Utils.DefaultBoolean.False
            DirectCast(Me.ChartCtrl_Finish.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.Visibility = DevExpress.Utils.DefaultBoolean.True

            'Step 3: Animate the chart
            Me.ChartCtrl_Finish.Animate()

            If Me.CMB_STOCK_ON.SelectedIndex = 0 Then
                Me.LayoutControlGroup5.Text = "<color=0, 0, 255>FINISH</color> <b>STOCK</b> <color=255, 0, 0>  [Current Stock: " & CUR_FINISH_STOCK.ToString("0") & "] </color>"
            Else
                Me.LayoutControlGroup5.Text = "<color=0, 0, 255>FINISH</color> <b>STOCK</b> <color=255, 0, 0>  [Current Stock: " & CUR_FINISH_STOCK.ToString("0.00") & "] </color>"
            End If

        Catch EX As Exception
            ' If a step fails, the charts keep whatever they had been given up to that point.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateChartData]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a WHERE-clause fragment without the WHERE keyword. With LoadOpening, it covers the
    ''' company period start up to the day before the From date. Otherwise it covers the From to To
    ''' range. Each range also filters on company and account ids.
    ''' </summary>
    Private Function GetWhere(ByVal StockModule As String, ByVal LoadOpening As Boolean) As String
        Dim MQuery As String = ""
        Dim accountsids As String = ""
        Try
            accountsids = GetAccountsIds(StockModule)
            ' If there are no account ids, the result is an empty string, and the caller gets no
            ' filter at all.
            If accountsids.Length > 0 Then
                If LoadOpening = True Then
                    Dim Companystart As Date = verify.GetCompanyPediodStart(companyid, mysql_conn, 0, "")
                    ' If From is the 10th, the opening range ends on the 9th, so opening rows and
                    ' rows inside the period never overlap.
                    Dim MTo = DateAdd(DateInterval.Day, -1, Date.Parse(Me.TXT_DT_FROM.EditValue))
                    ' In a custom format, the "/" becomes the current culture's date separator.
                    MQuery = "(billmaster.billdate between '" & Companystart.ToString("yyyy/MM/dd") & "' and '" & MTo.ToString("yyyy/MM/dd") & "') "
                Else
                    MQuery = "(billmaster.billdate between '" & Date.Parse(Me.TXT_DT_FROM.EditValue).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(Me.TXT_DT_TO.EditValue).ToString("yyyy/MM/dd") & "') "
                End If
                MQuery &= "and (billmaster.coid=" & companyid & ") "
                ' accountsids is placed directly after "in", so GetAccountsIds must return a list
                ' that already has its brackets.
                MQuery &= "and (billmaster.mnuactransid in " & accountsids & ") "
            End If
        Catch EX As Exception
            ' On failure, the caller gets whatever MQuery held by then. It is empty if the failure
            ' came before the date clause.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWhere]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return MQuery
    End Function

    Private Sub WriteOpeningData()
        Dim row_stock As DataRow
        ' REP_PERIOD always shows the full From to To range, even though the balances come from
        ' the opening query.
        Dim period As String = Date.Parse(Me.TXT_DT_FROM.EditValue).ToString("dd/MM/yyyy") & " to " & Date.Parse(Me.TXT_DT_TO.EditValue).ToString("dd/MM/yyyy")
        Try
            Dim dt As DataTable = GetOpeningBalance()
            row_stock = Me.dtble_report.NewRow
            ' UNIQ_ID 0 puts this row last when GenerateChartData sorts by uniq_id in descending
            ' order.
            row_stock.Item("UNIQ_ID") = 0
            row_stock.Item("STOCK_ON") = Me.CMB_STOCK_ON.Text
            row_stock.Item("MONTH_HEAD") = "OPENING STOCK"
            row_stock.Item("REP_PERIOD") = period
            row_stock.Item("PERIOD") = "OPENING STOCK"
            ' A Nothing table means GetOpeningBalance failed and has already shown its error, so
            ' every movement column is set to zero.
            If Not IsNothing(dt) Then
                For Each R As DataRow In dt.Rows
                    ' Module matching is exact and case-sensitive, and rows of any other module
                    ' are skipped. If dt holds several rows for one module, their values are
                    ' added together.
                    Select Case R.Item("module").ToString()
                        Case "GREY"
                            ' Only index 0 (pieces) and index 1 (quantity) are handled. Any other
                            ' index leaves this module's columns at their new-row defaults.
                            Select Case CMB_STOCK_ON.SelectedIndex
                                Case 0
                                    'PCS
                                    row_stock.Item("GREY_INWARD") = AddOpening(row_stock.Item("GREY_INWARD"), R.Item("op_pcs"))
                                    ' The two other columns are reset to zero for each matching
                                    ' row. Repeated rows for a module therefore change only the
                                    ' summed column.
                                    row_stock.Item("GREY_OUTWARD") = 0
                                    row_stock.Item("GREY_RETURN") = 0
                                Case 1
                                    'MTR
                                    row_stock.Item("GREY_INWARD") = AddOpening(row_stock.Item("GREY_INWARD"), R.Item("op_qty"))
                                    row_stock.Item("GREY_OUTWARD") = 0
                                    row_stock.Item("GREY_RETURN") = 0
                            End Select
                        Case "MILL"
                            Select Case CMB_STOCK_ON.SelectedIndex
                                Case 0
                                    'PCS
                                    row_stock.Item("MILL_OUTWARD") = AddOpening(row_stock.Item("MILL_OUTWARD"), R.Item("op_pcs"))
                                    row_stock.Item("MILL_INWARD") = 0
                                    row_stock.Item("MILL_SHORTAGE") = 0
                                Case 1
                                    'MTR
                                    row_stock.Item("MILL_OUTWARD") = AddOpening(row_stock.Item("MILL_OUTWARD"), R.Item("op_qty"))
                                    row_stock.Item("MILL_INWARD") = 0
                                    row_stock.Item("MILL_SHORTAGE") = 0
                            End Select
                        Case "FINISH"
                            Select Case CMB_STOCK_ON.SelectedIndex
                                Case 0
                                    'PCS
                                    row_stock.Item("FINISH_INWARD") = AddOpening(row_stock.Item("FINISH_INWARD"), R.Item("op_pcs"))
                                    row_stock.Item("FINISH_OUTWARD") = 0
                                    row_stock.Item("FINISH_RETURN") = 0
                                Case 1
                                    'MTR
                                    row_stock.Item("FINISH_INWARD") = AddOpening(row_stock.Item("FINISH_INWARD"), R.Item("op_qty"))
                                    row_stock.Item("FINISH_OUTWARD") = 0
                                    row_stock.Item("FINISH_RETURN") = 0
                            End Select
                    End Select
                Next
            Else
                row_stock.Item("GREY_INWARD") = 0
                row_stock.Item("GREY_OUTWARD") = 0
                row_stock.Item("GREY_RETURN") = 0

                row_stock.Item("MILL_OUTWARD") = 0
                row_stock.Item("MILL_INWARD") = 0
                row_stock.Item("MILL_SHORTAGE") = 0

                row_stock.Item("FINISH_INWARD") = 0
                row_stock.Item("FINISH_OUTWARD") = 0
                row_stock.Item("FINISH_RETURN") = 0
            End If
            ' The row is added as the last step. An exception before this point leaves
            ' dtble_report unchanged.
            Me.dtble_report.Rows.Add(row_stock)
        Catch EX As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[WriteOpeningData]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row_stock = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Adds two values while treating Nothing or DBNull as missing. For example, op_pcs rows of 10
    ''' and then 5 give 10 (the current value is DBNull), then 15. If both values are missing, the
    ''' second one comes back as it was, so the column can stay DBNull.
    ''' </summary>
    Private Function AddOpening(ByVal current As Object, ByVal value As Object) As Object
        If IsDBNull(current) OrElse current Is Nothing Then Return value
        If IsDBNull(value) OrElse value Is Nothing Then Return current
        ' Both values go through Decimal, so a non-numeric value throws, and WriteOpeningData's
        ' Catch handles it.
        Return CDec(current) + CDec(value)
    End Function

    ''' <summary>
    ''' Reads every opening-balance row for the company, tagged with its stock module. It returns
    ''' Nothing if the query fails.
    ''' </summary>
    Private Function GetOpeningBalance() As DataTable
        Dim DTbl_Grey As DataTable = Nothing
        Dim MQuery As String = ""
        Try
            ' Because of the left join, a row with no matching stktype has a null module. Its
            ' ToString is an empty string, so WriteOpeningData's Select Case skips it.
            MQuery = "select stktype.module,stktype_trans.op_pcs,stktype_trans.op_qty,stktype_trans.op_amt " &
                     "from stktype_trans " &
                     "left join stktype on (stktype_trans.stkt_id=stktype.trnasid) " &
                     "where (companyid=" & companyid & ")"
            DTbl_Grey = comn_func.GetData(MQuery, Me.mysql_conn, False)
        Catch EX As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetOpeningBalance]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DTbl_Grey
    End Function

    ''' <summary>
    ''' Returns True only when every row of d went through WritStockDataRow without it returning
    ''' False. The first False stops the loop, and any later rows are not written.
    ''' </summary>
    Private Function WriteStockData(ByVal d As DataTable, ByVal StockModule As String, ByVal LoadOpening As Boolean) As Boolean
        WriteStockData = False
        Try
            Me.PBAR_CTRL.Position = 0
            ' The bar moves by its Step setting on each row. An empty table sets Maximum to 0 and
            ' returns True at once.
            Me.PBAR_CTRL.Properties.Maximum = d.Rows.Count
            'ROW
            For Each dr As DataRow In d.Rows
                ' Exit Function leaves the result False, and the Finally block still runs.
                If WritStockDataRow(dr, StockModule, LoadOpening) = False Then Exit Function
                Me.PBAR_CTRL.PerformStep()
                ' DoEvents processes pending window messages, so the progress bar repaints during
                ' a long loop.
                Application.DoEvents()
            Next
            WriteStockData = True
        Catch EX As Exception
            WriteStockData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[WriteStockData]" & vbCrLf & EX.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The bar is reset on every exit path: success, early exit and error.
            Me.PBAR_CTRL.Position = 0
        End Try
    End Function

End Class
