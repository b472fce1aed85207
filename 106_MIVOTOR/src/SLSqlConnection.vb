' Holds one SqlConnection, opened as soon as the object is built, and runs commands on it. Execute
' attaches whatever transaction is current, so commands issued between BeginTransaction and
' CommitTransaction or RolbackTransaction share it. Errors during Execute are reported to the user
' and returned as False rather than thrown. The cursor functions hand this same open connection to
' sqlCursor and BindCursor objects.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class SLSqlConnection

	'*********************************************
	'*													*
	'*  Variables Declarations						*
	'*													*
	'*********************************************

    Public oConnection As SqlConnection
    ''' <summary>
    ''' Nothing until BeginTransaction runs, so calling CommitTransaction or RolbackTransaction
    ''' first raises a NullReferenceException.
    ''' </summary>
    Dim oTransaction As SqlTransaction
    Public cConnectionString = ""
    Public cCompName As String = My.Computer.Name.ToString

	'*********************************************
	'*													*
	'*  Constructor									*
	'*													*
	'*********************************************

    Public Sub New(Optional ByVal cConnstring As String = "Persist Security Info=False;Integrated Security=SSPI;Initial Catalog=;server=(local)")

        'Instanciation of connection
        oConnection = New SqlConnection()

        cConnectionString = cConnstring

        oConnection.ConnectionString = cConnstring
        ' The connection is opened inside New, so a bad connection string or an unreachable server
        ' throws from the constructor itself.
        oConnection.Open()

    End Sub

    Public Sub BeginTransaction()
        oTransaction = oConnection.BeginTransaction
    End Sub
    Public Sub CommitTransaction()
        oTransaction.Commit()
    End Sub
    Public Sub RolbackTransaction()
        oTransaction.Rollback()
    End Sub

    'Get default database
    Public ReadOnly Property GetDefaultDatabase() As String
        Get
            Return (oConnection.Database)
        End Get
    End Property

    'Get data source
    Public ReadOnly Property GetDataSource() As String
        Get
            Return (oConnection.DataSource)
        End Get
    End Property


    Public ReadOnly Property GetState() As Integer
        Get
            Return (oConnection.State)
        End Get
    End Property


	'Execute an sql request
    Public Function Execute(ByVal cString As String, ByVal cCommandType As System.Data.CommandType) As Boolean
        Dim oCommand As SqlCommand

        Try
            'Create and initialize a command object
            oCommand = New SqlCommand(cString, oConnection)
            oCommand.CommandType = cCommandType
            ' When no transaction has begun this is Nothing, and the command runs outside any
            ' transaction.
            oCommand.Transaction = oTransaction
            Try
                oCommand.ExecuteNonQuery()
                Execute = True
            Catch ex As Exception

                ' This inner handler only catches failures of the statement itself; it logs both
                ' the error message and the SQL text that failed.
                Using oLog As New EventLog("BIG_ERROR.LOG")
                oLog.BeginInit()
                oLog.Source = "BIG_ERROR.LOG"
                oLog.WriteEntry(ex.Message)
                oLog.WriteEntry(cString)
                oLog.EndInit()
                End Using
                Execute = False
                ClsMsg.MsgBox(ex.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)


            End Try

        Catch ex As Exception

            ' The outer handler catches failures while building the command or while writing to
            ' the event log.
            Execute = False
            ClsMsg.MsgBox(ex.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)

        End Try

    End Function

	'Create a cursor for passing data of a row
    Public Function SqlCursor(ByVal strSelect As String) As sqlCursor

        ' The cursor shares this open connection, so calling Close here also closes it for the
        ' cursor.
        SqlCursor = New sqlCursor(strSelect, oConnection)

    End Function

	'Create a cursor for affiling data to grid control
    Public Function Cursor(ByVal strSelect As String) As BindCursor

        Cursor = New BindCursor(strSelect, oConnection)

    End Function

    Public Sub Close()
        oConnection.Close()
    End Sub


End Class
