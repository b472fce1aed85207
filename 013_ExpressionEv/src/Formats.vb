Imports System.Windows.Forms
Public Class Formats
    ''' <summary>
    ''' Shows the error text and the caller's label in an exclamation dialog titled with the
    ''' application title; both callers then return 0.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                            "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                            ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
    Public Function Numerics(ByVal Numbers As Double, ByVal Decimals As Integer, Optional ByVal RoundOff As Boolean = False) As Double
        Dim Num As Double = 0.0
        ' Fix truncates toward zero, so -3.7 gives -3 and -0.5 gives 0, which is why the sign is
        ' added back separately below.
        Dim varInt As Integer = Fix(Numbers)
        Dim strFraction As String = ""
        Try
            If RoundOff = True Then
                For I As Integer = 1 To Decimals
                    strFraction += "0"
                Next
                ' With Decimals 2 the pattern is "0.00", so 3.14159 formats to "3.14" by rounding,
                ' and that string becomes a Double on assignment.
                Num = Format(Numbers, "0." & strFraction)
            Else
                ' Truncation path: 3.14159 with 2 decimals becomes "3" & "." & 14, parsed to 3.14.
                ' GetFraction returns the digits as a number, so leading zeros are put back: 3.057 with 2
                ' decimals keeps "05", not "5".
                strFraction = IIf(Numbers < 0, "-", "") & Math.Abs(varInt).ToString & "." & GetFraction(Numbers, Decimals).ToString.PadLeft(Math.Min(Decimals, Len(Numbers.ToString) - InStr(Numbers.ToString, ".")), "0"c)
                Num = Double.Parse(strFraction)
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "Numerics")
        End Try
        Return Num
    End Function
    Public Function GetFraction(ByVal mNumber As Double, ByVal NoOfDecimals As Integer) As Integer
        Dim strFract As String = ""
        Dim intFract As Integer = 0
        Try
            ' A whole number prints without a dot, so its fraction is 0.
            If InStr(mNumber.ToString, ".") = 0 Then Return 0
            ' Copies every character after the dot, so "3.057" gives "057".
            For I As Integer = InStr(mNumber.ToString, ".") + 1 To mNumber.ToString.Length
                strFract += Mid(mNumber.ToString, I, 1)
            Next
            ' Left keeps the first NoOfDecimals digits: "057" with 2 gives "05", which becomes the
            ' Integer 5.
            intFract = Left(strFract, NoOfDecimals)
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetFraction")
        End Try
        Return intFract
    End Function
End Class
