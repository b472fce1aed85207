''' <summary>
''' Members of comfunc that the report parts (093, 094, 096) call.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' Rounds pValue at pDecimals places (negative places round to tens, hundreds...): ROUNDOFF
    ''' to the nearer value, halves away from zero; ROUNDUP to the next value away from zero; NONE
    ''' leaves it. The result is then cut to the places pFormat shows, e.g. "0.00".
    ''' </summary>
    Public Function GetRoundedValue(ByVal pMode As Enumerations.RndMode, ByVal pDecimals As Integer, ByVal pValue As Double, ByVal pFormat As String) As Double
        Dim factor As Decimal = CDec(Math.Pow(10, pDecimals))
        Dim value As Decimal = CDec(pValue) * factor
        Select Case pMode
            Case Enumerations.RndMode.ROUNDOFF
                value = Math.Round(value, 0, MidpointRounding.AwayFromZero)
            Case Enumerations.RndMode.ROUNDUP
                value = Math.Sign(value) * Math.Ceiling(Math.Abs(value))
        End Select
        value = value / factor
        If String.IsNullOrEmpty(pFormat) Then Return CDbl(value)
        Return Double.Parse(value.ToString(pFormat), Globalization.CultureInfo.CurrentCulture)
    End Function

End Class
