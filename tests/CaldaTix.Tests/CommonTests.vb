' Exercises comfunc, ControlBindings and DataSaver on a live server, over the connection string
' Fetch builds for defaultsas. Most tests keep their data from outliving the test: temporary
' tables end with the connection, and rows put into defaultsas tables sit inside a transaction
' rolled back in Finally. The resave theory instead builds its own database from schemasas table
' shapes and drops it in Finally, keeping a Masters074Tests.CloseDialogsSoon timer open all the
' while. The ini test works only on a uniquely named temp file that it deletes at the end.
Imports System.IO
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' GARRETRA.Common.comfunc against MariaDB on 127.0.0.1:3310: session tables for the generic
''' lookups, and changes to defaultsas rows inside a transaction that is rolled back.
''' </summary>
Public Class CommonTests

    ''' <summary>
    ''' The caller owns the open connection; closing it also ends any temporary tables a test made
    ''' on it.
    ''' </summary>
    Friend Shared Function OpenConnection() As MySqlConnection
        Dim conn As New MySqlConnection(New Fetch("defaultsas").GetConnectionString)
        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' Runs on the connection it is given, so start transaction and rollback issued through it bind
    ''' the statements sent in between on that same session.
    ''' </summary>
    Friend Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub GetMaxNo_IsHighestPlusOne_CountingOnlyPositiveIdsWithoutCondition()
        Dim cf As New comfunc
        Using conn = OpenConnection()
            ' Traced: an empty table gives 1; with ids −5, 3 and 7 the result is 7 + 1 = 8; under
            ' grp=1 only −5 and 3 count, giving 3 + 1 = 4.
            Exec(conn, "create temporary table tmp_maxno (trnasid int, grp int);")
            Assert.Equal(1L, cf.GetMaxNo("tmp_maxno", "trnasid", conn, ""))
            Exec(conn, "insert into tmp_maxno values (-5,1),(3,1),(7,2);")
            Assert.Equal(8L, cf.GetMaxNo("tmp_maxno", "trnasid", conn, ""))
            Assert.Equal(4L, cf.GetMaxNo("tmp_maxno", "trnasid", conn, "(grp=1)"))
        End Using
    End Sub

    <Fact>
    Public Sub IsEntryExist_ReturnsFieldOfTheMatchingRow_OrNothing()
        Dim cf As New comfunc
        Using conn = OpenConnection()
            Exec(conn, "create temporary table tmp_city (trnasid int, cityname varchar(50), st varchar(5));")
            Exec(conn, "insert into tmp_city values (1,'MUMBAI','MH'),(2,'SURAT','GJ');")
            ' The search text "surat" still finds the SURAT row and returns its trnasid 2; adding
            ' st='MH' leaves no row, so the result is Nothing.
            Assert.Equal(2, CInt(cf.IsEntryExist("tmp_city", "trnasid", "cityname", "surat", conn, "")))
            Assert.Null(cf.IsEntryExist("tmp_city", "trnasid", "cityname", "SURAT", conn, "st='MH'"))
            ' The three-argument form returns the named field of the row the condition picks,
            ' MUMBAI for MH, and Nothing when no row matches.
            Assert.Equal("MUMBAI", cf.IsEntryExist("tmp_city", "cityname", "st='MH'", conn))
            Assert.Null(cf.IsEntryExist("tmp_city", "cityname", "st='KA'", conn))
        End Using
    End Sub

    <Fact>
    Public Sub ChangeMySQLRecoveryValue_SetsTheMysqldLineOnly()
        Dim cf As New comfunc
        ' A GUID in "N" form makes the file name unique, so runs never share a file.
        Dim ini As String = Path.Combine(Path.GetTempPath(), "common_myini_" & Guid.NewGuid.ToString("N") & ".ini")
        Try
            ' A missing file gives False.
            Assert.False(cf.ChangeMySQLRecoveryValue(2, ini))
            ' Traced: the setting under [client] stays as it was; the commented line under
            ' [mysqld] becomes innodb_force_recovery=2. With no such line, one is put straight
            ' after the [mysqld] header.
            File.WriteAllLines(ini, {"[client]", "innodb_force_recovery=1", "[mysqld]", "port=3310", "#innodb_force_recovery=1"})
            Assert.True(cf.ChangeMySQLRecoveryValue(2, ini))
            Assert.Equal({"[client]", "innodb_force_recovery=1", "[mysqld]", "port=3310", "innodb_force_recovery=2"}, File.ReadAllLines(ini))
            File.WriteAllLines(ini, {"[mysqld]", "port=3310"})
            Assert.True(cf.ChangeMySQLRecoveryValue(6, ini))
            Assert.Equal({"[mysqld]", "innodb_force_recovery=6", "port=3310"}, File.ReadAllLines(ini))
        Finally
            If File.Exists(ini) Then File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub SysParamFlags_PayrollOnlyWhenTrue_OwnerFromSoftOwner()
        Dim cf As New comfunc
        Using conn = OpenConnection()
            ' The rollback in Finally undoes the delete, insert and update on defaultsas.sysparam
            ' whether the asserts pass or not.
            Exec(conn, "start transaction;")
            Try
                Exec(conn, "delete from defaultsas.sysparam where parname in ('SOFT_PAYROLL','SOFT_OWNER');")
                ' No SOFT_PAYROLL row gives False, the value FALSE gives False, and only the later
                ' TRUE gives True; the owner is the SOFT_OWNER value.
                Assert.False(cf.IsPayrollEnabled(conn))
                Exec(conn, "insert into defaultsas.sysparam (parname,pardesc,parvalue) values ('SOFT_PAYROLL','ENABLE PAYROLL','FALSE'),('SOFT_OWNER','REGISTRED OWNER','NORTH STAR');")
                Assert.False(cf.IsPayrollEnabled(conn))
                Assert.Equal("NORTH STAR", cf.GetApplicationLicensedOwner(conn))
                Exec(conn, "update defaultsas.sysparam set parvalue='TRUE' where parname='SOFT_PAYROLL';")
                Assert.True(cf.IsPayrollEnabled(conn))
            Finally
                Exec(conn, "rollback;")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GetLimitedAccessReportMenus_GrantedMenusOfAnAuditor_NoneForOthers()
        Dim cf As New comfunc
        Using conn = OpenConnection()
            Exec(conn, "start transaction;")
            Try
                ' The auditor has MENU rows 205 and 201 with addnew 1, 210 with addnew 0, and a
                ' COMP row; the expected "201,205" is ascending, leaves out 210 and the COMP row.
                ' The operator's MENU 201 still gives "".
                Exec(conn, "insert into defaultsas.usermster (uid,uname,ulogname,utype) values (9901,'AUD','aud','AUDITOR'),(9902,'OPR','opr','OPERATORS');")
                Exec(conn, "insert into defaultsas.usersub (trnasid,uid,keyid,trtype,addnew) values (99001,9901,205,'MENU',1),(99002,9901,201,'MENU',1),(99003,9901,210,'MENU',0),(99004,9901,3,'COMP',1),(99005,9902,201,'MENU',1);")
                Assert.Equal("201,205", cf.GetLimitedAccessReportMenus(9901, conn))
                Assert.Equal("", cf.GetLimitedAccessReportMenus(9902, conn))
            Finally
                Exec(conn, "rollback;")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ValidatePinCode_SixDigitsNotStartingWithZero()
        Dim cf As New comfunc
        ' Surrounding spaces are accepted; a leading zero, five digits or a letter are not.
        Assert.True(cf.ValidatePinCode(" 395003 "))
        Assert.False(cf.ValidatePinCode("095003"))
        Assert.False(cf.ValidatePinCode("39500"))
        Assert.False(cf.ValidatePinCode("39500A"))
    End Sub

    <Fact>
    Public Sub SetAccountCheckedCmbList_CashBankKeepsTheExtraCondition()
        Using conn = OpenConnection(), cmb As New DevExpress.XtraEditors.CheckedComboBoxEdit
            ' A temporary table of the same name hides any real accountmaster for this session.
            ' CASH is cut by trnasid>1 and SALES by type, leaving only BANK, id 2.
            Exec(conn, "create temporary table accountmaster (trnasid int, acname varchar(20), acflatno varchar(5), cityname varchar(20), ac_tr_type varchar(4));")
            Exec(conn, "insert into accountmaster values (1,'CASH','','','CASH'),(2,'BANK','','','BANK'),(3,'SALES','','','SALE');")
            Call New ControlBindings().SetAccountCheckedCmbList(cmb, conn, Enumerations.ACCOUNTTYPES.CASHBANK, "trnasid>1")
            Assert.Equal({2}, cmb.Properties.Items.Select(Function(i) CInt(i.Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SetAccountCheckedCmbList_TradingAndPLGroupsKeepTheExtraCondition()
        Using conn = OpenConnection(), cmb As New DevExpress.XtraEditors.CheckedComboBoxEdit
            ' The condition cuts SALES, id 1, and CASH with actype 3 is not taken for this type,
            ' so only RENT, id 2, is left.
            Exec(conn, "create temporary table accountmaster (trnasid int, acname varchar(20), acflatno varchar(5), cityname varchar(20), actype int);")
            Exec(conn, "insert into accountmaster values (1,'SALES','','',1),(2,'RENT','','',2),(3,'CASH','','',3);")
            Call New ControlBindings().SetAccountCheckedCmbList(cmb, conn, Enumerations.ACCOUNTTYPES.TRADING_PLGROUPS, "trnasid>1")
            Assert.Equal({2}, cmb.Properties.Items.Select(Function(i) CInt(i.Value)).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Re-saving a bill's lines (grid and short entry), add/less rows or item sub-entries where the
    ''' second new row fails to insert (a text longer than its column): the rows the bill had stay.
    ''' </summary>
    <Theory>
    <InlineData("btrans")>
    <InlineData("short")>
    <InlineData("bill_add_less_trans")>
    <InlineData("item_sub_entry")>
    Public Sub DataSaverResave_AFailedInsertKeepsTheSavedRows(ByVal job As String)
        Const Db As String = "garretra_c05resave"
        ' A 300-character text, longer than the target column in each case, makes the second new
        ' row fail to insert.
        Dim longText As New String("X"c, 300)
        Dim g As New C1.Win.C1FlexGrid.C1FlexGrid
        g.Rows.Count = 3
        Using conn = OpenConnection(), closer = Masters074Tests.CloseDialogsSoon()
            Exec(conn, "DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";")
            Try
                ' Switching the connection's database sends the unqualified table names in the
                ' batch below, and the saver's statements, to the scratch database.
                conn.ChangeDatabase(Db)
                ' Copies the table shapes from schemasas and gives bill 5 one OLD row in btrans,
                ' bill_add_less_trans and item_sub_entry; ctrans stays empty.
                Exec(conn, "CREATE TABLE btrans LIKE schemasas.btrans; CREATE TABLE ctrans LIKE schemasas.ctrans;" &
                     "CREATE TABLE bill_add_less_trans LIKE schemasas.bill_add_less_trans; CREATE TABLE item_sub_entry LIKE schemasas.item_sub_entry;" &
                     "INSERT INTO btrans (trnasid,billtransid,srno,desc1,itemcode) VALUES ('000000000005.001',5,1,'OLD',1);" &
                     "INSERT INTO bill_add_less_trans (trnasid,billtransid,description,altransid) VALUES (1,5,'OLD',1);" &
                     "INSERT INTO item_sub_entry (trnasid,billtransid,srno,color) VALUES (1,5,1,'OLD');")
                Dim saver As New GARRETRA.Common.DataSaver
                ' The default check reads btrans; the add/less and sub-entry cases swap in their
                ' own table and column.
                Dim query As String = "SELECT IFNULL(GROUP_CONCAT(desc1),'') FROM btrans WHERE billtransid=5"
                Select Case job
                    Case "btrans"
                        g.Cols.Count = 2 : g.Cols(0).Name = "itemcode" : g.Cols(1).Name = "desc1"
                        g(1, "itemcode") = 2 : g(1, "desc1") = "NEW" : g(2, "itemcode") = 3 : g(2, "desc1") = longText
                        ' Row 1 (NEW) is valid and row 2 carries the long text, so the save must
                        ' report False.
                        Assert.False(saver.SaveBillTransactions(5, g, 1, 101, New Date(2024, 5, 6), 3, 0, True, GARRETRA.Common.Enumerations.ProductManageMode.NORMAL, 0, conn, "btrans"))
                    Case "short"
                        Assert.False(saver.SaveShortBillTransactions(False, True, 5, 1, longText, "", 1, 10, 0, 5, 50, 2, 1, 101, 1, "2024/05/06", "", "", "",
                                                                     0, "", "M", "", 0, "", "", 50, "", "", conn))
                    Case "bill_add_less_trans"
                        g.Cols.Count = 3 : g.Cols(0).Name = "description" : g.Cols(1).Name = "altransid" : g.Cols(2).Name = "remark"
                        g(1, "description") = "FREIGHT" : g(1, "altransid") = 2 : g(2, "description") = "DISCOUNT" : g(2, "altransid") = 3 : g(2, "remark") = longText
                        Assert.False(saver.SaveBillAddLessTransactions(5, g, 1, conn))
                        query = "SELECT IFNULL(GROUP_CONCAT(description),'') FROM bill_add_less_trans WHERE billtransid=5"
                    Case "item_sub_entry"
                        Assert.False(saver.SaveItemSubEntries(5, 2, "RED;1;5|" & longText & ";2;3", True, True, conn))
                        query = "SELECT IFNULL(GROUP_CONCAT(color),'') FROM item_sub_entry WHERE billtransid=5"
                End Select
                Using cmd As New MySqlCommand(query, conn)
                    ' Getting just OLD means neither the valid first new row nor the removal of
                    ' the old row outlived the failed save.
                    Assert.Equal("OLD", cmd.ExecuteScalar().ToString())
                End Using
            Finally
                ' Drops the scratch database even when an assert failed.
                Exec(conn, "DROP DATABASE IF EXISTS " & Db & ";")
            End Try
        End Using
    End Sub

End Class
