''' <summary>
''' Encrypts and decrypts the licence fields with a passphrase given first, as Licx and XtraKeyfrm
''' call it. The cipher is the core part's Security (TripleDES keyed by the passphrase's MD5), so
''' a value only comes back with the passphrase it was written with.
''' </summary>
Public Class Crypto

    Public Function Encrypt(ByVal pPassPhrase As String, ByVal pPlainText As String) As String
        Using sec As New GARRETRA.Core.Security
            Return sec.Encrypt(If(pPlainText, ""), If(pPassPhrase, ""))
        End Using
    End Function

    Public Function Decrypt(ByVal pPassPhrase As String, ByVal pEncryptedText As String) As String
        Using sec As New GARRETRA.Core.Security
            Return sec.Decrypt(If(pEncryptedText, ""), If(pPassPhrase, ""))
        End Using
    End Function

    ''' <summary>
    ''' Turns an encrypted value into key text: its letters and digits in upper case, with
    ''' pShowSeparator True in groups of four joined by dashes.
    ''' </summary>
    Public Function FormatKey(ByVal pValue As String, ByVal pShowSeparator As Boolean) As String
        Dim key As New System.Text.StringBuilder
        For Each c As Char In If(pValue, "").ToUpper
            If Char.IsLetterOrDigit(c) Then key.Append(c)
        Next
        If Not pShowSeparator Then Return key.ToString
        Return GARRETRA.Core.ProductKey.FormatKeyCode(key.ToString, 4)
    End Function

End Class
