' Checks RaldaDor.Services.Fetch against the local test server: how it reads server, port, user
' and database prefix from the program's settings, whether it can connect, and what several of its
' queries return on small sets of rows. Each database test creates a scratch year database with
' NewYearDatabase, seeds it with Exec, calls one Fetch method, and drops the database in Finally.
' The prefix test rewrites the shared settings file, so it sits in its own collection with
' parallel runs turned off and never runs alongside the others.
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' RaldaDor.Services.Fetch: the connection it builds from the program's server settings
''' (server.garretra beside GARRETRACore.dll) and its queries against MariaDB on 127.0.0.1:3310.
''' </summary>
Public Class RaldaDorTests

    <Fact>
    Public Sub Fetch_TakesServerPortUserAndDecryptedKeyFromSettings()
        ' The name passed to the constructor becomes the connected database name.
        Dim f As New Fetch("defaultsas")
        Assert.Equal("127.0.0.1", f.GetServer)
        Assert.Equal("3310", f.GetPort)
        Assert.Equal("root", f.GetUser)
        Assert.Equal("", f.Password)
        Assert.Equal("defaultsas", f.GetConnectedDatabaseName)
    End Sub

    <Fact>
    Public Sub GetConnectionStatus_TrueOnServer_FalseOnWrongPort()
        Dim f As New Fetch("defaultsas")
        Assert.True(f.GetConnectionStatus(True))
        ' No server listens on port 1, so the same object must now report no connection.
        f.GetPort = "1"
        Assert.False(f.GetConnectionStatus(True))
    End Sub

    <Fact>
    Public Sub GetTableMaxValue_ReturnsMaximumOrEmptyForNoRows()
        Dim f As New Fetch("defaultsas")
        Using conn As New MySqlConnection(f.GetConnectionString)
            conn.Open()
            ' A temporary table exists only on the connection that made it, so the same open
            ' connection is handed to GetTableMaxValue.
            Using cmd As New MySqlCommand("CREATE TEMPORARY TABLE tmp_maxvalue (v INT);", conn)
                cmd.ExecuteNonQuery()
            End Using
            ' With no rows the result is an empty string; after inserting 3, 7 and 5 it is the
            ' text '7'.
            Assert.Equal("", f.GetTableMaxValue("tmp_maxvalue", "v", conn))
            Using cmd As New MySqlCommand("INSERT INTO tmp_maxvalue VALUES (3), (7), (5);", conn)
                cmd.ExecuteNonQuery()
            End Using
            Assert.Equal("7", f.GetTableMaxValue("tmp_maxvalue", "v", conn))
        End Using
    End Sub

    <Fact>
    Public Sub ReleaseServices_DeletesOnlyThisSerialsReservationsInAYearDatabase()
        Const db As String = "garretra20932094"
        NewYearDatabase(db)
        Try
            ' Each of the three tables gets one row for serial MINE and one for OTHER.
            Exec(db, "INSERT INTO getvourcherno (trnasid, drvserial, vouchrno) VALUES (1,'MINE','1'),(2,'OTHER','2');" &
                     "INSERT INTO billreservation (trnasid, drvserial) VALUES (1,'MINE'),(2,'OTHER');" &
                     "INSERT INTO reservevh_agency (trnasid, drvserial) VALUES (1,'MINE'),(2,'OTHER');")
            ' ReleaseServices must remove only the MINE rows, leaving OTHER in every table.
            Call New Fetch(db).ReleaseServices("MINE")
            For Each table As String In {"getvourcherno", "billreservation", "reservevh_agency"}
                Assert.Equal("OTHER", String.Join(",", Rows(db, "SELECT drvserial FROM " & table).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)))
            Next
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub SearchBill_PurchaseBillsWithHandInward_LeaveOutSaleBills()
        Const db As String = "garretra20962097"
        NewYearDatabase(db)
        Try
            ' Four bills with the same number, differing only in menutype; only ids 1 and 3 are
            ' expected back.
            Exec(db, "INSERT INTO billmaster (trnasid, bill, menutype, coid, netamount) VALUES " &
                     "(1,'B7',101,1,100),(2,'B7',201,1,100),(3,'B7',6101,1,100),(4,'B7',701,1,100);")
            Dim f As New Fetch(db)
            Using conn As New MySqlConnection(f.GetConnectionString)
                Dim dt As DataTable = f.SearchBill("B7", Fetch.BillTypes.PurchaseBill, 1, conn, False, True).Tables(0)
                ' Ids are sorted as strings before joining, so the order the query returns them in
                ' doesn't matter.
                Assert.Equal("1,3", String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r("BillTransID").ToString).OrderBy(Function(x) x)))
            End Using
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub GetLastSlip_GivesTodaysSlipOfTheMenu()
        Const db As String = "garretra20962097"
        NewYearDatabase(db)
        Try
            ' Slip S7 is dated today and S3 the day before, relative to the server's date, so the
            ' test holds on any day.
            Exec(db, "INSERT INTO recdtrn (trnasid, voucherno, mnutype, companyid, slipno, transdate) VALUES " &
                     "(1,'1',401,1,'S7',CURDATE()),(2,'2',401,1,'S3',CURDATE() - INTERVAL 1 DAY);")
            Dim f As New Fetch(db)
            Using conn As New MySqlConnection(f.GetConnectionString)
                conn.Open()
                Assert.Equal("S7", f.GetLastSlip(401, 1, 2, conn))
            End Using
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub ChallanClearance_SaleChallanWithALineLeft_StaysPending()
        Const db As String = "garretra20962097"
        NewYearDatabase(db)
        Try
            ' Challan 10 has two lines; the first is taken in full, the second (1 pc, 50 m) not at all.
            Exec(db, "INSERT INTO billmaster (trnasid, bill, menutype, coid, takacleared) VALUES (10,'C1',6101,1,'0');" &
                     "INSERT INTO btrans (trnasid, billtransid, srno, pcs, qty) VALUES ('10.001',10,1,2,100),('10.002',10,2,1,50);" &
                     "INSERT INTO ctrans (trnasid, billtransid, uid, pcs, qty) VALUES ('20.001','20','10.001',2,100);")
            Dim f As New Fetch(db)
            Using conn As New MySqlConnection(f.GetConnectionString)
                conn.Open()
                f.ChallanClearance(10, conn, "BPBILL", True)
                Assert.Equal("0", Rows(db, "SELECT takacleared FROM billmaster WHERE trnasid=10").Rows(0)(0).ToString)
            End Using
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub GetItemDesignLister_BarcodeShowsEachItemOnceWithItsCompanysStock()
        Const db As String = "garretra20962097"
        NewYearDatabase(db)
        Try
            ' One item with a closing stock of 40 in company 1 and 90 in company 2.
            Exec(db, "INSERT INTO itemmaster (trnasid, itcode, itemname) VALUES (1,'I1','SILK');" &
                     "INSERT INTO item_stran (trnasid, itemcode, co_id, ope_stock, clo_stock) VALUES (1,'1',1,'0','40'),(2,'1',2,'0','90');")
            Dim f As New Fetch(db)
            Using conn As New MySqlConnection(f.GetConnectionString)
                Dim dt As DataTable = f.GetItemDesignLister(1, True, conn).Tables(0)
                ' Only company 1's stock must appear, and only once.
                Assert.Equal("40", String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r("Stock").ToString)))
            End Using
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class

