Imports MySql.Data.MySqlClient

''' <summary>
''' Checks sign-in names and passwords against defaultsas.usermster, and encrypts/decrypts the
''' stored passwords (ulogpass).
''' </summary>
Public Class Users : Inherits UsersDispose

    ' Key of the password encryption in usermster.ulogpass.
    Private Const PASSWORD_KEY As String = "GARRETRA.Core.Users"

    Public Function EncryptPassword(ByVal pPassword As String) As String
        Using sec As New Security
            Return sec.Encrypt(If(pPassword, ""), PASSWORD_KEY)
        End Using
    End Function

    Public Function DecryptPassword(ByVal pEncrypted As String) As String
        Using sec As New Security
            Return sec.Decrypt(If(pEncrypted, ""), PASSWORD_KEY)
        End Using
    End Function

    ''' <summary>
    ''' Returns "USER_OK" when the login name exists, the password matches (only when
    ''' pCheckPassword) and the stored type fits pUserType. ADMINISTRATORS and GARRETRA users fit
    ''' every type, ALL lets every user in. Otherwise returns "USER_NOT_FOUND", "PASSWORD_INVALID",
    ''' "USER_TYPE_INVALID" or "ERROR".
    ''' </summary>
    Public Function ValidateUser(ByVal pUserName As String, ByVal pPassword As String, ByVal pComputerName As String, _
                                 ByVal pCheckPassword As Boolean, ByVal pUserType As Annals.USER_TYPE_ENUM) As String
        Dim result As String = "USER_NOT_FOUND"
        Try
            Dim row As DataRow = GetUserRow(pUserName)
            If IsNothing(row) Then Return result
            If pCheckPassword AndAlso row("ulogpass").ToString <> EncryptPassword(pPassword) Then Return "PASSWORD_INVALID"
            Dim utype As String = row("utype").ToString.Trim.ToUpper
            If pUserType = Annals.USER_TYPE_ENUM.ALL OrElse utype = "ADMINISTRATORS" OrElse utype = "GARRETRA" _
               OrElse utype = pUserType.ToString Then
                result = "USER_OK"
            Else
                result = "USER_TYPE_INVALID"
            End If
        Catch ex As Exception
            result = "ERROR"
            MessageBox.Show(ex.Message, "Users [ValidateUser]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' True when the login name exists and its stored password is the given one.
    ''' </summary>
    Public Function ValidatePassword(ByVal pUserName As String, ByVal pPassword As String) As Boolean
        Dim row As DataRow = Nothing
        Try
            row = GetUserRow(pUserName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Users [ValidatePassword]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        If IsNothing(row) Then Return False
        Return row("ulogpass").ToString = EncryptPassword(pPassword)
    End Function

    Private Function GetUserRow(ByVal pUserName As String) As DataRow
        Dim tbl As New DataTable
        Using srv As New Server("defaultsas")
            Try
                Using da As New MySqlDataAdapter("SELECT ulogname, ulogpass, utype FROM usermster WHERE (ulogname = @ulogname);", srv.CreateConnection)
                    da.SelectCommand.Parameters.AddWithValue("@ulogname", If(pUserName, "").Trim)
                    da.Fill(tbl)
                End Using
            Finally
                srv.CloseConnection()
            End Try
        End Using
        If tbl.Rows.Count = 0 Then Return Nothing
        Return tbl.Rows(0)
    End Function

End Class
