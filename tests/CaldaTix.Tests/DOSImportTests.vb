' ImportMasterForm is run against throwaway MariaDB databases built per test through Exec. One
' test expects LoadDBFData to report an unreadable DBF folder in a single message box and leave
' import disabled. The other runs SetCompanyMaster for a chosen accounting year, then checks both
' the year database's company dates and the shared defaultsas.existedcompanyinfo registry. Private
' members are reached by reflection through Member, and a 200 ms WinForms timer closes any modal
' box so the run cannot hang.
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

    ''' <summary>
    ''' The string names no database, so every statement passed to Exec must qualify its tables with
    ''' the database name, as the setup strings do.
    ''' </summary>
    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"

    ''' <summary>
    ''' Each call opens and disposes its own connection. The setup strings pack several
    ''' semicolon-separated statements into one call, and they run in order on that connection.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Controls declared WithEvents compile to properties while plain fields stay fields, so the
    ''' property is tried first. A name that is neither makes GetField return Nothing, and the
    ''' GetValue call then throws.
    ''' </summary>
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
        ' A single byte is enough to make MASTER.DBF exist in the folder without being a table
        ' that can be read.
        File.WriteAllBytes(folder & "MASTER.DBF", New Byte() {3})
        Dim captions As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList copies OpenForms first, because closing a form changes the
                               ' collection while it is being walked.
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

    <Fact>
    Public Sub SetCompanyMaster_UsesTheYearsDatesAndKeepsOtherYearsInTheCompanyRegistry()
        Const db As String = "msg_dosarrange_test"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".companymaster (TrnasID INT, CONAME VARCHAR(50), COSHTNAME VARCHAR(20), fromdt DATE, todate DATE);" &
             "INSERT INTO " & db & ".companymaster VALUES (1,'ASHA TEXTILES','ASHA',NULL,NULL);" &
             "CREATE TABLE " & db & ".registry AS SELECT * FROM defaultsas.existedcompanyinfo;" &
             "INSERT INTO defaultsas.existedcompanyinfo (trnasid, coname, coid, coayear, databasenme) VALUES (9901,'OLD YEAR CO',1,'20232024','garretra20232024');")
        Try
            Using t As New Timer With {.Interval = 200}, f As New GARRETRA.DOS.Import.ImportMasterForm(db)
                ' An error box would stop the run: it is closed, and the result is False.
                AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal).ToList().ForEach(Sub(m) m.Close())
                t.Start()
                ' AC_YEAR is set before SetCompanyMaster runs. Its eight digits are the two
                ' calendar years, and the company's dates are expected to be the first of April of
                ' the first year and the last of March of the second.
                f.GetType.GetField("AC_YEAR", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, "20242025")
                ' The grid as LoadMeNow sets it up.
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "DataGrid"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' SetCompanyMaster is called on an empty grid: one fixed header row, no data rows
                ' and no columns.
                grid.Rows.Count = 1 : grid.Rows.Fixed = 1 : grid.Cols.Count = 0
                Assert.True(CBool(f.GetType.GetMethod("SetCompanyMaster", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)))
            End Using
            Using conn As New MySqlConnection(ConnText)
                conn.Open()
                Using cmd As New MySqlCommand("SELECT DATE_FORMAT(fromdt,'%Y-%m-%d'), DATE_FORMAT(todate,'%Y-%m-%d') FROM " & db & ".companymaster", conn)
                    Using r As MySqlDataReader = cmd.ExecuteReader()
                        r.Read()
                        Assert.Equal("2024-04-01", r.GetString(0))
                        Assert.Equal("2025-03-31", r.GetString(1))
                    End Using
                End Using
                ' The count must be 2. The other year's row 9901 has to survive, and a row for
                ' this company has to point at the database name built from AC_YEAR (garretra plus
                ' the eight digits).
                Using cmd As New MySqlCommand("SELECT COUNT(*) FROM defaultsas.existedcompanyinfo WHERE (trnasid=9901) OR (coname='ASHA TEXTILES' AND databasenme='garretra20242025')", conn)
                    Assert.Equal(2L, CLng(cmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            ' The registry is restored wholesale from the copy taken during setup. This removes
            ' row 9901 and whatever SetCompanyMaster added, even when an assertion failed earlier.
            Exec("DELETE FROM defaultsas.existedcompanyinfo; INSERT INTO defaultsas.existedcompanyinfo SELECT * FROM " & db & ".registry; DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
