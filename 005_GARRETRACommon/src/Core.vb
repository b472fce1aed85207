''' <summary>
''' The encryption of the sign-in passwords (defaultsas.usermster.ulogpass), as SASIMS, SASPOS and
''' sasabrd check a user against it.
''' </summary>
Public Class Core
    Public Function EncryptString(ByVal pText As String) As String
        Return New GARRETRA.Core.Users().EncryptPassword(pText)
    End Function
End Class
