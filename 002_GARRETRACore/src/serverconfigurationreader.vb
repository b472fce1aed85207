''' <summary>
''' Read-only view of the server settings file (see serverconfiguration). The key is returned as
''' stored, still encrypted; callers decrypt it with Security.Decrypt while building a connection.
''' </summary>
Public Class serverconfigurationreader : Inherits ObjectDisposeClass

    Private _config As New serverconfiguration

    Public ReadOnly Property GetServer() As String
        Get
            Return _config(serverconfiguration.xmlTag.server_hostserver).Trim
        End Get
    End Property

    Public ReadOnly Property GetPort() As String
        Get
            Return _config(serverconfiguration.xmlTag.server_serverport).Trim
        End Get
    End Property

    Public ReadOnly Property GetUser() As String
        Get
            Return _config(serverconfiguration.xmlTag.server_loginuser).Trim
        End Get
    End Property

    Public ReadOnly Property GetKey() As String
        Get
            Return _config(serverconfiguration.xmlTag.dbKey)
        End Get
    End Property

    Public ReadOnly Property GetDBPrefix() As String
        Get
            Return _config(serverconfiguration.xmlTag.server_dbprefix)
        End Get
    End Property

    ''' <summary>
    ''' The SMS modem's baud rate. A missing or non-numeric value throws, and the caller falls back
    ''' to its default.
    ''' </summary>
    Public ReadOnly Property GetSMSBaud() As Integer
        Get
            Return Integer.Parse(_config(serverconfiguration.xmlTag.sms_baud).Trim)
        End Get
    End Property

    Public ReadOnly Property GetSMSTimeout() As Integer
        Get
            Return Integer.Parse(_config(serverconfiguration.xmlTag.sms_timeout).Trim)
        End Get
    End Property

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not IsNothing(_config) Then _config.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
