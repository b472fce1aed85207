' Measures how the final ledger window lays out the rows it receives. A scratch year database is
' built from table.sql through the mysql client, and the ledger procedure is swapped for one that
' returns four fixed postings for two parties. The window's private fields and filter controls are
' then set by reflection, and its private ReadData runs. The window writes its result to
' FLedger.xml under the layout folder the test supplies, and that file is read back to check
' running balances, Dr/Cr sides and the company name.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The final ledger (020 frmFinalLedger): the confirmation ledger of the checked groups, with a
''' running balance per party and the Dr/Cr side of the party's net balance, in a scratch year
''' database on MariaDB 127.0.0.1:3310 (db.sh). The test database's CONFIR_GROUP_LDGR is replaced by
''' one that returns fixed rows, so only the window's own layout of them is measured.
''' </summary>
Public Class ReportsXtraTests

    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Db As String = "garretra_fledgertest"

    ''' <summary>
    ''' Walks up from the test binary's folder until some ancestor's src/Database folder holds the
    ''' file; reaching the root without a match throws FileNotFoundException.
    ''' </summary>
    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Sub Exec(ByVal sql As String, Optional ByVal database As String = "")
        ' ServerText already ends in a semicolon, so the database key is appended only when a name
        ' is given; otherwise the batch runs with no default schema.
        Using conn As New MySqlConnection(ServerText & If(database.Length > 0, "database=" & database, ""))
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Sub NewYearDatabase()
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Standard error is drained before WaitForExit, because waiting first could stall the
            ' client once the error pipe fills. A non-zero exit code fails the test.
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    Private Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList copies OpenForms first, because closing a form removes it
                               ' from that collection during the loop. Only modal forms are
                               ' closed, so the window under test stays open. The tick fires only
                               ' while the UI thread pumps messages, as it does inside ShowDialog.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Looks for a property first, then a field, public or not. If neither exists, GetField yields
    ''' Nothing and the call throws.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    <Fact>
    Public Sub LedgerRunsABalancePerPartyAndMarksTheSideOfItsNet()
        NewYearDatabase()
        ' The replacement procedure keeps the five parameters but ignores them. Party 7 gets a
        ' debit of 100 then a credit of 40; party 8 gets a debit of 50 then a credit of 80.
        Exec("INSERT INTO companymaster (TrnasID, CoName) VALUES (1, 'AGENCY ONE');" &
             "DROP PROCEDURE IF EXISTS CONFIR_GROUP_LDGR;" &
             "CREATE PROCEDURE CONFIR_GROUP_LDGR(IN pFROMDT VARCHAR(10), IN pCOMPANIES TEXT, IN pGROUPIDS TEXT, IN pTODT VARCHAR(10), IN pHAVING TEXT) " &
             "SELECT 7 AS PARTY_ID, '2024-05-01' AS TRNDT, 100.0 AS DRAMT, 0.0 AS CRAMT, 100.0 AS TOTAL_DR, 0.0 AS TOTAL_CR UNION ALL " &
             "SELECT 7, '2024-05-02', 0.0, 40.0, 0.0, 40.0 UNION ALL " &
             "SELECT 8, '2024-05-03', 50.0, 0.0, 50.0, 0.0 UNION ALL " &
             "SELECT 8, '2024-05-04', 0.0, 80.0, 0.0, 80.0;", Db)
        ' ReadData saves its output into this folder, and the test reads FLedger.xml from here.
        Dim layouts As String = IO.Path.Combine(IO.Path.GetTempPath(), "agy_fledger")
        IO.Directory.CreateDirectory(layouts)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Reports.Xtra.frmFinalLedger(Db)
                    Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                    f.GetType.GetField("_CompanyID", flags).SetValue(f, 1)
                    f.GetType.GetField("_LayOutPath", flags).SetValue(f, layouts)
                    CType(Member(f, "txtFrom"), MaskedTextBox).Text = "01/04/2024"
                    CType(Member(f, "txtTo"), MaskedTextBox).Text = "31/03/2025"
                    CType(Member(f, "cmbCompany"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "1"
                    CType(Member(f, "cmbGroups"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = "5"
                    CType(Member(f, "cmbParties"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                    f.GetType.GetMethod("ReadData", flags).Invoke(f, Nothing)

                    Dim ds As New DataSet
                    ds.ReadXml(IO.Path.Combine(layouts, "FLedger.xml"))
                    Dim rows = ds.Tables("LEDGER").Rows.Cast(Of DataRow).ToList()
                    ' The balance restarts for each party. Party 7 goes 100, then 100 − 40 = 60.
                    ' Party 8 starts fresh at 50, then 50 − 80 = −30, not carried on from 60.
                    Assert.Equal(New Double() {100, 60, 50, -30}, rows.Select(Function(r) CDbl(r("BALANCE"))).ToArray())
                    ' The side follows each party's net balance, not the row. Party 7 ends at 60,
                    ' so both its rows are Dr; party 8 ends at −30, so both its rows are Cr,
                    ' including its 50 debit.
                    Assert.Equal(New String() {"Dr", "Dr", "Cr", "Cr"}, rows.Select(Function(r) CStr(r("DRCR"))).ToArray())
                    Assert.Equal("AGENCY ONE", CStr(rows(0)("CO_NAME")))
                    Assert.NotNull(Member(f, "_finalLedger"))
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            ' Drops the scratch database even when an assertion above failed.
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

End Class
