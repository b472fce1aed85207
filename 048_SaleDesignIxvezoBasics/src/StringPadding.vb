''' <summary>
''' Fixed-width text for the DOS bill print (PrintDOS): a value is cut or padded to exactly the
''' width its template field gives, aligned left, right or centred.
''' </summary>
Public Class StringPadding

    Public Enum StringAlignment
        ALEFT = 0
        ARIGHT = 1
        ACENTER = 2
    End Enum

    ''' <summary>
    ''' Text padded with PadChar (a space when empty) to Length characters; longer text keeps its
    ''' first Length characters. Centring puts the odd pad character on the right, e.g. "AB" in 5
    ''' gives " AB  ".
    ''' </summary>
    Public Shared Function Padding(ByVal Text As String, ByVal Length As Integer, ByVal PadChar As String, ByVal Align As StringAlignment) As String
        If Text Is Nothing Then Text = ""
        If Length <= 0 Then Return ""
        If Text.Length >= Length Then Return Text.Substring(0, Length)
        Dim pc As Char = If(String.IsNullOrEmpty(PadChar), " "c, PadChar(0))
        Select Case Align
            Case StringAlignment.ARIGHT
                Return Text.PadLeft(Length, pc)
            Case StringAlignment.ACENTER
                Return Text.PadLeft(Text.Length + (Length - Text.Length) \ 2, pc).PadRight(Length, pc)
            Case Else
                Return Text.PadRight(Length, pc)
        End Select
    End Function

End Class
