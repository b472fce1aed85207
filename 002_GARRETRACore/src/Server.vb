Imports System.Data.Common
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.ServiceProcess
Imports System.Windows.Forms

''' <summary>
''' Wraps a single MySQL connection. Each query opens it through CreateConnection and closes it in
''' Finally, so the connection stays open only for one call.
''' </summary>
Public Class Server : Inherits ServerDispose

#Region "Decalations"

    Private _CONN As MySqlConnection
    Private _DATABASENAME As String

    Public Sub New(ByVal databaseName As String)
        _DATABASENAME = databaseName
        ' The connection starts without a connection string. One is set each time GetNewConnection
        ' opens it.
        _CONN = New MySqlConnection
    End Sub

    ''' <summary>
    ''' Create MySQL Connection and return the connection object.
    ''' </summary>
    ''' <returns>Returns an opened MySQL connection.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CreateConnection() As MySqlConnection
        Get
            ' An open connection is reused, otherwise a new one is built. On failure this returns
            ' Nothing after the error has been shown, and the calling query then fails into its
            ' own catch block.
            If _CONN.State = ConnectionState.Open Then
                Return _CONN
            Else
                If Me.GetNewConnection() Then
                    Return _CONN
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get new MySQL Connection.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Private Function GetNewConnection() As Boolean
        Dim resp As Boolean = False
        Dim cnConnect As DbConnectionStringBuilder
        Dim tSecure As New Security
        Dim preFix As String = ""
        Try
            Using SVR As New serverconfigurationreader
                cnConnect = New DbConnectionStringBuilder()
                preFix = SVR.GetDBPrefix.Trim
                ' The name ends up starting with the prefix exactly once. Example: prefix "ab" and
                ' name "ab_sales": the leading prefix is stripped, giving "_sales", and the result is
                ' "ab_sales". Only a leading prefix is removed; any occurrence inside the name is
                ' kept. The stored name is overwritten, so the next call strips the prefix and
                ' adds it again.
                If preFix.Length > 0 Then
                    Dim nameOnly As String = _DATABASENAME.Trim
                    If nameOnly.StartsWith(preFix, StringComparison.Ordinal) Then
                        nameOnly = nameOnly.Substring(preFix.Length).Trim
                    End If
                    _DATABASENAME = preFix + nameOnly
                End If
                With cnConnect
                    .Add("server", SVR.GetServer)
                    .Add("user", SVR.GetUser)
                    ' The configuration stores the password encrypted. It is decrypted only here,
                    ' while the connection string is built.
                    .Add("password", tSecure.Decrypt(SVR.GetKey, "DECRYPTION_KEY_PLACEHOLDER"))
                    .Add("port", SVR.GetPort)
                    .Add("database", _DATABASENAME.Trim)
                    ' With pooling off, Close ends the server session instead of returning it to a
                    ' pool.
                    .Add("Pooling", False)
                    ' The value is in seconds, so opening may wait up to 300 seconds.
                    .Add("connection timeout", 300)
                End With
            End Using
            _CONN.ConnectionString = cnConnect.ConnectionString
            _CONN.Open()
            resp = True
        Catch ex As Exception
            resp = False
            MessageBox.Show(ex.Message, "Server [GetNewConnection]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tSecure.Dispose()
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Close MySQL Connection.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Public Function CloseConnection() As Boolean
        Dim resp As Boolean = False
        Try
            ' An already closed connection is left alone, so every Finally block can call this.
            If ConnectionState.Closed <> _CONN.State Then
                _CONN.Close()
            End If
            resp = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Server [CloseConnection]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            resp = False
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Get the Server Base Directory.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Server's database basedir.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BaseDirectory() As String
        Get
            Return GetBaseDir()
        End Get
    End Property

    ''' <summary>
    ''' Get the Server Data Directory.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Server's database datadir.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DataDirectory() As String
        Get
            Return GetDataDir()
        End Get
    End Property

    ''' <summary>
    ''' Check if this is the application server.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsthisServer() As Boolean
        Get
            Return CheckServer()
        End Get
    End Property


    Private Function GetBaseDir() As String
        Dim sql As String = "SHOW VARIABLES like 'basedir';"
        Dim dr As MySqlDataReader = Nothing
        Dim res As String = ""
        Try
            Using cmNewCommand As New MySqlCommand(sql, CreateConnection)
                dr = cmNewCommand.ExecuteReader
                ' Every row is read and the last non-null value is kept. This SHOW VARIABLES query
                ' returns at most one row.
                While dr.Read
                    If Not dr.IsDBNull(0) Then
                        res = dr.GetString("value")
                    End If
                End While
            End Using
        Catch ex As Exception
            res = ""
        Finally
            If Not IsNothing(dr) Then
                dr.Close()
            End If
            ' The connection is closed on success as well, so the next query reopens it.
            Me.CloseConnection()
        End Try
        Return res
    End Function

    Private Function GetDataDir() As String
        Dim sql As String = "SHOW VARIABLES like 'datadir';"
        Dim dr As MySqlDataReader = Nothing
        Dim res As String = ""
        Try
            Using cmNewCommand As New MySqlCommand(sql, CreateConnection)
                dr = cmNewCommand.ExecuteReader
                While dr.Read
                    If Not dr.IsDBNull(0) Then
                        res = dr.GetString("value")
                    End If
                End While
            End Using
        Catch ex As Exception
            res = ""
        Finally
            If Not IsNothing(dr) Then
                dr.Close()
            End If
            Me.CloseConnection()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Check if this is the server.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Private Function CheckServer() As Boolean
        ' Returns True if the reported basedir exists on this machine, or if a service named
        ' SASERVER (in any case) is installed.
        Dim resp As Boolean = False
        Dim strSQL As String = "SHOW VARIABLES like 'basedir';"
        Dim dr As MySqlDataReader = Nothing
        Dim baseDir As String = ""
        Try
            Using cmNewCommand As New MySqlCommand(strSQL, CreateConnection)
                dr = cmNewCommand.ExecuteReader
                While dr.Read
                    If Not dr.IsDBNull(0) Then
                        baseDir = dr.GetString("value")
                    End If
                End While
            End Using
            resp = IO.Directory.Exists(baseDir)
            Try
                Dim Services() As ServiceController = ServiceController.GetServices
                For Each servicetoCheck As ServiceController In Services
                    ' A matching service sets True even when the directory is missing. If the query
                    ' throws otherwise, the result is False even when the service exists.
                    If servicetoCheck.ServiceName.ToUpper = "SASERVER" Then
                        resp = True
                        Exit For
                    End If
                Next
            Catch ex As NotImplementedException
                ' Mono has no service list (GetServices is not implemented): there is no SASERVER
                ' service to find, and the basedir alone decides.
            End Try
        Catch ex As Exception
            resp = False
        Finally
            If Not IsNothing(dr) Then
                dr.Close()
            End If
            Me.CloseConnection()
        End Try
        Return resp
    End Function

#End Region

#Region "Procedures Function"

    ''' <summary>
    ''' Get network key.
    ''' </summary>
    ''' <value>Returns serial key.</value>
    ''' <returns>Returns serial key.</returns>
    ''' <remarks></remarks>
    ''' 
    Default Public Property [NETWORK_KEY](ByVal pSerial As String) As String
        Get
            ' The index argument is not used. Every index reads and writes the same
            ' SOFT_NETWRK_SERIAL row.
            Return GetNetworkKey()
        End Get
        Set(ByVal value As String)
            Me.SetNetworkKey(value)
        End Set
    End Property

    Private Function GetNetworkKey() As String
        Dim result As String = ""
        ' LIKE with no % matches the whole name, except that _ matches any single character.
        Dim sql As String = "SELECT parvalue FROM sysparam WHERE parname LIKE 'SOFT_NETWRK_SERIAL';"
        Dim dr As MySqlDataReader = Nothing
        Try
            Using cmNewcommand As New MySqlCommand(sql, CreateConnection)
                dr = cmNewcommand.ExecuteReader
                While dr.Read
                    ' If no row matches, the result stays "".
                    If Not dr.IsDBNull(0) Then
                        result = dr.GetString("parvalue")
                    End If
                End While
            End Using
        Catch ex As Exception
            result = ""
            MessageBox.Show(ex.Message, "Server [GetNetworkKey]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dr) Then
                dr.Close()
            End If
            Me.CloseConnection()
        End Try
        Return result
    End Function

    Private Function SetNetworkKey(ByVal pSerial As String) As String
        Dim result As String = ""
        ' UPDATE only changes an existing row. If the row is missing, nothing is written and no
        ' error is raised.
        Dim strSQL As String = "UPDATE sysparam SET parvalue=@parvalue WHERE parname LIKE 'SOFT_NETWRK_SERIAL';"
        Try
            Using cnNewCommand As New MySqlCommand(strSQL, CreateConnection)
                ' Nothing is stored as an empty string.
                cnNewCommand.Parameters.AddWithValue("@parvalue", If(pSerial, ""))
                cnNewCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            result = ""
            MessageBox.Show(ex.Message, "Server [SetNetworkKey]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.CloseConnection()
        End Try
        ' Returns "" on both success and failure.
        Return result
    End Function

#End Region

End Class
