' Checks the expression evaluator and the Formats number helper by calling them with small
' hand-built inputs and comparing the numbers they return. Most cases build a one-data-row
' C1FlexGrid through Grid, and the evaluator looks up those named columns by name from the formula
' text. The add/less and TDS cases instead fill numbered columns of an unnamed grid. Formulas
' arrive as one string, as semicolon-separated tokens or as a token array. The one
' culture-sensitive case sets en-GB and restores the thread culture in Finally.
Imports System.Globalization
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports ExpressionEv
Imports Xunit

''' <summary>
''' Rules of the expression evaluator (013_ExpressionEv): strict left-to-right arithmetic,
''' name lookup in rows and grids, conditional formulas, add/less and VAT rules, and the number
''' formats of Formats. Only paths that end without an error are used, because every error is
''' reported in a modal message box.
''' </summary>
Public Class ExpressionEvTests

    ''' <summary>A grid with one header row, the named columns from 1 on, and one data row.</summary>
    Private Shared Function Grid(ByVal ParamArray cells As Object()) As C1FlexGrid
        Dim g As New C1FlexGrid()
        ' Column 0 stays unnamed and each name/value pair takes the next column, so Grid("QTY", 4,
        ' "RATE", 25) has three columns, with QTY in 1 and RATE in 2.
        g.Cols.Count = cells.Length \ 2 + 1
        g.Rows.Count = 2
        For i As Integer = 0 To cells.Length - 1 Step 2
            g.Cols(i \ 2 + 1).Name = CStr(cells(i))
            ' Row 0 stays the header row, and the values go into row 1, the row every caller
            ' passes to the evaluator.
            g(1, i \ 2 + 1) = cells(i + 1)
        Next
        Return g
    End Function

    <Fact>
    Public Sub TextFormulaIsEvaluatedLeftToRightWithoutPrecedence()
        Dim ev As New ComputeExpressions()
        ' Left to right gives (12+3)*2 = 30, where the usual precedence would give 18.
        Assert.Equal(30.0, ev.EvaluateExpression("12+3*2"))
    End Sub

    <Fact>
    Public Sub RowFormulaReadsColumnsByCaptionAndSkipsNullCells()
        Dim t As New DataTable()
        t.Columns.Add("QTY", GetType(Double))
        t.Columns.Add("RATE", GetType(Double))
        t.Columns.Add("DISC", GetType(Double))
        Dim r As DataRow = t.Rows.Add(4.0, 2.5, DBNull.Value)
        Dim ev As New ComputeExpressions()
        ' 4 × 2.5 = 10, the DBNull DISC adds nothing, and the 5 makes 15; the lower- and
        ' mixed-case tokens still find QTY, RATE and DISC.
        Assert.Equal(15.0, ev.EvaluateExpression(r, New String() {"qty", "*", "Rate", "+", "disc", "+", "5"}))
    End Sub

    <Fact>
    Public Sub GridFormulaReadsNamedColumnsOfTheRow()
        Dim g As C1FlexGrid = Grid("QTY", 4, "RATE", 25)
        Dim ev As New ComputeExpressions()
        ' 4 × 25 + 10 = 110, with column names matched regardless of case.
        Assert.Equal(110.0, ev.EvaluateExpression(g, 1, "qty;*;rate;+;10"))
    End Sub

    <Fact>
    Public Sub GridFormulaOfKindDefaultIsOnAmountTimesRate()
        Dim g As C1FlexGrid = Grid("QTY", 4)
        Dim ev As New ComputeExpressions()
        ' The expected 50 is 5 × 10, the two trailing numbers, and not QTY*100 = 400, so the
        ' result does not come from the formula text.
        Assert.Equal(50.0, ev.EvaluateExpression(g, 1, "QTY;*;100", "Default", 5, 10))
    End Sub

    <Fact>
    Public Sub ReceiptPaymentFormulaReadsAmountFromOnAmountColumn()
        Dim g As C1FlexGrid = Grid("AMOUNT", 7, "ONAMOUNT", 200)
        Dim ev As New ComputeExpressions()
        ' AMOUNT resolves to the ONAMOUNT cell: 200 × 2 = 400, not 7 × 2 = 14.
        Assert.Equal(400.0, ev.EvaluateExpression(g, 1, "AMOUNT;*;2", RecPayEntry:=True))
    End Sub

    <Theory>
    <InlineData(12, 24.0)>
    <InlineData(5, 15.0)>
    Public Sub DecisionFormulaPicksTheBranchByTheCondition(ByVal qty As Integer, ByVal expected As Double)
        Dim g As C1FlexGrid = Grid("QTY", qty)
        Dim ev As New ComputeExpressions()
        ' QTY 12 passes QTY>10 and takes QTY*2 = 24; QTY 5 fails it and takes QTY*3 = 15.
        Assert.Equal(expected, ev.EvaluateMultipleDecisionExpression(g, 1, "{IF QTY>10;QTY*2;QTY*3}"))
    End Sub

    <Fact>
    Public Sub AddLessOutputAddsTaxesAndSubtractsOtherBehaviours()
        Dim g As C1FlexGrid = Grid("ALOutput", "Default")
        Dim ev As New ComputeExpressions()
        ' On 1000 with 180, CGST adds up to 1180, LESS subtracts down to 820, and the flag "0"
        ' leaves 1000 unchanged.
        Assert.Equal(1180.0, ev.GetAddLessOutPut(g, 1, 1000, 180, "CGST", "1", 3))
        Assert.Equal(820.0, ev.GetAddLessOutPut(g, 1, 1000, 180, "LESS", "1", 3))
        Assert.Equal(1000.0, ev.GetAddLessOutPut(g, 1, 1000, 180, "CGST", "0", 3))
    End Sub

    <Fact>
    Public Sub AddLessOutputOfOtherRowsAppliesOnlyWhenCalculatedWithGross()
        Dim g As C1FlexGrid = Grid("ALOutput", "Row")
        Dim ev As New ComputeExpressions()
        ' With ALOutput "Row", the flag "2" leaves 1000, while "1" still adds the 180.
        Assert.Equal(1000.0, ev.GetAddLessOutPut(g, 1, 1000, 180, "CGST", "2", 3))
        Assert.Equal(1180.0, ev.GetAddLessOutPut(g, 1, 1000, 180, "CGST", "1", 3))
    End Sub

    <Fact>
    Public Sub TdsBaseFoldsInAddLessRowsExceptTdsAndTicked()
        Dim g As New C1FlexGrid()
        g.Cols.Count = 12
        g.Rows.Count = 5
        ' Each triple gives the name (column 11), the amount (column 5) and the tick in column 2;
        ' column 8 is set to 1 on every row.
        Dim rows As Object(,) = {{"CGST", 900, False}, {"LESS", 500, False}, {"TDS", 100, False}, {"ADD", 300, True}}
        For i As Integer = 0 To 3
            g(i + 1, 11) = rows(i, 0)
            g(i + 1, 5) = rows(i, 1)
            g(i + 1, 8) = 1
            g.SetCellCheck(i + 1, 2, If(CBool(rows(i, 2)), CheckEnum.Checked, CheckEnum.Unchecked))
        Next
        Dim ev As New ComputeExpressions()
        ' 10000 + 900 (CGST) − 500 (LESS) = 10400. The TDS row and the ticked ADD row are left
        ' out.
        Assert.Equal(10400.0, ev.CalculateTDSOnAmount(g, 10000))
    End Sub

    <Fact>
    Public Sub VatAmountStripsVatFromAnInclusiveRate()
        Dim ev As New ComputeExpressions()
        Dim exclusive As C1FlexGrid = Grid("VATPercentage", 12, "RateIncVat", "0", "Rate", 100, "Qty", 5)
        ' Exclusive: 100 × 5 × 12 % = 60. Inclusive: 112 holds 12 % VAT on 100, so the same 60
        ' comes out. Both are compared to six decimal places.
        Assert.Equal(60.0, ev.ComputeVATAmount(exclusive, 1, 0), 6)
        Dim inclusive As C1FlexGrid = Grid("VATPercentage", 12, "RateIncVat", "1", "Rate", 112, "Qty", 5)
        Assert.Equal(60.0, ev.ComputeVATAmount(inclusive, 1, 0), 6)
    End Sub

    <Fact>
    Public Sub ItemRateAfterGstStripsTheSummedGstRates()
        Dim saved As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' en-GB makes the date text 15/08/2018 read day first.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            Dim g As C1FlexGrid = Grid("ACC_VALUE", 0, "IGST_RATE", 0, "CGST_RATE", 9, "SGST_RATE", 9, "GST_CESS_RATE", 0, "RateIncVat", 1, "AcItemRate", 118)
            Dim ev As New ComputeExpressions()
            ' CGST 9 + SGST 9 = 18 %, and 118 / 1.18 = 100.
            Assert.Equal(100.0, ev.ComputeItemVATRate(g, 1, 0, "15/08/2018"), 6)
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub AddLessFormulaUsesOnAmountAndRateAmount()
        Dim al As New C1FlexGrid()
        al.Cols.Count = 12
        al.Rows.Count = 2
        al(1, 1) = "CGST"
        Dim ev As New ComputeExpressions()
        ' OnAmount 1000 × RateAmount 18 / 100 = 180.
        Assert.Equal(180.0, ev.EvaluateExpression(al, 18, 1000, "OnAmount;*;RateAmount;/;100", 1, "Formula", False))
    End Sub

    <Fact>
    Public Sub AddLessFormulaReadsTheAmountOfTheNamedRow()
        Dim al As New C1FlexGrid()
        al.Cols.Count = 12
        al.Rows.Count = 3
        al(1, 1) = "CGST" : al(1, 6) = 90 : al(1, 10) = 1
        al(2, 1) = "SGST" : al(2, 6) = 0
        Dim ev As New ComputeExpressions()
        ' CGST reads 90 from column 6 of the CGST row, so 90 × 2 = 180.
        Assert.Equal(180.0, ev.EvaluateExpression(al, 0, 0, "CGST;*;2", 2, "Formula", False))
    End Sub

    <Fact>
    Public Sub AddLessFormulaLooksUpSourceGridThenAddLessRowsAbove()
        Dim source As New C1FlexGrid()
        source.Cols.Count = 2
        source.Rows.Count = 1
        source.Cols(1).Name = "GROSS"
        source(0, 1) = 1000
        Dim al As New C1FlexGrid()
        al.Cols.Count = 6
        al.Rows.Count = 3
        al(1, 1) = "FREIGHT" : al(1, 5) = 50
        al(2, 1) = "CGST" : al(2, 5) = 0
        Dim ev As New ComputeExpressions()
        ' GROSS comes from the source grid's named column (1000) and FREIGHT from the add/less row
        ' above (50), giving 1050.
        Assert.Equal(1050.0, ev.EvaluateExpression(al, source, 0, 0, New String() {"GROSS", "+", "FREIGHT"}, 2, "Formula", False))
        ' A TDS entry takes the OnAmount for its first name, whatever it is called.
        Assert.Equal(300.0, ev.EvaluateExpression(al, source, 0, 150, New String() {"GROSS", "*", "2"}, 2, "Formula", True))
    End Sub

    <Fact>
    Public Sub NumericsTruncatesOrRoundsToTheDecimals()
        Dim f As New Formats()
        ' Without the flag the third decimal is cut off (3.999 → 3.99, 3.057 → 3.05); with True it
        ' rounds, giving 4.0.
        Assert.Equal(3.99, f.Numerics(3.999, 2))
        Assert.Equal(4.0, f.Numerics(3.999, 2, True))
        Assert.Equal(3.05, f.Numerics(3.057, 2))
        ' Negative values are cut toward zero: −3.999 → −3.99 and −0.057 → −0.05.
        Assert.Equal(-3.99, f.Numerics(-3.999, 2))
        Assert.Equal(-0.05, f.Numerics(-0.057, 2))
    End Sub

End Class
