Imports MySql.Data.MySqlClient
''' <summary>
''' The computers recorded in defaultsas.app_track (one row each) that run this installation.
''' </summary>
Public Class AppTracking

    ''' <summary>
    ''' Number of recorded computers; 0 when none is recorded or the table cannot be read.
    ''' </summary>
    Public Function GetTotalTrackedComputersCount(ByVal pCONN As MySqlConnection) As Integer
        Try
            Using cmd As New MySqlCommand("select count(*) from defaultsas.app_track;", pCONN)
                Return CInt(cmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
