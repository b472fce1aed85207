' On application startup, parses the command-line arguments into the shared InitializeApp
' settings, after first resetting them to their defaults.
Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ReadCommandLine(e.CommandLine)

        End Sub

        Private Sub ReadCommandLine(cmdLine As System.Collections.ObjectModel.ReadOnlyCollection(Of String))
            Try
                ' Resetting first means any flag that is not passed stays False and the database
                ' stays empty.
                SyncShema.InitializeApp.AUTO_UPDATE_MODE = False
                SyncShema.InitializeApp.CURRENT_DATABASE = ""
                SyncShema.InitializeApp.UPDATE_ONLINE = False
                Dim i As Int32 = 0
                For i = 0 To cmdLine.Count - 1


                    Select Case cmdLine(i)
                        Case "/a"
                            SyncShema.InitializeApp.AUTO_UPDATE_MODE = True


                        Case "/o"
                            SyncShema.InitializeApp.UPDATE_ONLINE = True
                        Case Else
                            ' Any argument other than /a or /o is taken as the database name; with
                            ' several, the last wins, so "x y /a" gives y.
                            SyncShema.InitializeApp.CURRENT_DATABASE = cmdLine(i)
                    End Select
                Next

            Catch ex As Exception
                ' Errors are only shown, keeping whatever was set so far, and startup is not
                ' cancelled.
                MessageBox.Show(ex.Message, My.Application.Info.Title + " - StartUp [CommandLine]", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

    End Class
End Namespace
