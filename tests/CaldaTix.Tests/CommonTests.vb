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

    Friend Shared Function OpenConnection() As MySqlConnection
        Dim conn As New MySqlConnection(New Fetch("defaultsas").GetConnectionString)
        conn.Open()
        Return conn
    End Function

    Friend Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub GetMaxNo_IsHighestPlusOne_CountingOnlyPositiveIdsWithoutCondition()
        Dim cf As New comfunc
        Using conn = OpenConnection()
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
            Assert.Equal(2, CInt(cf.IsEntryExist("tmp_city", "trnasid", "cityname", "surat", conn, "")))
            Assert.Null(cf.IsEntryExist("tmp_city", "trnasid", "cityname", "SURAT", conn, "st='MH'"))
            Assert.Equal("MUMBAI", cf.IsEntryExist("tmp_city", "cityname", "st='MH'", conn))
            Assert.Null(cf.IsEntryExist("tmp_city", "cityname", "st='KA'", conn))
        End Using
    End Sub

    <Fact>
    Public Sub ChangeMySQLRecoveryValue_SetsTheMysqldLineOnly()
        Dim cf As New comfunc
        Dim ini As String = Path.Combine(Path.GetTempPath(), "common_myini_" & Guid.NewGuid.ToString("N") & ".ini")
        Try
            Assert.False(cf.ChangeMySQLRecoveryValue(2, ini))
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
            Exec(conn, "start transaction;")
            Try
                Exec(conn, "delete from defaultsas.sysparam where parname in ('SOFT_PAYROLL','SOFT_OWNER');")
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
        Assert.True(cf.ValidatePinCode(" 395003 "))
        Assert.False(cf.ValidatePinCode("095003"))
        Assert.False(cf.ValidatePinCode("39500"))
        Assert.False(cf.ValidatePinCode("39500A"))
    End Sub

    <Fact>
    Public Sub SetAccountCheckedCmbList_CashBankKeepsTheExtraCondition()
        Using conn = OpenConnection(), cmb As New DevExpress.XtraEditors.CheckedComboBoxEdit
            Exec(conn, "create temporary table accountmaster (trnasid int, acname varchar(20), acflatno varchar(5), cityname varchar(20), ac_tr_type varchar(4));")
            Exec(conn, "insert into accountmaster values (1,'CASH','','','CASH'),(2,'BANK','','','BANK'),(3,'SALES','','','SALE');")
            Call New ControlBindings().SetAccountCheckedCmbList(cmb, conn, Enumerations.ACCOUNTTYPES.CASHBANK, "trnasid>1")
            Assert.Equal({2}, cmb.Properties.Items.Select(Function(i) CInt(i.Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SetAccountCheckedCmbList_TradingAndPLGroupsKeepTheExtraCondition()
        Using conn = OpenConnection(), cmb As New DevExpress.XtraEditors.CheckedComboBoxEdit
            Exec(conn, "create temporary table accountmaster (trnasid int, acname varchar(20), acflatno varchar(5), cityname varchar(20), actype int);")
            Exec(conn, "insert into accountmaster values (1,'SALES','','',1),(2,'RENT','','',2),(3,'CASH','','',3);")
            Call New ControlBindings().SetAccountCheckedCmbList(cmb, conn, Enumerations.ACCOUNTTYPES.TRADING_PLGROUPS, "trnasid>1")
            Assert.Equal({2}, cmb.Properties.Items.Select(Function(i) CInt(i.Value)).ToArray())
        End Using
    End Sub

End Class
