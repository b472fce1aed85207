Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Key arithmetic behind Security's application serial and key. A key string is hex: two digits
''' for the feature value, then the first eight bytes of the MD5 of both inputs and the feature.
''' Security turns it into Base32 groups (FormatKeyCode) for the user, and IsKeyValid/ValidateKey
''' turn such a code back and check it.
''' </summary>
Public Module ProductKey

    Public Function GenKeyString(ByVal pInput1 As String, ByVal pInput2 As String, ByVal pFeature As Integer) As String
        Dim feature As Integer = pFeature And &HFF
        Dim hash() As Byte
        Using md5 As New MD5CryptoServiceProvider
            hash = md5.ComputeHash(Encoding.ASCII.GetBytes(pInput1 & "|" & pInput2 & "|" & feature.ToString))
        End Using
        Dim sb As New StringBuilder(feature.ToString("X2"))
        For i As Integer = 0 To 7
            sb.Append(hash(i).ToString("X2"))
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Splits a code into groups of pGroupLength characters joined by dashes.
    ''' </summary>
    Public Function FormatKeyCode(ByVal pKey As String, ByVal pGroupLength As Integer) As String
        Dim sb As New StringBuilder
        For i As Integer = 0 To pKey.Length - 1
            If i > 0 AndAlso i Mod pGroupLength = 0 Then sb.Append("-")
            sb.Append(pKey(i))
        Next
        Return sb.ToString
    End Function

    ' The key string (hex) held in a formatted code, or "" when the code is not a key.
    Private Function KeyStringOf(ByVal pKeyCode As String) As String
        Dim code As String = RemoveDashes(pKeyCode).Trim.ToUpper
        If code.Length = 0 Then Return ""
        Dim hex As String = BinStrToHexStr(Base32Dec(code))
        If hex.Length < 18 Then Return ""
        Return hex.Substring(hex.Length - 18)
    End Function

    ''' <summary>
    ''' True when the code was made from this serial and key code for the feature it carries.
    ''' </summary>
    Public Function IsKeyValid(ByVal pKeyCode As String, ByVal pSerial As String, ByVal pKeyCodeSalt As String) As Boolean
        Dim keyString As String = KeyStringOf(pKeyCode)
        If keyString.Length = 0 Then Return False
        Dim feature As Integer = Convert.ToInt32(keyString.Substring(0, 2), 16)
        Return keyString = GenKeyString(pSerial, pKeyCodeSalt, feature)
    End Function

    ''' <summary>
    ''' The feature value a valid code carries; -1 when the code does not fit the serial.
    ''' </summary>
    Public Function ValidateKey(ByVal pKeyCode As String, ByVal pSerial As String, ByVal pKeyCodeSalt As String) As Integer
        If Not IsKeyValid(pKeyCode, pSerial, pKeyCodeSalt) Then Return -1
        Return Convert.ToInt32(KeyStringOf(pKeyCode).Substring(0, 2), 16)
    End Function

End Module
