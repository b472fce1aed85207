' Stand-in for DevExpress (DevExpress.Data, DevExpress.Data.Filtering): summary kinds and filter conditions.
Namespace DevExpress.Data

    Public Enum SummaryItemType
        Sum = 0
        Min = 1
        Max = 2
        Count = 3
        Average = 4
        Custom = 5
        None = 6
    End Enum

    Public Enum ColumnSortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Enum CacheRowValuesMode
        CacheAll = 0
        Disabled = 1
    End Enum

    ''' <summary>Works out a summary over a list of values (shared by the grid and the reports).</summary>
    Public NotInheritable Class SummaryCalc
        Private Sub New()
        End Sub
        Public Shared Function Compute(kind As SummaryItemType, values As IEnumerable(Of Object), Optional ignoreNulls As Boolean = True) As Object
            Dim nums As New List(Of Decimal)
            Dim count As Integer = 0
            Dim minV As Object = Nothing, maxV As Object = Nothing
            For Each v In values
                If v Is Nothing OrElse IsDBNull(v) Then
                    If Not ignoreNulls Then count += 1
                    Continue For
                End If
                count += 1
                Dim d As Decimal
                If TypeOf v Is IConvertible AndAlso Decimal.TryParse(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then nums.Add(d)
                Dim c = TryCast(v, IComparable)
                If c IsNot Nothing Then
                    Try
                        If minV Is Nothing OrElse c.CompareTo(minV) < 0 Then minV = v
                        If maxV Is Nothing OrElse c.CompareTo(maxV) > 0 Then maxV = v
                    Catch ex As ArgumentException
                    End Try
                End If
            Next
            Select Case kind
                Case SummaryItemType.Sum : Return nums.Sum()
                Case SummaryItemType.Count : Return count
                Case SummaryItemType.Average : Return If(nums.Count = 0, CObj(0D), CObj(nums.Average()))
                Case SummaryItemType.Min : Return minV
                Case SummaryItemType.Max : Return maxV
                Case Else : Return Nothing
            End Select
        End Function
        Public Shared Function Format(fmt As String, value As Object) As String
            If value Is Nothing Then Return ""
            If String.IsNullOrEmpty(fmt) Then Return Convert.ToString(value)
            Try
                If fmt.Contains("{") Then Return String.Format(fmt, value)
                Dim f = TryCast(value, IFormattable)
                If f IsNot Nothing Then Return f.ToString(fmt, Nothing)
            Catch ex As FormatException
            End Try
            Return Convert.ToString(value)
        End Function
    End Class

End Namespace

Namespace DevExpress.Data.Filtering

    Public Enum FilterCondition
        [Default] = 0
        Contains = 1
        StartsWith = 2
        Equals = 3
        [Like] = 4
    End Enum

End Namespace