''' <summary>
''' Tests in this collection never run alongside other collections.
''' </summary>
<CollectionDefinition("ServerSettingsFile", DisableParallelization:=True)>
Public Class ServerSettingsFileCollection
End Class

''' <summary>
''' Changes the shared settings file for a moment, so it runs alone.
''' </summary>
<Collection("ServerSettingsFile")>
Public Class RaldaDorPrefixTests

    <Fact>
    Public Sub Fetch_PutsTheDatabasePrefixOnceBeforeTheName()
        Using cfg As New serverconfiguration
            ' The current prefix is kept and written back in Finally, so the file gets its earlier
            ' value back even when an assertion fails.
            Dim oldPrefix As String = cfg(serverconfiguration.xmlTag.server_dbprefix)
            Try
                cfg.ReplaceElementValue(serverconfiguration.xmlTag.server_dbprefix, "zz_")
                ' The prefix goes before a plain name, and a name that already starts with it is
                ' not prefixed again.
                Assert.Equal("zz_defaultsas", New Fetch("defaultsas").GetConnectedDatabaseName)
                Assert.Equal("zz_defaultsas", New Fetch("zz_defaultsas").GetConnectedDatabaseName)
            Finally
                cfg.ReplaceElementValue(serverconfiguration.xmlTag.server_dbprefix, oldPrefix)
            End Try
        End Using
    End Sub

End Class

