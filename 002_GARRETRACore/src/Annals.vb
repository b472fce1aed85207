''' <summary>
''' Shared values of the core part. USER_TYPE_ENUM is the role a login prompt (uLoginfrm) asks for;
''' the names match the utype text stored in defaultsas.usermster.
''' </summary>
Public NotInheritable Class Annals

    Private Sub New()
    End Sub

    Public Enum USER_TYPE_ENUM
        ADMINISTRATORS = 0
        GARRETRA = 1
        MANAGERS = 2
        OPERATORS = 3
        SUPERVISORS = 4
        SASDOS = 5
        ALL = 6
        ''' <summary>Short name used by the sales form; the same role as ADMINISTRATORS.</summary>
        ADMIN = ADMINISTRATORS
    End Enum

End Class
