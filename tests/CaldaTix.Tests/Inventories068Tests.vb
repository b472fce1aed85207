Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit
Imports C1.Win.C1FlexGrid

''' <summary>
''' The Save As dialog of an inward challan (068 xtraInwProcess) against a scratch year database
''' loaded from table.sql: its pending lines, the pieces limit of an edit, and the saved bill that
''' takes the consumed pieces off the challan. A timer works the modal dialog and closes any
''' message box, so nothing can block.
''' </summary>
Public Class Inventories068Tests
    Implements IDisposable

    Private Const ScratchDb As String = "inv_inv068_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    Private ReadOnly _culture As CultureInfo = Thread.CurrentThread.CurrentCulture

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Scalar(ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, _conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub New()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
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
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        ' Inward challan 100 of party 20 has one line of 10 pieces, 50 metres for 1200; bill 99
        ' already consumed 2 pieces and 10 metres of it. Menu 201 (a bill menu) posts to account 30.
        Exec(_conn, "DELETE FROM companymaster; DELETE FROM accountmaster; DELETE FROM menumaster; DELETE FROM billmaster; DELETE FROM btrans;" &
            "INSERT INTO companymaster (trnasid, coname, visible) VALUES (1, 'ALPHA MILLS', 1);" &
            "INSERT INTO accountmaster (trnasid, acname, accode, companyid) VALUES (20, 'RAVI TEXTILES', 'R1', 1), (30, 'JOB BILLS', 'J1', 1);" &
            "INSERT INTO menumaster (trnasid, menudesc, menutype, actrnasid, templateid, parantmenu) VALUES (1, 'JOB BILL', 201, 30, 5, 'Sales');" &
            "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, challn, chdt) VALUES (100, '7', 1, 6101, 20, 'CH-7', '2026-11-05');" &
            "INSERT INTO btrans (trnasid, billtransid, srno, itemcode, desc1, pcs, qty, amount, per) VALUES ('000000000100.001', 100, 1, 7, 'GREY 60', 10, 50, 1200, 'P');" &
            "INSERT INTO btrans (trnasid, billtransid, pur_bill_id, uid, itemcode, conpcs, conqty) VALUES ('000000000099.001', 99, 100, '000000000100.001', 7, 2, 10);")
        ' Dates are typed and parsed as dd/MM/yyyy, as the program sets the culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = _culture
        Exec(_conn, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        _conn.Dispose()
    End Sub

    ''' <summary>The entry grid of an inward challan as the caller passes it: layout and one row.</summary>
    Private Shared Function EntryGrid() As C1FlexGrid
        Dim g As New C1FlexGrid()
        g.Rows.Count = 2
        g.Cols.Count = 0
        For Each n As String In {"SRNO", "DESC1", "ITEMCODE", "PCS", "QTY", "RATE", "AMOUNT", "PER", "UID", "PUR_BILL_ID", "IN_BILL_ID", "CONPCS", "CONQTY", "BTRANID"}
            g.Cols.Add.Name = n
        Next
        g.Rows(1)("IN_BILL_ID") = 0
        Return g
    End Function

    ''' <summary>Types a value into a cell of the dialog's grid as the user would.</summary>
    Private Shared Sub Edit(ByVal flx As C1FlexGrid, ByVal col As String, ByVal value As Object)
        flx.Item(1, col) = value
        GetType(C1FlexGrid).GetMethod("OnAfterEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(flx, {New RowColEventArgs(1, flx.Cols(col).Index)})
    End Sub

    ''' <summary>
    ''' Shows the dialog for challan 100 and runs work on it once it is up; message boxes close.
    ''' </summary>
    Private Function ShowDialogFor(ByVal work As Action(Of Form, C1FlexGrid)) As Integer
        Dim worker As New Windows.Forms.Timer With {.Interval = 200}
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler worker.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If TypeOf f Is GARRETRA.Inventories.xtraInwProcess AndAlso f.Visible Then
                                            worker.Stop()
                                            work(f, CType(f.Controls.Find("flx", True)(0), C1FlexGrid))
                                        End If
                                    Next
                                End Sub
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal AndAlso Not TypeOf f Is GARRETRA.Inventories.xtraInwProcess Then f.Close()
                                    Next
                                End Sub
        worker.Start()
        closer.Start()
        Try
            ' The bill's entry template lists no consumed columns.
            Dim ept As New DataTable()
            ept.Columns.Add("ColDBField", GetType(String))
            Dim dlg As New GARRETRA.Inventories.xtraInwProcess(ScratchDb)
            Return dlg.XShow(Nothing, _conn, 100, 1, "05/11/2026", "RAVI TEXTILES", 20, EntryGrid(), "CH-7", "05/11/2026", 1200, 1200, 1, 0, 6101, ept)
        Finally
            worker.Dispose()
            closer.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub SavingTickedPiecesMakesABillOfTheChallanAndLeavesTheRestPending()
        Dim pcs, rate, capped, consumed As Object
        Dim billId As Integer = ShowDialogFor(
            Sub(f, flx)
                pcs = flx.Item(1, "PCS")
                rate = flx.Item(1, "RATE")
                ' 12 pieces are more than the 8 pending: the cell falls back to 8.
                Edit(flx, "PCS", 12)
                capped = flx.Item(1, "PCS")
                Edit(flx, "PCS", 5)
                consumed = flx.Item(1, "CONPCS")
                Dim save As Object = f.Controls.Find("btnSave", True)(0)
                save.PerformClick()
            End Sub)

        Assert.Equal(8D, CDec(pcs))
        Assert.Equal(150D, CDec(rate))
        Assert.Equal(8D, CDec(capped))
        Assert.Equal(5D, CDec(consumed))
        Assert.True(billId > 100)
        Assert.Equal("1|201|30|20|100|CH-7|5", CStr(Scalar("SELECT CONCAT_WS('|', coid, menutype, mnuactransid, actrnasid, slipvoucher, challn, eptid) FROM billmaster WHERE trnasid=" & billId)))
        Assert.Equal("000000000100.001|100|5|5|201", CStr(Scalar("SELECT CONCAT_WS('|', uid, pur_bill_id, pcs, conpcs, menu_type) FROM btrans WHERE billtransid=" & billId)))

        ' The challan now has 3 pieces pending; closing the dialog saves nothing.
        Dim left As Object = Nothing
        Assert.Equal(0, ShowDialogFor(Sub(f, flx)
                                          left = flx.Item(1, "PCS")
                                          Dim close As Object = f.Controls.Find("btnClose", True)(0)
                                          close.PerformClick()
                                      End Sub))
        Assert.Equal(3D, CDec(left))
    End Sub

    <Fact>
    Public Sub FractionalPendingQuantityCanBeTakenWhole()
        ' The challan line now holds 50.5 metres, so 40.5 are pending and all of it may be taken.
        Exec(_conn, "UPDATE btrans SET qty=50.5 WHERE trnasid='000000000100.001';")
        Dim qty, consumed As Object
        ShowDialogFor(Sub(f, flx)
                          Edit(flx, "QTY", 40.5)
                          qty = flx.Item(1, "QTY")
                          consumed = flx.Item(1, "CONQTY")
                          Dim close As Object = f.Controls.Find("btnClose", True)(0)
                          close.PerformClick()
                      End Sub)
        Assert.Equal(40.5D, CDec(qty))
        Assert.Equal(40.5D, CDec(consumed))
    End Sub

End Class
