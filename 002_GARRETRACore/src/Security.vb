' Provides two-way string encryption and a hardware-bound licence key scheme. Encrypt and Decrypt
' derive the key the same way: the MD5 hash of the ASCII key string becomes a Triple DES key, with
' a fixed class vector as the IV and Base64 text as the carrier, so both calls must be given the
' same key string. GenerateApplicationSerial combines motherboard and processor IDs with KeyCode.
' GenerateApplicationKey turns a serial plus a feature number into a Base32 key through the
' StrFuncs helpers. ValidateApplicationKey checks such a key against the serial and returns the
' feature value by reference. Failures show message boxes and come back as empty or sentinel
' return values rather than exceptions.
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms

Public Class SecurityDispose
    Implements IDisposable

    Private disposedValue As Boolean = False  ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is held, so both branches are empty and the call only sets the flag below.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class

Public Class Security
    Inherits SecurityDispose

#Region " Default Vector "
    ' Cryptography Default Vector
    Private lbtVector() As Byte = {240, 3, 45, 29, 6, 76, 173, 59}
    'Enhance Key Code
    Const KeyCode As String = "KEY_CODE_PLACEHOLDER"

#End Region

#Region " Encryption / Decryption "

    ''' <summary>
    ''' A successful call returns at least one padded 8-byte block, which is 12 Base64 characters,
    ''' so an empty result means the call failed.
    ''' </summary>
    Public Function Encrypt(ByVal DecryptedString As String, ByVal algKey As String) As String
        Dim rv As String = ""
        Dim wrkDESProvider As New TripleDESCryptoServiceProvider
        Dim wrkHASHMD5Provider As New MD5CryptoServiceProvider
        Try
            ' ASCII encoding turns any character above 127 into '?', so such text does not survive
            ' a round trip through Decrypt.
            Dim ldtByteString() As Byte = ASCIIEncoding.ASCII.GetBytes(DecryptedString)
            ' MD5 gives 16 bytes, which is a valid two-key Triple DES key; Decrypt derives its key
            ' the same way, so the same algKey must be passed to both.
            wrkDESProvider.Key = wrkHASHMD5Provider.ComputeHash(System.Text.Encoding.ASCII.GetBytes(algKey))
            ' The 8-byte vector matches the Triple DES block size, and Decrypt must use the same
            ' one.
            wrkDESProvider.IV = lbtVector
            ' The default CBC mode with PKCS7 padding rounds the output up to whole 8-byte blocks:
            ' 5 characters give 8 bytes, or 12 Base64 characters, and 8 characters give 16 bytes,
            ' or 24 characters.
            rv = Convert.ToBase64String(wrkDESProvider.CreateEncryptor().TransformFinalBlock(ldtByteString, 0, ldtByteString.Length))
        Catch e As CryptographicException
            MessageBox.Show(e.Message, "Security [Encrypt]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch e As FormatException
            MessageBox.Show(e.Message, "Security [Encrypt]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch e As Exception
            MessageBox.Show(e.Message, "Security [Encrypt]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Clear disposes both providers whether the transform succeeded or failed.
            wrkDESProvider.Clear()
            wrkHASHMD5Provider.Clear()
            wrkDESProvider = Nothing
            wrkHASHMD5Provider = Nothing
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Bad Base64, a wrong key and corrupt data all reach one handler, which shows the same message
    ''' and returns an empty string.
    ''' </summary>
    Public Function Decrypt(ByVal EncryptedString As String, ByVal algKey As String) As String

        Dim rv As String = ""
        Dim byteEncrypted As Byte()
        Dim wrkDESProvider As New TripleDESCryptoServiceProvider
        Dim wrkHASHMD5Provider As New MD5CryptoServiceProvider
        Try
            byteEncrypted = Convert.FromBase64String(EncryptedString)
            wrkDESProvider.Key = wrkHASHMD5Provider.ComputeHash(ASCIIEncoding.ASCII.GetBytes(algKey))
            wrkDESProvider.IV = lbtVector
            ' Decoded bytes above 127 come back as '?', the same ASCII limit that Encrypt has.
            rv = ASCIIEncoding.ASCII.GetString(wrkDESProvider.CreateDecryptor().TransformFinalBlock(byteEncrypted, 0, byteEncrypted.Length))
        Catch e As Exception
            MessageBox.Show("Decryption could not performed." & vbCrLf & "Key is not a valid 64bit indexed alpha.", "Security [Decrypt]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            wrkDESProvider.Clear()
            wrkHASHMD5Provider.Clear()
            wrkDESProvider = Nothing
            wrkHASHMD5Provider = Nothing
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Returns True only when Convert.FromBase64String accepts the text: "QUJD" passes, while "QUJ"
    ''' fails because its length is not a multiple of 4. The decoded bytes are thrown away.
    ''' </summary>
    Public Function CheckBaseString(ByVal sBase As String) As Boolean
        Dim bResult As Boolean = False
        Dim byteBase As Byte()
        Try
            byteBase = Convert.FromBase64String(sBase)
            bResult = True
        Catch e As Exception
            bResult = False
        Finally
            byteBase = Nothing
        End Try
        Return bResult
    End Function

#End Region

#Region "Application Serial Key"

    ''' <summary>
    ''' Both hardware IDs get KeyCode appended and are passed to GenKeyString with feature 0. On
    ''' failure a warning is shown and an empty string is returned, and the Finally block restores
    ''' the cursor either way.
    ''' </summary>
    Public Function GenerateApplicationSerial() As String
        Dim rv As String = ""
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim str1, str2 As String
            str1 = Hardware.GetMotherBoardID() & KeyCode
            str2 = Hardware.GetProcessorID() & KeyCode
            rv = Core.ProductKey.GenKeyString(str1, str2, 0)
        Catch e As Exception
            MessageBox.Show("Application Serial Key Generation could not performed.", "Security [GenerateApplicationSerial]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Returns "#" for a blank serial and "@" for an exception, so callers can tell both cases
    ''' apart from a real key.
    ''' </summary>
    Public Function GenerateApplicationKey(ByVal appSerial As String, ByVal appFeature As Integer) As String
        Dim rv As String = ""
        Try
            appSerial = appSerial.Trim()
            If appSerial.Length > 0 Then
                Cursor.Current = Cursors.WaitCursor
                Dim KeyEx As Object
                Dim i32Key As Object
                KeyEx = Core.ProductKey.GenKeyString(appSerial, KeyCode, appFeature)
                ' The GenKeyString result is read as pairs of hex digits, one character per byte,
                ' so that Base32Enc can encode its bits with the 32-symbol map; FormatKeyCode then
                ' receives that text with 4.
                i32Key = HexStrToBinStr(KeyEx)
                rv = Core.ProductKey.FormatKeyCode(Base32Enc(i32Key), 4)
            Else
                rv = "#"
                MessageBox.Show("Application Serial Key not valid.", "Security", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch e As Exception
            rv = "@"
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' appFeaturesReturn is written only when IsKeyValid accepts the key; on every other path it
    ''' keeps the caller's value. Blank input shows a warning, while a rejected key or an exception
    ''' returns False with no message.
    ''' </summary>
    Public Function ValidateApplicationKey(ByVal appKey As String, ByVal appSerial As String, ByRef appFeaturesReturn As Integer) As Boolean
        Dim rv As Boolean = False
        Try
            appKey = appKey.Trim()
            appSerial = appSerial.Trim()
            If appKey.Length > 0 Then
                If appSerial.Length > 0 Then
                    If Core.ProductKey.IsKeyValid(appKey, appSerial, KeyCode) Then
                        appFeaturesReturn = Core.ProductKey.ValidateKey(appKey, appSerial, KeyCode)
                        rv = True
                    End If
                Else
                    rv = False
                    MessageBox.Show("Invalid Application Serial Key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                rv = False
                MessageBox.Show("Invalid Application Key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch e As Exception
            rv = False
        Finally
            ' Resets the cursor even though this method never sets it, so any wait cursor a caller
            ' set is cleared here.
            Cursor.Current = Cursors.Default
        End Try
        Return rv
    End Function
#End Region
End Class
