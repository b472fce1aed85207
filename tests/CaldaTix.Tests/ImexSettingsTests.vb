' Exports the print designs of one scratch database to a text file through the frmImport wizard,
' imports that file into a second database, and checks which rows arrived and under what numbers.
' Exec and Table each open their own connection, so setup, assertions and cleanup share nothing
' but the server. RunWizard drives the form by reflection: Click calls its private event handlers
' directly and Member reads its controls. The timer from CloseDialogsSoon closes any modal form
' the handlers open. The export run must come before the import run, because the import reads the
' file the export wrote.
Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports imexsettngs
Imports Xunit

''' <summary>
''' 036 frmImport: print designs exported from one scratch database to a file written by the
''' MariaDB server (127.0.0.1:3310, same machine) and imported into another under new numbers.
''' </summary>
Public Class ImexSettingsTests

    ''' <summary>
    ''' No database is named here, so every statement must qualify its tables with Src or Dst.
    ''' </summary>
    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"
    Private Const Src As String = "prn_imex_src"
    Private Const Dst As String = "prn_imex_dst"

    ''' <summary>
    ''' Runs sql on a new connection that is closed on return. The setup passes several
    ''' semicolon-separated statements in one call, so the whole string goes to the server as one
    ''' command text.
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
    ''' The adapter opens and closes the connection itself during Fill, and the table receives the
    ''' first result set of sql.
    ''' </summary>
    Private Shared Function Table(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, ConnText)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' A WinForms timer ticks only while a message loop runs, and a modal ShowDialog provides one.
    ''' Modal forms the wizard opens are therefore closed about 200 ms after they appear instead of
    ''' blocking the test. The caller must dispose the returned timer to stop it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' OpenForms is copied first because closing a form removes it from
                               ' that collection, which would break enumeration of the live
                               ' collection.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Only properties are searched. If name is not a property, GetProperty returns Nothing and the
    ''' GetValue call fails with a NullReferenceException.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(o)
    End Function

    ''' <summary>
    ''' Only non-public instance handlers are found, and they are called with a null sender and
    ''' empty arguments, as if the control had raised the event.
    ''' </summary>
    Private Shared Sub Click(ByVal o As Object, ByVal handler As String)
        o.GetType.GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Runs the wizard: Load, all designs to the right-hand list, Next, Finish.</summary>
    Private Shared Sub RunWizard(ByVal db As String, ByVal import As Boolean, ByVal file As String)
        ' lImpExp is set before the Load handler is invoked, so Load already sees which direction
        ' the wizard runs.
        Using f As New frmImport(db)
            f.lImpExp = import
            Click(f, "frmImport_Load")
            CType(Member(f, "txtPath"), TextBox).Text = file
            ' On import, Next is pressed before the designs are moved to the right-hand list; on
            ' export it is pressed after. In both cases the last click is the one that finishes.
            If import Then Click(f, "btnNextFinish_Click")
            Click(f, "btnAllImport_Click")
            If Not import Then Click(f, "btnNextFinish_Click")
            Click(f, "btnNextFinish_Click")
        End Using
    End Sub

    <Fact>
    Public Sub ExportedDesigns_ImportUnderNewNumbersWithTheirLayouts()
        ' The GUID in the name keeps repeated or parallel runs from reading each other's file.
        Dim file As String = Path.Combine(Path.GetTempPath(), "prn_imex_" & Guid.NewGuid.ToString("N") & ".txt")
        ' One column list serves both tables, so the source and destination printmaster have
        ' identical layouts.
        Dim create As String = " (trnasid INT PRIMARY KEY, print VARCHAR(50), company VARCHAR(5), companyaddr VARCHAR(5), doubleprint VARCHAR(5), " &
            "size VARCHAR(10), printname VARCHAR(150), richtext TEXT, itemprint VARCHAR(10), subitemprintvert VARCHAR(10), " &
            "subitemprinthorz VARCHAR(10), imagepath VARCHAR(150), imagevert VARCHAR(20), imagehorz VARCHAR(20), printaddless0 VARCHAR(5), " &
            "leaveitemspace VARCHAR(5), sumaftereachaddless VARCHAR(5), pageeject VARCHAR(10), landspace VARCHAR(5), itemprinthoriz VARCHAR(10));"
        Try
            ' Source designs 3 and 5 are named and design 6 has an empty printname. The
            ' destination already holds design 9, so imported designs must be numbered around it.
            Exec("DROP DATABASE IF EXISTS " & Src & "; CREATE DATABASE " & Src & "; CREATE TABLE " & Src & ".printmaster" & create &
                 "DROP DATABASE IF EXISTS " & Dst & "; CREATE DATABASE " & Dst & "; CREATE TABLE " & Dst & ".printmaster" & create &
                 "INSERT INTO " & Src & ".printmaster VALUES (3,'Sales','0','0','0','12','SALE A','ôHeader:padr(account,M,10)" & vbLf & "','20','0','0','','','','0','0','0','-1','0','0')," &
                 "(5,'Purchase','1','0','0','10','PUR B','ôHeader:" & vbLf & "','15','0','0','','','','0','0','0','0','1','0')," &
                 "(6,'Sales','0','0','0','12','','ôHeader:" & vbLf & "','0','0','0','','','','0','0','0','0','0','0');" &
                 "INSERT INTO " & Dst & ".printmaster (trnasid, printname, richtext) VALUES (9,'KEPT','x');")
            ' One timer covers both wizard runs and is stopped by the Using when they end.
            Using CloseDialogsSoon()
                RunWizard(Src, False, file)
                RunWizard(Dst, True, file)
            End Using
            ' The unnamed design is neither listed nor carried; the others follow the kept one.
            Dim dt As DataTable = Table("SELECT trnasid, print, printname, richtext, itemprint, landspace FROM " & Dst & ".printmaster ORDER BY trnasid")
            Assert.Equal(3, dt.Rows.Count)
            ' Design 9 is kept, and source designs 3 and 5 arrive as 10 and 11 in their original
            ' order.
            Assert.Equal({9, 10, 11}, dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("trnasid"))).ToArray)
            Assert.Equal({"KEPT", "SALE A", "PUR B"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("printname").ToString).ToArray)
            ' The layout text, including its trailing line feed, comes through the file unchanged.
            Assert.Equal("ôHeader:padr(account,M,10)" & vbLf, dt.Rows(1)("richtext").ToString)
            Assert.Equal("20", dt.Rows(1)("itemprint").ToString)
            Assert.Equal("Purchase", dt.Rows(2)("print").ToString)
            Assert.Equal("1", dt.Rows(2)("landspace").ToString)
        Finally
            ' Cleanup runs even when an assertion fails. A temp file that cannot be deleted is
            ' ignored, so the deletion cannot hide the test's own failure.
            Exec("DROP DATABASE IF EXISTS " & Src & "; DROP DATABASE IF EXISTS " & Dst)
            If IO.File.Exists(file) Then Try : IO.File.Delete(file) : Catch : End Try
        End Try
    End Sub

End Class
