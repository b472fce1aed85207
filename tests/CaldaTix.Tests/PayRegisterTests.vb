' Runs the payment register form against a throwaway MariaDB schema that each test builds with its
' own account and bill rows. Each test fills the form's private period and grouping controls by
' reflection, then calls Show, which sets the paid-state combo, runs the show-click handler and
' returns the form's result table. Filters must therefore be set before Show is called. The thread
' culture is switched to British format around each test so the day-first period texts parse. In
' Finally the culture is restored and the schema is dropped, even after a failed assert.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The payment register (015 payregform): the bills of the period in a scratch year database on
''' MariaDB 127.0.0.1:3310 (db.sh), chosen by their paid state, with what is still pending.
''' </summary>
Public Class PayRegisterTests

    ''' <summary>
    ''' The connection names no database, so every statement passed to Exec qualifies its tables
    ''' with the schema name.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Db As String = "garretra_payregtest"

    ''' <summary>
    ''' Opens a new connection for each call and runs the whole semicolon-separated batch as one
    ''' command; any failing statement throws out of the test before the form is built.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ServerText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads a private instance field by name. If a control is renamed, GetField returns Nothing
    ''' and GetValue throws, so the test fails here rather than at an assert.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
    End Function

    ''' <summary>
    ''' The combo is set first because the click handler reads it. The returned table is whatever
    ''' the handler left in the form's data field.
    ''' </summary>
    Private Shared Function Show(ByVal f As Object, ByVal paidState As String) As DataTable
        CType(Member(f, "cmb_type"), DevExpress.XtraEditors.ComboBoxEdit).Text = paidState
        ' The handler is invoked with no sender and empty event args, the way a click would reach
        ' it apart from the sender.
        f.GetType.GetMethod("btn_show_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, New Object() {Nothing, EventArgs.Empty})
        Return CType(Member(f, "DTBLE_DATA"), DataTable)
    End Function

    <Fact>
    Public Sub PendingListsUnsettledBillsOfThePeriod_PartPaidOnlyThoseWithPayments()
        ' Four bills for one party: the first is unpaid at 1000 in the period, the second is fully
        ' paid at 500 of 500, the third is part paid at 300 of 800, and the fourth is unpaid but
        ' dated before the period starts. Pending should give the first and third, and part paid
        ' only the third.
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";" &
             "CREATE TABLE " & Db & ".accountmaster (TrnasID INT, AcName VARCHAR(50), CityName VARCHAR(20), AreaCode INT, AcState INT, AcGrpID INT);" &
             "CREATE TABLE " & Db & ".billmaster (TrnasID INT, CoID INT, MenuType INT, BillDate DATE, VoucherNo VARCHAR(10), Bill VARCHAR(10), AcTrnasID INT, BrokerCode INT, HasteCode VARCHAR(10), NetAmount DECIMAL(12,2), RecPayAmount DECIMAL(12,2), Upd VARCHAR(1));" &
             "INSERT INTO " & Db & ".accountmaster VALUES (7,'RAM TRADERS','SURAT',0,0,0);" &
             "INSERT INTO " & Db & ".billmaster VALUES (1,1,10001,'2024-05-01','1','B1',7,0,'',1000,0,'0'),(2,1,10001,'2024-05-02','2','B2',7,0,'',500,500,'1')," &
             "(3,1,10001,'2024-06-01','3','B3',7,0,'',800,300,'0'),(4,1,10001,'2023-12-01','4','B4',7,0,'',900,0,'0');")
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            ' Day-first parsing makes the two period texts cover the April-to-March year; under a
            ' month-first culture they would not parse as intended.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using f As New GARRETRA.Reports.payregform(Db)
                CType(Member(f, "txt_frm_dt"), DevExpress.XtraEditors.TextEdit).Text = "01/04/2024"
                CType(Member(f, "txt_to_dt"), DevExpress.XtraEditors.TextEdit).Text = "31/03/2025"
                CType(Member(f, "cmb_gp1"), DevExpress.XtraEditors.ComboBoxEdit).Text = "NONE"
                CType(Member(f, "cmb_gp2"), DevExpress.XtraEditors.ComboBoxEdit).Text = "NONE"

                Dim pending As DataTable = Show(f, "Pending")
                ' The assert checks order as well as membership: the fully paid bill and the bill
                ' before the period must both be absent.
                Assert.Equal(New String() {"B1", "B3"}, pending.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("BILL_NO"))).ToArray())
                ' The pending amount is net minus received: 1000 − 0 = 1000 for the first bill,
                ' and 800 − 300 = 500 for the third.
                Assert.Equal(New Decimal() {1000D, 500D}, pending.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("PENDING_AMT"))).ToArray())

                Dim partPaid As DataTable = Show(f, "Part Paid")
                Assert.Equal("B3", CStr(partPaid.Rows.Cast(Of DataRow).Single()("BILL_NO")))
                Assert.Equal("PART PAID", CStr(partPaid.Rows(0)("STATUS")))
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>A party group picked in the account filter lists only the bills of that group's parties.</summary>
    <Fact>
    Public Sub PartyGroupFilterListsOnlyTheBillsOfTheGroupsParties()
        ' Account 20 is the group, and account 7 points to it through AcGrpID while account 8 has
        ' none. The first bill belongs to 7 and the second to 8, so choosing group 20 should give
        ' only the first bill.
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";" &
             "CREATE TABLE " & Db & ".accountmaster (TrnasID INT, accode VARCHAR(10), AcName VARCHAR(50), AcFlatNo VARCHAR(20), AcStreetRd VARCHAR(20), CityName VARCHAR(20), AcPhone VARCHAR(20), mobile VARCHAR(20), AcBrokerCode INT, AreaCode INT, AcState INT, AcGrpID INT);" &
             "CREATE TABLE " & Db & ".billmaster (TrnasID INT, CoID INT, MenuType INT, BillDate DATE, VoucherNo VARCHAR(10), Bill VARCHAR(10), AcTrnasID INT, BrokerCode INT, HasteCode VARCHAR(10), NetAmount DECIMAL(12,2), RecPayAmount DECIMAL(12,2), Upd VARCHAR(1));" &
             "INSERT INTO " & Db & ".accountmaster VALUES (20,'G1','RAM GROUP','','','SURAT','','',0,0,0,0),(7,'R1','RAM TRADERS','','','SURAT','','',0,0,0,20),(8,'S1','SITA TEXTILES','','','SURAT','','',0,0,0,0);" &
             "INSERT INTO " & Db & ".billmaster VALUES (1,1,10001,'2024-05-01','1','B1',7,0,'',1000,0,'0'),(2,1,10001,'2024-05-02','2','B2',8,0,'',500,0,'0');")
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using f As New GARRETRA.Reports.payregform(Db)
                CType(Member(f, "txt_frm_dt"), DevExpress.XtraEditors.TextEdit).Text = "01/04/2024"
                CType(Member(f, "txt_to_dt"), DevExpress.XtraEditors.TextEdit).Text = "31/03/2025"
                CType(Member(f, "cmb_gp1"), DevExpress.XtraEditors.ComboBoxEdit).Text = "NONE"
                CType(Member(f, "cmb_gp2"), DevExpress.XtraEditors.ComboBoxEdit).Text = "NONE"
                CType(Member(f, "cmb_account"), DevExpress.XtraEditors.ComboBoxEdit).Text = "Party Group"
                ' EditValue takes the group account's TrnasID, not its name.
                CType(Member(f, "txt_account"), DevExpress.XtraEditors.LookUpEdit).EditValue = 20
                ' Whole is chosen so that the paid state removes nothing and only the party-group
                ' filter decides the rows.
                Assert.Equal(New String() {"B1"}, Show(f, "Whole").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("BILL_NO"))).ToArray())
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

End Class
