' Tests that open agency and transaction windows against a scratch year database, seed their rows
' with plain SQL, drive the window's load and save, and then read the tables back. NewYearDatabase
' recreates the database and loads table.sql through the mysql client at the start of each test,
' and DropDatabase removes it in each Finally. Each window gets a bare MDI container form as its
' main window. For the save-button tests, CloseDialogsSoon closes the modal boxes a save raises so
' the click can return.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' Windows the main window opens that had no class: the agency checks (055: zero-commission
''' challans, challans against agency payments, DD/RG issue), the detailed payment (101, on the
''' detailed receipt) and the retail sales return (097, on the retail purchase return). Against a
''' scratch year database loaded from table.sql; needs MariaDB on 127.0.0.1:3310 and the mysql
''' client.
''' </summary>
Public Class MoreEntryWindowsTests

    Private Const ScratchDb As String = "garretra_agformstest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Walks up from the test binaries' folder until 105_CaldaTix/src/Database holds the file, and
    ''' throws FileNotFoundException once the root is passed.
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

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row. COUNT comes back as a Long, so the tests compare
    ''' it with 0L or 1L.
    ''' </summary>
    Private Shared Function Scalar(ByVal conn As MySqlConnection, ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Dropping first clears a database left by a failed run.
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        ' The schema is loaded by the mysql command-line client, which reads table.sql on its
        ' standard input.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing input tells the client the script has ended so it can exit.
            p.StandardInput.Close()
            ' Standard error is read to the end before WaitForExit, so a full error pipe cannot
            ' stall the client.
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        ' The returned connection belongs to the caller's Using block.
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    Private Shared Sub DropDatabase()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        End Using
    End Sub

    Private Shared Function CloseDialogsSoon() As Timer
        ' A Windows Forms timer ticks only while messages are pumped, for example inside the modal
        ' loop of a box. Each tick closes every modal form then open.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The list is copied because closing forms changes
                               ' Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>A commission challan (menu type 2201) of today with one ctrans line.</summary>
    Private Shared Sub AddChallan(ByVal conn As MySqlConnection, ByVal id As Integer, ByVal amount As Double)
        ' The ctrans line is tied to the challan by billtransid, which holds the challan id as
        ' text.
        Exec(conn, "INSERT INTO billmaster (TrnasID, MenuType, CoID, Bill, BillDate, NetAmount) VALUES (" & id & ",2201,1,'C" & id & "',CURDATE()," & amount & ");" &
                   "INSERT INTO ctrans (trnasid, billtransid, amount, rate) VALUES ('T" & id & "','" & id & "'," & amount & "," & amount & ");")
    End Sub

    ''' <summary>An agency payment of today with its commission and commission challan link.</summary>
    Private Shared Sub AddPayment(ByVal conn As MySqlConnection, ByVal id As Integer, ByVal coid As Integer, ByVal brok As Double, ByVal chlnid As Integer)
        ' A BrkChlnID of 0 is the unlinked state, as the deletion test expects after its save.
        Exec(conn, "INSERT INTO recdtrn_ag (TrnasID, CompanyID, VoucherNo, TransDate, Brok, BrkChlnID) VALUES (" & id & "," & coid & ",'" & id & "',CURDATE()," & brok & "," & chlnid & ");")
    End Sub

    Private Shared Function NewMainWindow() As Form
        Dim main As New Form With {.IsMdiContainer = True}
        main.Show()
        Return main
    End Function

    <Fact>
    Public Sub ZeroCommissionChallanIsDeletedAndUnlinkedFromItsPayment()
        Using conn As MySqlConnection = NewYearDatabase(), main As Form = NewMainWindow()
            Try
                ' Challan 10 has a zero amount and payment 1 links it with zero commission.
                ' Challan 11 matches payment 2 at 100.
                AddChallan(conn, 10, 0) : AddPayment(conn, 1, 1, 0, 10)
                AddChallan(conn, 11, 100) : AddPayment(conn, 2, 1, 100, 11)
                ' Sale challans of the same menu, no payment's: company 2's and company 1's own.
                Exec(conn, "INSERT INTO billmaster (TrnasID, MenuType, CoID, Bill, BillDate, NetAmount) VALUES (12,2201,2,'S12',CURDATE(),650),(13,2201,1,'S13',CURDATE(),0);")
                Dim frm As New GARRETRA.Agency.xtraAGCommZeroDel(ScratchDb)
                frm.xShow(main, 1)
                Assert.Equal(1, frm.LoadRows())
                Assert.Equal(10, CInt(frm.Data.Rows(0)("CHLN_ID")))
                frm.Data.Rows(0)("SEL") = True
                ' Saving deletes the challan and its ctrans line, sets the payment's link to 0,
                ' and drops the row from Data.
                Assert.Equal(1, frm.SaveSelected())
                Assert.Equal(0L, CLng(Scalar(conn, "SELECT COUNT(*) FROM billmaster WHERE TrnasID=10;")))
                Assert.Equal(0L, CLng(Scalar(conn, "SELECT COUNT(*) FROM ctrans WHERE billtransid='10';")))
                Assert.Equal(0, CInt(Scalar(conn, "SELECT BrkChlnID FROM recdtrn_ag WHERE TrnasID=1;")))
                ' The challan with commission 100 is kept.
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM billmaster WHERE TrnasID=11;")))
                Assert.Equal(0, frm.Data.Rows.Count)
                frm.Close()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PaymentScannerListsCommissionThatDisagreesWithItsChallan()
        Using conn As MySqlConnection = NewYearDatabase(), main As Form = NewMainWindow()
            Try
                ' The cases in order: payment 1 has commission 50 and no challan. Payment 2
                ' matches challan 11. Payment 3 links challan 12, which has no amount, with zero
                ' commission. Payment 4 has 80 against a challan of 70. Payment 5 belongs to
                ' company 2.
                AddPayment(conn, 1, 1, 50, 0)
                AddChallan(conn, 11, 100) : AddPayment(conn, 2, 1, 100, 11)
                Exec(conn, "INSERT INTO billmaster (TrnasID, MenuType, CoID, Bill, BillDate) VALUES (12,2201,1,'C12',CURDATE());")
                AddPayment(conn, 3, 1, 0, 12)
                AddChallan(conn, 13, 70) : AddPayment(conn, 4, 1, 80, 13)
                AddPayment(conn, 5, 2, 50, 0)
                Dim frm As New GARRETRA.Agency.xtraPaymentScanner(ScratchDb)
                frm.xShow(main, 1)
                ' Payment 2 agrees and payment 5 is not company 1's, so three rows are listed.
                Assert.Equal(3, frm.LoadRows())
                Dim found = frm.Data.Rows.Cast(Of DataRow).ToDictionary(Function(r) CInt(r("PAY_ID")), Function(r) CStr(r("PROBLEM")))
                Assert.Equal("CHALLAN MISSING", found(1))
                Assert.Equal("CHALLAN WITHOUT COMMISSION", found(3))
                Assert.Equal("AMOUNT DIFFERS", found(4))
                frm.Close()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub IssuedDDsGetTheNextIssueSerialsAndLeaveThePendingList()
        Using conn As MySqlConnection = NewYearDatabase(), main As Form = NewMainWindow()
            Try
                AddPayment(conn, 1, 1, 0, 0)
                ' Rows 101 and 102 have TypeID -1 and are not issued. Row 103 has another type.
                ' Row 104 is already issued with serial 7.
                Exec(conn, "INSERT INTO recdtrn_trans_ag (TrnasID, SlipID, SrNo, TypeID, BillOrCheqNo, DrAmount, CrAmount, CHQ_ISSUED, CHQ_SRNO) VALUES " &
                           "(101,1,1,-1,'DD1',500,0,0,0),(102,1,2,-1,'DD2',0,300,0,0),(103,1,3,5,'B1',900,0,0,0),(104,1,4,-1,'DD0',100,0,1,7);")
                Dim frm As New GARRETRA.Agency.xtraCHEQUEISSUE(ScratchDb)
                frm.xShow(main, 1, 1)
                ' Only rows 101 and 102 are pending.
                Assert.Equal(2, frm.LoadRows())
                For Each r As DataRow In frm.Data.Rows
                    r("SEL") = True
                Next
                Assert.Equal(2, frm.SaveSelected())
                Assert.Equal(0, frm.Data.Rows.Count)
                Assert.Equal(2L, CLng(Scalar(conn, "SELECT COUNT(*) FROM recdtrn_trans_ag WHERE TrnasID IN (101,102) AND CHQ_ISSUED=1;")))
                ' The issued rows take 8 and 9, the serials that follow the existing 7.
                Assert.Equal("8,9", CStr(Scalar(conn, "SELECT GROUP_CONCAT(CAST(CHQ_SRNO AS SIGNED) ORDER BY CHQ_SRNO) FROM recdtrn_trans_ag WHERE TrnasID IN (101,102);")))
                Assert.Equal(0, CInt(Scalar(conn, "SELECT CHQ_ISSUED FROM recdtrn_trans_ag WHERE TrnasID=103;")))
                frm.Close()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Two ledger rows as the mirror voucher's save posts them (from id firstId: account 7
    ''' debited, account 8 credited).
    ''' </summary>
    Private Shared Sub PostMirrorRows(ByVal conn As MySqlConnection, ByVal menuType As Integer, ByVal firstId As Integer)
        ' Side later reads these rows back as "debit/credit" in whole numbers, for example
        ' "1000/0".
        Exec(conn, "INSERT INTO garretra (trnasid, menutype, companyid, actrnasid, dramount, cramount, rectype) VALUES " &
                   "(" & firstId & "," & menuType & ",1,7,1000,0,1),(" & firstId + 1 & "," & menuType & ",1,8,0,1000,2);")
    End Sub

    Private Shared Function Side(ByVal conn As MySqlConnection, ByVal id As Integer) As String
        Return CStr(Scalar(conn, "SELECT CONCAT(CAST(dramount AS SIGNED),'/',CAST(cramount AS SIGNED)) FROM garretra WHERE trnasid=" & id & ";"))
    End Function

    <Fact>
    Public Sub PaymentDetailTurnsTheReceiptPostingToThePaymentSide()
        Using conn As MySqlConnection = NewYearDatabase(), main As Form = NewMainWindow(), closer As Timer = CloseDialogsSoon()
            Try
                ' The receipt pair under menu 401 and a lone row under 301 are there to show that
                ' the save leaves them alone.
                PostMirrorRows(conn, 401, 1)
                Exec(conn, "INSERT INTO garretra (trnasid, menutype, companyid, actrnasid, dramount, cramount) VALUES (3,301,1,7,250,0);")
                Dim frm As New GARRETRA.Transactions.xtraPaymentDetail(ScratchDb, "2024-2025", 1)
                frm.xShow(main, 1, 301, 0)
                Assert.StartsWith("Payment", frm.Text)
                ' The pair under 301 is posted after the window opens and before the save.
                PostMirrorRows(conn, 301, 4)
                ' Find searches nested containers. The button is forced enabled before the click.
                Dim save As Control = frm.Controls.Find("BTN_SAVE", True)(0)
                save.Enabled = True
                CType(save, DevExpress.XtraEditors.SimpleButton).PerformClick()
                ' Rows 4 and 5 have their sides swapped. Rows 1 and 3 keep theirs, although row 3
                ' has the same menu type.
                Assert.Equal("0/1000", Side(conn, 4))
                Assert.Equal("1000/0", Side(conn, 5))
                Assert.Equal("1000/0", Side(conn, 1))
                Assert.Equal("250/0", Side(conn, 3))
                frm.Close()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SalesReturnTurnsThePurchaseReturnPostingToTheSaleSide()
        Using conn As MySqlConnection = NewYearDatabase(), main As Form = NewMainWindow(), closer As Timer = CloseDialogsSoon()
            Try
                PostMirrorRows(conn, 601, 1)
                ' A stored input design with an item text column and a summed amount column for
                ' the window's grid.
                Exec(conn, "INSERT INTO inputdesign_master (trnasid, rndoff_net, rep_party_ac, mergerow, barcode, singlepost) VALUES (1,'0','0','0','0','0');" &
                           "INSERT INTO inputdesign_child (trnasid, mastertransid, colorder, coltext, coldbfield, coldatatype, decimals, editable, showsum, colformula, showinbill, colwidth_800, colwidth_other, colcombo) VALUES" &
                           " (1,1,'1','item','desc1','varchar','0','1','0','','1','200',200,'0'), (2,1,'2','amount','AMOUNT','double','2','1','1','','1','90',90,'0');")
                Dim frm As New GARRETRA.Retail.sretrnfrm(ScratchDb, 1, "2024-2025", 1, 1)
                frm.XShow(main, "RETAIL", 0, 701, "SALES RETURN")
                Assert.Contains("Sales Return", frm.Text)
                ' The pair under 701 is posted after the window opens, and only this pair is
                ' swapped by the save.
                PostMirrorRows(conn, 701, 3)
                Dim save As Control = frm.Controls.Find("btnSave", True)(0)
                save.Enabled = True
                CType(save, DevExpress.XtraEditors.SimpleButton).PerformClick()
                Assert.Equal("0/1000", Side(conn, 3))
                Assert.Equal("1000/0", Side(conn, 4))
                Assert.Equal("1000/0", Side(conn, 1))
                frm.Close()
            Finally
                DropDatabase()
            End Try
        End Using
    End Sub

End Class
