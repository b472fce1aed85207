' Builds a tax summary on this form: two bar charts of input and output GST amounts grouped by GST
' type, and the grid FLX_3B laid out in blocks of heading rows, detail rows and block total rows.
' The row helpers append to FLX_3B and return the row index they reach, so a caller chains them by
' passing one result into the next call. Total rows carry a marker in the headtype column ("OF",
' "IF" or "RC"), and Generate3BTotal later reads those markers to compute per-column net balances
' into FLX_3B_TOT and the balance fields. Each routine catches its own exceptions and shows them
' in a message box tagged with a method name; functions that return a row index return 0 in that
' case.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts
Imports DevExpress.Utils

Partial Public Class xtraGST3B
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds CHART_IN from GetGSTInputData. Because SeriesDataMember and the template's
    ''' ArgumentDataMember both use GSTTYPE, the chart creates one series per distinct GSTTYPE
    ''' value, each with one bar whose height is AMOUNT, and the legend names each type.
    ''' </summary>
    Private Sub PropulateInputChart()
        Try
            CHART_IN.ClearCache()
            CHART_IN.ClearSelection()
            ' Series changes up to the EndUpdate call below are batched, so the chart is not
            ' redrawn after each step.
            CHART_IN.Series.BeginUpdate()

            CHART_IN.Series.Clear()
            CHART_IN.Titles.Clear()

            CHART_IN.SeriesTemplate.LabelsVisibility = DefaultBoolean.False
            CHART_IN.DataSource = GetGSTInputData()
            CHART_IN.SeriesDataMember = "GSTTYPE"

            CHART_IN.Legend.Visibility = DefaultBoolean.True

            CHART_IN.SeriesTemplate.ArgumentDataMember = "GSTTYPE"
            CHART_IN.SeriesTemplate.ValueDataMembers.AddRange("AMOUNT")
            CHART_IN.SeriesTemplate.View = New DevExpress.XtraCharts.SideBySideBarSeriesView()

            CHART_IN.Series.EndUpdate()
            CHART_IN.RefreshData()
        Catch ex As Exception
            XtraMessageBox.Show("[PropulateInputChart]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as PropulateInputChart, applied to CHART_OUT with data from GetGSTOutputData, so
    ''' a change to one chart's setup usually belongs in the other as well.
    ''' </summary>
    Private Sub PropulateOutputChart()
        Try
            CHART_OUT.ClearCache()
            CHART_OUT.ClearSelection()
            CHART_OUT.Series.BeginUpdate()

            CHART_OUT.Series.Clear()
            CHART_OUT.Titles.Clear()

            CHART_OUT.SeriesTemplate.LabelsVisibility = DefaultBoolean.False
            CHART_OUT.DataSource = GetGSTOutputData()
            CHART_OUT.SeriesDataMember = "GSTTYPE"

            CHART_OUT.Legend.Visibility = DefaultBoolean.True

            CHART_OUT.SeriesTemplate.ArgumentDataMember = "GSTTYPE"
            CHART_OUT.SeriesTemplate.ValueDataMembers.AddRange("AMOUNT")
            CHART_OUT.SeriesTemplate.View = New DevExpress.XtraCharts.SideBySideBarSeriesView()

            CHART_OUT.Series.EndUpdate()
            CHART_OUT.RefreshData()
        Catch ex As Exception
            XtraMessageBox.Show("[PropulateOutputChart]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one grid row per DataTable row, starting just below row r, and returns the index of
    ''' the last row written. If d is empty it returns r unchanged, and on an exception it returns
    ''' 0.
    ''' </summary>
    Private Function FillGrid(ByVal d As DataTable, ByVal r As Integer, ByVal NonDeductableNote As Boolean, ByVal BlockName As String, Optional ByVal ShowAsDeducted As Boolean = False, Optional ByVal AccountPrefix As String = "") As Integer
        Dim i As Integer = 0
        Dim lastrow As Integer = r
        Dim Balance As Double = 0
        Try
            With FLX_3B
                ' Sizes the grid so row indexes r+1 through r+d.Rows.Count exist. For example, r=5
                ' with 3 data rows sets Rows.Count to 9, fills rows 6, 7 and 8, and returns 8.
                .Rows.Count = r + d.Rows.Count + 1
                For Each row As DataRow In d.Rows
                    lastrow += 1

                    ' The prefix is appended after a space even when it is empty. BOOK "SALES"
                    ' with prefix "rcm" gives "SALES RCM", and with no prefix it gives "SALES ".
                    .Item(lastrow, _flx3B.ac) = row.Item("BOOK") & " " & AccountPrefix.ToUpper
                    .Item(lastrow, _flx3B.gstperc) = Val(row.Item("GST_RATE")).ToString("0.00")
                    .Item(lastrow, _flx3B.headtype) = " "
                    .Item(lastrow, _flx3B.gstin) = row.Item("COM_GSTIN")
                    .Item(lastrow, _flx3B.lglname) = row.Item("COM_PERSON")
                    .Item(lastrow, _flx3B.year) = row.Item("ACYEAR")
                    .Item(lastrow, _flx3B.period) = row.Item("PERIOD")
                    .Item(lastrow, _flx3B.coname) = row.Item("COM_NAME")
                    .Item(lastrow, _flx3B.blockname) = BlockName.ToUpper.Trim
                    .Item(lastrow, _flx3B.id) = row.Item("ID")
                    .Item(lastrow, _flx3B.menutype) = row.Item("MENU_TYPE")

                    ' Sign rule: with ShowAsDeducted set, all six amounts are negated. Otherwise
                    ' they are negated only when IsthisMenuShowDeducted matches the row's
                    ' MENU_TYPE, and they stay positive in every other case. Negated rows reduce
                    ' the block totals, which add these cells.
                    If Not ShowAsDeducted = True Then
                        If Not IsthisMenuShowDeducted(row.Item("MENU_TYPE"), NonDeductableNote) Then
                            .Item(lastrow, _flx3B.accvlue) = Val(row.Item("GST_ONAMT")).ToString("0.00")
                            .Item(lastrow, _flx3B.igst) = Val(row.Item("IGST")).ToString("0.00")
                            .Item(lastrow, _flx3B.cgst) = Val(row.Item("CGST")).ToString("0.00")
                            .Item(lastrow, _flx3B.sgst) = Val(row.Item("SGST")).ToString("0.00")
                            .Item(lastrow, _flx3B.cess) = Val(row.Item("CESS")).ToString("0.00")
                            .Item(lastrow, _flx3B.totgst) = Val(row.Item("GST_AMT")).ToString("0.00")

                        Else
                            .Item(lastrow, _flx3B.accvlue) = (Val(row.Item("GST_ONAMT")) * -1).ToString("0.00")
                            .Item(lastrow, _flx3B.igst) = (Val(row.Item("IGST")) * -1).ToString("0.00")
                            .Item(lastrow, _flx3B.cgst) = (Val(row.Item("CGST")) * -1).ToString("0.00")
                            .Item(lastrow, _flx3B.sgst) = (Val(row.Item("SGST")) * -1).ToString("0.00")
                            .Item(lastrow, _flx3B.cess) = (Val(row.Item("CESS")) * -1).ToString("0.00")
                            .Item(lastrow, _flx3B.totgst) = (Val(row.Item("GST_AMT")) * -1).ToString("0.00")

                        End If
                    Else
                        .Item(lastrow, _flx3B.accvlue) = (Val(row.Item("GST_ONAMT")) * -1).ToString("0.00")
                        .Item(lastrow, _flx3B.igst) = (Val(row.Item("IGST")) * -1).ToString("0.00")
                        .Item(lastrow, _flx3B.cgst) = (Val(row.Item("CGST")) * -1).ToString("0.00")
                        .Item(lastrow, _flx3B.sgst) = (Val(row.Item("SGST")) * -1).ToString("0.00")
                        .Item(lastrow, _flx3B.cess) = (Val(row.Item("CESS")) * -1).ToString("0.00")
                        .Item(lastrow, _flx3B.totgst) = (Val(row.Item("GST_AMT")) * -1).ToString("0.00")

                    End If
                Next
            End With
            i = lastrow
        Catch ex As Exception
            i = 0
            XtraMessageBox.Show("[FillGrid]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return i
    End Function

    ''' <summary>
    ''' Returns the net of debits minus credits in garretra for one book, for the date range in the
    ''' two date boxes and the companies in _Companyid. Because abs is applied, the direction of the
    ''' balance is lost.
    ''' </summary>
    Private Function GetBookBalance(ByVal bookid As Integer) As Double
        Dim Balance As Double = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim criteria As String = ""
        ' These parses run before the Try block, so a date box holding text that is not a date
        ' throws to the caller instead of showing the message box.
        Dim fmdt As String = Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd")
        Dim todt As String = Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")

        Try
            ' BETWEEN includes both end dates. _Companyid is placed directly inside IN (...), so
            ' it must already be a comma-separated list of ids.
            criteria = "where (garretra.acdate between '" & fmdt & "' and '" & todt & "') and (garretra.billid<>-100) and (garretra.companyid in (" & _Companyid & ")) and " & _
                              "(garretra.actrnasid=" & bookid & ");"
            ' With debits 5000 and credits 3200 the result is 1800, and with debits 3200 and
            ' credits 5000 it is also 1800. When no rows match, the sums are null and ifnull gives
            ' 0.
            sql = "select abs(ifnull(sum(garretra.dramount)-sum(garretra.cramount),0)) as amt from garretra " + criteria
            dt = _ComFunc.GetData(sql, _CONN, False)
            If dt.Rows.Count > 0 Then
                Balance = Val(dt.Rows(0).Item("amt"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetBookBalance]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then
               dt.Dispose()
            End If
        End Try
        Return Balance
    End Function

    ''' <summary>
    ''' Chooses which menu types FillGrid shows as negative. When NonDeductableNote is False, types
    ''' 601–699, 701–799, 801–899 and 901–999 match. When it is True, only 601–699 and 701–799
    ''' match. For example, 850 gives True and False respectively, and 700, 800 and 900 give False
    ''' either way.
    ''' </summary>
    Private Function IsthisMenuShowDeducted(ByVal menutype As Integer, ByVal NonDeductableNote As Boolean) As Boolean

        If Not NonDeductableNote Then
            Select Case menutype
                Case 601 To 699 : Return True
                Case 701 To 799 : Return True
                Case 801 To 899 : Return True
                Case 901 To 999 : Return True
                Case Else : Return False
            End Select
        Else
            Select Case menutype
                Case 601 To 699 : Return True
                Case 701 To 799 : Return True
                Case Else : Return False
            End Select
        End If
    End Function

    ''' <summary>
    ''' Appends a heading row, marks it "H" in headtype and styles the whole row. Returns the new
    ''' index, which callers can pass as r to the input and RCM total functions. Its numeric cells
    ''' stay empty, so Val reads them as 0 when block totals add them.
    ''' </summary>
    Private Function GenerateHeader(ByVal text As String) As Integer
        Dim r As Integer = 0
        Try
            With FLX_3B
                r = .Rows.Add().Index
                .Item(r, 0) = text.ToUpper.Trim
                .Item(r, _flx3B.headtype) = "H"
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.BackColor = Color.LightGray
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, System.Drawing.FontStyle.Bold)
            End With
        Catch ex As Exception
            r = 0
            XtraMessageBox.Show("[GenerateHeader]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Appends the output total row and fills each column from 1 up to just before headtype with
    ''' the sum of every row from 1 to the row above. The output block must therefore be the first
    ''' block in the grid, or earlier blocks would be counted in it.
    ''' </summary>
    Private Function GenerateOutputBlockTotal() As Integer
        Dim r As Integer = 0
        Dim total As Double = 0

        Try
            With FLX_3B
                r = .Rows.Add().Index
                .Item(r, _flx3B.headtype) = "OF"
                .Item(r, _flx3B.ac) = "OUTPUT GST - TOTAL"
                For c As Integer = 1 To _flx3B.headtype - 1
                    For rr As Integer = 1 To r - 1
                        total += Val(.GetDataDisplay(rr, c))
                    Next
                    .Item(r, c) = total.ToString("0.00")
                    ' Right-aligns the fixed (heading) cells of each summed column.
                    .Cols.Item(c).StyleFixedNew.TextAlign = TextAlignEnum.RightCenter
                    total = 0
                Next
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, System.Drawing.FontStyle.Bold)
            End With
        Catch ex As Exception
            r = 0
            XtraMessageBox.Show("[GenerateOutputBlockTotal]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Appends the input total row. It sums only the rows strictly between r and the new row, so r
    ''' should be the index of the input heading. For example, a heading at 10 with detail rows
    ''' 11–14 gives a total row at 15 that adds rows 11 to 14.
    ''' </summary>
    Private Function GenerateInputBlockTotal(ByVal r As Integer) As Integer
        Dim lastrow As Integer = 0
        Dim total As Double = 0

        Try
            With FLX_3B
                lastrow = .Rows.Add().Index
                .Item(lastrow, _flx3B.headtype) = "IF"
                .Item(lastrow, _flx3B.ac) = "INPUT GST - TOTAL"
                For c As Integer = 1 To _flx3B.headtype - 1
                    For rr As Integer = r + 1 To lastrow - 1
                        total += Val(.GetDataDisplay(rr, c))
                    Next
                    .Item(lastrow, c) = total.ToString("0.00")
                    .Cols.Item(c).StyleFixedNew.TextAlign = TextAlignEnum.RightCenter
                    total = 0
                Next
                .GetCellRange(lastrow, 0, lastrow, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                .GetCellRange(lastrow, 0, lastrow, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                .GetCellRange(lastrow, 0, lastrow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, System.Drawing.FontStyle.Bold)
            End With
        Catch ex As Exception
            lastrow = 0
            XtraMessageBox.Show("[GenerateInputBlockTotal]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return lastrow
    End Function

    ''' <summary>
    ''' Works like GenerateInputBlockTotal but marks the row "RC", so Generate3BTotal treats it as
    ''' the reverse-charge amount.
    ''' </summary>
    Private Function GenerateRCMBlockTotal(ByVal r As Integer) As Integer
        Dim lastrow As Integer = 0
        Dim total As Double = 0

        Try
            With FLX_3B
                lastrow = .Rows.Add().Index
                .Item(lastrow, _flx3B.headtype) = "RC"
                .Item(lastrow, _flx3B.ac) = "RCM - TOTAL"
                For c As Integer = 1 To _flx3B.headtype - 1
                    ' From the row below the RCM heading r to the row above the new total.
                    For rr As Integer = r + 1 To lastrow - 1
                        total += Val(.GetDataDisplay(rr, c))
                    Next
                    .Item(lastrow, c) = total.ToString("0.00")
                    .Cols.Item(c).StyleFixedNew.TextAlign = TextAlignEnum.RightCenter
                    total = 0
                Next
                .GetCellRange(lastrow, 0, lastrow, .Cols.Count - 1).StyleNew.BackColor = Color.Gainsboro
                .GetCellRange(lastrow, 0, lastrow, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                .GetCellRange(lastrow, 0, lastrow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, System.Drawing.FontStyle.Bold)
            End With
        Catch ex As Exception
            lastrow = 0
            XtraMessageBox.Show("[GenerateOutputBlockTotal]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return lastrow
    End Function

    ''' <summary>
    ''' For every grid column, combines the marked total rows into the net figure written to row 0
    ''' of FLX_3B_TOT. It must run after the block total rows exist, because it finds them only by
    ''' their headtype markers.
    ''' </summary>
    Private Sub Generate3BTotal()
        Dim outputtotal As Double = 0
        Dim inputtotal As Double = 0
        Dim rcmtotal As Double = 0
        Dim total3b As Double = 0

        Try
            With FLX_3B
                For c As Integer = 1 To .Cols.Count - 1
                    For r As Integer = 1 To .Rows.Count - 1
                        ' Only the value from the last "OF", "IF" and "RC" row in each column
                        ' is kept, because these assign rather than add.
                        If .GetDataDisplay(r, _flx3B.headtype).ToUpper = "OF" Then outputtotal = Val(.GetDataDisplay(r, c))
                        If .GetDataDisplay(r, _flx3B.headtype).ToUpper = "IF" Then inputtotal = Val(.GetDataDisplay(r, c))
                        If .GetDataDisplay(r, _flx3B.headtype).ToUpper = "RC" Then rcmtotal = Val(.GetDataDisplay(r, c))
                    Next
                    ' Net balance is input minus output and reverse charge, per column. For
                    ' example, input IGST 1200.00 and output IGST 1500.00 give -300.00, so a
                    ' negative result means output tax exceeds input tax.
                    total3b = inputtotal - (outputtotal + rcmtotal)
                    FLX_3B_TOT.Item(0, c) = total3b.ToString("0.00")
                    FLX_3B_TOT.Cols.Item(c).StyleFixedNew.TextAlign = TextAlignEnum.RightCenter
                    ' The six tax columns also store their net figure in form fields for use
                    ' elsewhere in the class. Any other column is only shown in FLX_3B_TOT.
                    Select Case c
                        Case _flx3B.accvlue : _OnAmtBal = total3b
                        Case _flx3B.igst : _IgstBal = total3b
                        Case _flx3B.cgst : _CgstBal = total3b
                        Case _flx3B.sgst : _SgstBal = total3b
                        Case _flx3B.cess : _CessBal = total3b
                        Case _flx3B.totgst : _GstBal = total3b
                    End Select
                    outputtotal = 0
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Generate3BTotal]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_FORM3B_Click(sender As Object, e As EventArgs) Handles BTN_FORM3B.Click
        ' Generate3BPrintData runs first and Get3BInterStateSupplyData second, since arguments are
        ' evaluated left to right before Print is called.
        Print(Generate3BPrintData, Get3BInterStateSupplyData)
    End Sub

End Class
