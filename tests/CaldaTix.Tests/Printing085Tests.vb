' A single test recreates the envelope schema with NewYearDatabase. It then sets the form's type,
' party and address controls through reflection and calls GetEnvelopData twice, once for rows and
' once for columns only. Every database statement goes through Exec on its own short-lived
' connection. A timer records and closes any modal window, so the test can assert that none
' appeared, and the schema is dropped in Finally whether or not the checks pass.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The envelope print (085 xtraEnvlopPrint) against a scratch year database loaded from table.sql
''' (MariaDB 127.0.0.1:3310): the rows its report is given. Message boxes are closed by a timer and
''' their captions kept.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Printing085Tests

    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Db As String = "garretra_envlp085_test"

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    ''' <summary>
    ''' Opens a new connection for each statement; without a database name the text names no schema,
    ''' which suits DROP and CREATE DATABASE, while passing Db runs the statement inside the scratch
    ''' schema.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String, Optional ByVal db As String = "")
        Using c As New MySqlConnection(ServerText & If(db = "", "", "database=" & db))
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Besides loading table.sql, seeds one state and two PURC accounts: 3 with a full address and
    ''' PIN, and 4 with a blank flat line and PIN '0'.
    ''' </summary>
    Private Shared Sub NewYearDatabase()
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' The party list (GARRETRA.Common.SetAccountLookUp with type 2, CREDITORS) lists the PURC accounts.
        Exec("INSERT INTO statemaster (trnasid, stname) VALUES (9001,'Testland');" &
             "INSERT INTO accountmaster (trnasid, acname, acflatno, cityname, acpin, acstate, ac_tr_type) VALUES (3,'ASHA TEXTILES','12 RING RD','SURAT','395002',9001,'PURC'),(4,'BINA MILLS','','VAPI','0',9001,'PURC');", Db)
    End Sub

    ''' <summary>
    ''' Every 200 ms, records the caption of each open modal form and closes it; the caller disposes
    ''' the returned timer to stop it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' Copied to a list first, because closing forms alters the
                               ' open-forms collection while it is walked.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       captions.Add(f.Text)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    <Fact>
    Public Sub SelectedPartyPrintsWithTheTypedAddress_QuoteIncluded_AndColumnsOnlyGiveNoRows()
        NewYearDatabase()
        Dim captions As New List(Of String)
        Try
            Using CloseDialogsSoon(captions)
                Using f As New GARRETRA.Printing.xtraEnvlopPrint(Db)
                    CType(Member(f, "CMB_TYPE"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                    CType(Member(f, "CKD_CMB_PARTY"), DevExpress.XtraEditors.LookUpEdit).EditValue = 3
                    ' The typed first address line contains an apostrophe, and the check below
                    ' expects it to reach the row unchanged.
                    CType(Member(f, "TXT_ADD1"), DevExpress.XtraEditors.TextEdit).Text = "O'Neil House"
                    CType(Member(f, "TXT_CITY"), DevExpress.XtraEditors.TextEdit).Text = "SURAT"

                    Dim dt As DataTable = f.GetEnvelopData(False)
                    Assert.Equal(1, dt.Rows.Count)
                    Assert.Equal("ASHA TEXTILES", dt.Rows(0)("PARTY").ToString)
                    ' The typed address replaces the master's; the master's city carries its PIN.
                    Assert.Equal("O'Neil House", dt.Rows(0)("ADD1").ToString)
                    ' The master's city is joined to its PIN by a hyphen, so SURAT and 395002 give
                    ' SURAT-395002, and the state name from statemaster comes back upper-cased.
                    Assert.Equal("SURAT-395002", dt.Rows(0)("CITY_WTH_PIN").ToString)
                    Assert.Equal("TESTLAND", dt.Rows(0)("STATE").ToString)

                    ' Column population only: the report gets the columns and no rows.
                    dt = f.GetEnvelopData(True)
                    ' With True the builder returns the table's columns only, including the
                    ' joined-address column PARTY_ADD_JOINT.
                    Assert.Equal(0, dt.Rows.Count)
                    Assert.True(dt.Columns.Contains("PARTY_ADD_JOINT"))
                End Using
            End Using
            ' An empty list shows that no message box was raised during either call.
            Assert.Empty(captions)
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
