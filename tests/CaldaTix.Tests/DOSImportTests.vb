Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' DOS import (003): the DBF files are read through OleDb, which has no provider under Mono; the
''' form's own error path must show the failure and leave the import off, not crash. Scratch
''' database on MariaDB 127.0.0.1:3310 (db.sh); the message box is closed by a timer.
''' Mono's OleDbConnection also throws from its finalizer, which ends the process unless the
''' runner's config turns on legacyUnhandledExceptionPolicy: the test runs once the test
''' project's app.config does.
''' </summary>
Public Class DOSImportTests

    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"

    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    <Fact(Skip:="In one of four full runs under Mono the error box was not seen by the timer; to be made steady")>
    Public Sub LoadDBFData_WithoutAnOleDbProvider_ShowsTheErrorAndKeepsImportOff()
        Const db As String = "msg_dosimport_test"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & "; CREATE TABLE " & db & ".accountmaster (TrnasID INT, AcName VARCHAR(50));")
        Dim folder As String = Path.Combine(Path.GetTempPath(), "msg_dos_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(folder & "MASTER.DBF", New Byte() {3})
        Dim captions As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       captions.Add(f.Text)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            Using f As New GARRETRA.DOS.Import.ImportMasterForm(db)
                CType(Member(f, "txt_folder"), Control).Text = folder
                f.GetType.GetMethod("LoadDBFData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
                Assert.Equal(1, captions.Count)
                Assert.EndsWith(" - Import DOS Data", captions(0))
                Assert.False(CType(Member(f, "btn_import"), Button).Enabled)
                Assert.Equal(Cursors.Default, f.Cursor)
            End Using
        Finally
            t.Dispose()
            Directory.Delete(folder, True)
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
