' Calls the private save and merge routines of the retail purchase and purchase-return windows
' directly. Each test runs against a year database rebuilt from table.sql and dropped in Finally.
' NewYearDatabase returns an open connection that the test owns, and CloseDialogsSoon keeps
' closing modal dialogs so a message box cannot halt the run. SaveAddLessTwice builds the add/less
' grid by hand, saves one bill twice and counts its stored lines, so a count of 1 shows the second
' save replaced the first. The merge test fills the entry grid with two rows of one item and
' merges them.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The retail purchase return (097, pretrnfrm) and retail purchase (098, Purchasefrm): saving a
''' bill's add/less lines again replaces the stored lines instead of adding to them. Against a
''' scratch year database loaded from table.sql; needs MariaDB on 127.0.0.1:3310 and the mysql
''' client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class RetailTests

    Private Const ScratchDb As String = "garretra_retailtest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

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
    ''' Recreates the schema on a server-level connection and loads table.sql through the mysql
    ''' client. Only then does it open the returned connection on the new database, which the caller
    ''' must dispose.
    ''' </summary>
    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Error output is read before waiting so a full pipe cannot stall the client, and it
            ' becomes the failure message.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    Private Shared Sub DropDatabase()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' The order is the contract: the name at index i is set to column i. This matches the 16 grid
    ''' columns and the 16 values of the test line.
    ''' </summary>
    Private Shared ReadOnly AddLessColumns As String() = {"SrNo", "Description", "PostInAC", "RateAmount", "OnAmount", "ALAmount", "OutPut", "Remarks",
                                                          "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceVal", "recpay_id"}

    ''' <summary>
    ''' Lays the form's add/less grid out as its start-up does (column i holds AddLessCols field i)
    ''' with one 5% line on 1000, then saves it twice for bill 5 and returns how many lines bill 5 has.
    ''' </summary>
    Private Shared Function SaveAddLessTwice(ByVal frm As Form, ByVal conn As MySqlConnection) As Long
        Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim colsField As FieldInfo = frm.GetType().GetField("flxALCols", Flags)
        ' flxALCols holds a structure, so GetValue returns a boxed copy, and the loop edits that
        ' box. The SetValue below writes it back; without that write-back, the form would keep its
        ' old column numbers.
        Dim cols As ValueType = CType(colsField.GetValue(frm), ValueType)
        For i As Integer = 0 To AddLessColumns.Length - 1
            cols.GetType().GetField(AddLessColumns(i), Flags).SetValue(cols, i)
        Next
        colsField.SetValue(frm, cols)
        Dim al = CType(frm.GetType().GetProperty("flx_AddLess", Flags).GetValue(frm), C1.Win.C1FlexGrid.C1FlexGrid)
        ' Row 0 is the header, so row 1 is the single add/less line.
        al.Cols.Count = 16 : al.Rows.Count = 2
        ' A 5 percent line on 1000: amount 50, output 1050. The Nothing leaves PostInAC, column 2,
        ' to the check state set below.
        Dim line As Object() = {1, "VAT 5%", Nothing, 5, 1000, 50, 1050, "", 4, 9, "", "ADD", "1", "ADD", 0, 0}
        For i As Integer = 0 To line.Length - 1
            If line(i) IsNot Nothing Then al(1, i) = line(i)
        Next
        al.SetCellCheck(1, 2, C1.Win.C1FlexGrid.CheckEnum.Checked)
        Dim save As MethodInfo = frm.GetType().GetMethod("SaveBillAddLessTransactions", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' Both saves use bill 5 and must report success; the stored lines are counted only after
        ' the second save.
        Assert.True(CBool(save.Invoke(frm, New Object() {5, 0})))
        Assert.True(CBool(save.Invoke(frm, New Object() {5, 0})))
        Using cmd As New MySqlCommand("SELECT COUNT(*) FROM bill_add_less_trans WHERE billtransid=5;", conn)
            Return CLng(cmd.ExecuteScalar())
        End Using
    End Function

    <Fact>
    Public Sub PurchaseReturnAddLessResaveReplacesLines()
        ' The connection and the timer are disposed only after Finally has dropped the database.
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Using frm As New GARRETRA.Retail.pretrnfrm(ScratchDb, 1, "2024-2025", 1, 0)
                    Assert.Equal(1L, SaveAddLessTwice(frm, conn))
                End Using
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RetailPurchaseAddLessResaveReplacesLines()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Using frm As New GARRETRA.Retail.Purchasefrm(ScratchDb, 1, "2024-2025", 1, 0)
                    Assert.Equal(1L, SaveAddLessTwice(frm, conn))
                End Using
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>Merged lines of one item keep their fractional metres: 2.5 and 1.25 make 3.75.</summary>
    <Fact>
    Public Sub PurchaseReturnMergesFractionalQuantities()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Using frm As New GARRETRA.Retail.pretrnfrm(ScratchDb, 1, "2024-2025", 1, 0)
                    Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                    ' MERGEROW is private to pretrnfrm and is switched on here before MergeRows
                    ' runs.
                    GetType(GARRETRA.Retail.pretrnfrm).GetField("MERGEROW", Flags).SetValue(frm, True)
                    Dim g = CType(frm.GetType().GetProperty("flx_Entry", Flags Or BindingFlags.Public).GetValue(frm), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' The entry grid is cut down to three named columns, with row 0 as the header.
                    g.Cols.Count = 3 : g.Rows.Count = 3
                    g.Cols(0).Name = "uid" : g.Cols(1).Name = "QTY" : g.Cols(2).Name = "PUR_BAL_MTRS"
                    g(1, 0) = "A1" : g(1, 1) = 2.5 : g(1, 2) = 10
                    g(2, 0) = "A1" : g(2, 1) = 1.25
                    ' Merging from row 2 folds its 1.25 into row 1, which shares uid A1, and the
                    ' test expects the call to return 1.
                    Assert.Equal(1, CInt(GetType(GARRETRA.Retail.pretrnfrm).GetMethod("MergeRows", Flags).Invoke(frm, New Object() {2})))
                    ' Val always parses with a period as the decimal sign. 2.5 + 1.25 must stay
                    ' 3.75 rather than being rounded to whole metres.
                    Assert.Equal(3.75, Val(g.GetDataDisplay(1, "QTY")))
                End Using
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

End Class
