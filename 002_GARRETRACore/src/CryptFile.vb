Imports System.Windows.Forms
Imports System.IO
Imports System.Security.Cryptography

Public Class CryptFile
    Inherits CryptFileDispose
    ' This is the key used to encrypt or decrypt files.
    ' This value must be the same for both encrypting and decrypting.
    Private Const CRYPT_KEY As String = "CRYPT_KEY_PLACEHOLDER"
    Private SOURCE_FILE As String = ""
    Private CIPHER_FILE As String = ""
    Private FILE_PATH As String = Application.StartupPath & "\"

    ' Encrypt a file.
    Public Sub EncryptFile(ByVal SourceFile As String, _
        ByVal OutputFileName As String, ByVal CopyLocation As String)

        SOURCE_FILE = SourceFile
        CIPHER_FILE = CopyLocation & OutputFileName

        ' Open the input file.
        Dim in_fs As New FileStream(SOURCE_FILE, FileMode.Open, FileAccess.Read)

        ' Create the output file.
        Dim out_fs As FileStream = Nothing
        Try
            out_fs = New FileStream(CIPHER_FILE, FileMode.Create, FileAccess.Write)
        Catch
            in_fs.Close()
            Throw
        End Try

        ' Create a TripleDESCryptoServiceProvider object to
        ' perform the encryption/decryption.
        Dim des As New System.Security.Cryptography.TripleDESCryptoServiceProvider()

        Try
            ' Find the largest valid key size not larger than 1024.
            Dim key_size_bits As Int32 = 0
            Dim key_size As Int32
            For key_size = 1024 To 1 Step -1
                If des.ValidKeySize(key_size) Then
                    key_size_bits = key_size
                    Exit For
                End If
            Next key_size

            ' Create the key and IV.
            Dim block_size_bits As Int32 = des.BlockSize
            Dim key() As Byte = Nothing
            Dim iv() As Byte = Nothing
            MakeKeyAndIV(key_size_bits, block_size_bits, key, iv)

            ' Create an encryptor object.
            Dim encryptor As System.Security.Cryptography.ICryptoTransform = _
                des.CreateEncryptor(key, iv)

            ' Create the output CryptoStream.
            Const BLOCK_SIZE As Int32 = 1024
            Using out_stream As New CryptoStream(out_fs, _
             encryptor, CryptoStreamMode.Write)

                Dim buffer(BLOCK_SIZE) As Byte
                While (True)
                    ' Read a block of data.
                    Dim num_read As Int32 = _
                        in_fs.Read(buffer, 0, BLOCK_SIZE)

                    ' See if we reached the end of the file.
                    If num_read = 0 Then Exit While
                    out_stream.Write(buffer, 0, num_read)
                End While
            End Using
        Catch ex As Exception
            Dim error_message As String = _
                My.Application.Info.Title & " - CryptFile"
            MessageBox.Show(ex.Message, error_message)
            out_fs.Close()
            File.Delete(CIPHER_FILE)
            Throw
        Finally
            in_fs.Close()
            out_fs.Close()
        End Try
    End Sub

    ' Decrypt a file.
    Public Sub DecryptFile(ByVal CryptedFile As String, ByVal OutputFileName As String, ByVal CopyLocation As String)
        SOURCE_FILE = CryptedFile
        CIPHER_FILE = CopyLocation & OutputFileName
        ' Open the input file.
        Dim in_fs As New FileStream(SOURCE_FILE, FileMode.Open, FileAccess.Read)

        ' Create the output file.
        Dim out_fs As FileStream = Nothing
        Try
            out_fs = New FileStream(CIPHER_FILE, FileMode.Create, FileAccess.Write)
        Catch
            in_fs.Close()
            Throw
        End Try

        ' Create a TripleDESCryptoServiceProvider object to
        ' perform the encryption/decryption.
        Dim des As New System.Security.Cryptography.TripleDESCryptoServiceProvider()

        Try
            ' Find the largest valid key size not larger than 1024.
            Dim key_size_bits As Int32 = 0
            Dim key_size As Int32
            For key_size = 1024 To 1 Step -1
                If des.ValidKeySize(key_size) Then
                    key_size_bits = key_size
                    Exit For
                End If
            Next key_size

            ' Create the key and IV.
            Dim block_size_bits As Int32 = des.BlockSize
            Dim key() As Byte = Nothing
            Dim iv() As Byte = Nothing
            MakeKeyAndIV(key_size_bits, block_size_bits, key, iv)

            ' Create a decryptor object.
            Dim decryptor As System.Security.Cryptography.ICryptoTransform = _
                des.CreateDecryptor(key, iv)

            ' Create the output CryptoStream.
            Const BLOCK_SIZE As Int32 = 1024
            Using out_stream As New CryptoStream(out_fs, _
             decryptor, CryptoStreamMode.Write)

                ' Read through the input file, coding into the output file.
                Dim buffer(BLOCK_SIZE) As Byte
                While (True)
                    ' Read a block of data.
                    Dim num_read As Int32 = _
                        in_fs.Read(buffer, 0, BLOCK_SIZE)

                    ' See if we reached the end of the file.
                    If num_read = 0 Then Exit While
                    out_stream.Write(buffer, 0, num_read)
                End While
            End Using
        Catch ex As Exception
            Dim error_message As String = _
                My.Application.Info.Title & " - CryptFile"
            MessageBox.Show(ex.Message, error_message)
            out_fs.Close()
            File.Delete(CIPHER_FILE)
            Throw
        Finally
            ' Close the streams.
            in_fs.Close()
            out_fs.Close()
        End Try
    End Sub

    ' Make an encryption/decryption key to match this block size.
    Private Sub MakeKeyAndIV(ByVal key_size_bits As Int32, _
        ByVal block_size_bits As Int32, ByRef key() As Byte, ByRef iv() As Byte)

        ' Use a hash function to generate the key and iv
        ' from the pass phrase.

        Dim pdb As New System.Security.Cryptography.PasswordDeriveBytes _
            (CRYPT_KEY, Nothing, "SHA384", 1000)
        key = pdb.GetBytes(key_size_bits \ 8)
        iv = pdb.GetBytes(block_size_bits \ 8)
    End Sub
End Class
