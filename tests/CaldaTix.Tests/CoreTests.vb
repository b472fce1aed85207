' These tests round-trip data through GARRETRA.Core's Security and CryptFile classes and its
' module-level string helpers. They check that encrypted output differs from its input, that it
' reads back with the same key, and that malformed input or a mismatched licence key is refused.
' The file test works in a fresh temporary folder that Finally removes whatever the outcome.
Imports System.IO
Imports GARRETRA.Core
Imports Xunit

''' <summary>
''' GARRETRA.Core: encryption of strings and files, the key text helpers and the licence key
''' check.
''' </summary>
Public Class CoreTests

    <Fact>
    Public Sub Security_DecryptReturnsWhatEncryptWrote()
        Using sec As New Security
            Dim enc As String = sec.Encrypt("root-pass", "some key")
            Assert.NotEqual("root-pass", enc)
            ' The encrypted text must itself pass CheckBaseString, so Encrypt's output is valid
            ' Base64 text.
            Assert.True(sec.CheckBaseString(enc))
            Assert.Equal("root-pass", sec.Decrypt(enc, "some key"))
        End Using
    End Sub

    <Fact>
    Public Sub Security_CheckBaseStringRejectsNonBase64()
        Using sec As New Security
            Assert.False(sec.CheckBaseString("not base64!"))
        End Using
    End Sub

    <Fact>
    Public Sub StrFuncs_Base32RoundTripsBinaryKey()
        ' Nine bytes are 72 bits. At five bits per Base32 character that takes 15 characters (72 /
        ' 5 = 14.4, rounded up). Decoding and hex-encoding again must give back the same 18 hex
        ' digits.
        Dim bin As String = HexStrToBinStr("0A1B2C3D4E5F607182")
        Dim code As String = Base32Enc(bin)
        Assert.Equal(15, code.Length)
        Assert.Equal("0A1B2C3D4E5F607182", BinStrToHexStr(Base32Dec(code)))
    End Sub

    <Fact>
    Public Sub Security_ValidateApplicationKey_RejectsKeyNotMadeForSerial()
        Dim features As Integer = 0
        Using sec As New Security
            Assert.False(sec.ValidateApplicationKey("0000-0000-0000-000", "0A1B2C3D4E5F607182", features))
        End Using
    End Sub

    <Fact>
    Public Sub CryptFile_DecryptFileRestoresEncryptedFile()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "cryptfile_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        Try
            File.WriteAllText(dir & "plain.txt", "ledger line 1" & vbCrLf & "ledger line 2")
            Using cf As New CryptFile
                ' EncryptFile and DecryptFile both take a full source path, a bare target file
                ' name and the folder the target is written into, which here is the source's own
                ' folder.
                cf.EncryptFile(dir & "plain.txt", "plain.enc", dir)
                Assert.NotEqual(File.ReadAllBytes(dir & "plain.txt"), File.ReadAllBytes(dir & "plain.enc"))
                cf.DecryptFile(dir & "plain.enc", "plain.out", dir)
            End Using
            Assert.Equal(File.ReadAllText(dir & "plain.txt"), File.ReadAllText(dir & "plain.out"))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class

