' Checks the GST register form in two ways. The first takes the WHERE fragment built by GetWhere
' and runs it through BillsKept against bills of known menus. The second previews the report and
' reads its page text. BillsKept joins bills to menus and accounts, so the fragment is judged by
' which bill ids it keeps. The preview test runs inside ReportLayoutsTests.InYear and presses the
' form's own preview button.
Imports System.Globalization
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The GST input/output register of 090 (xtraInterestCalulation): which bills of the year its
''' conditions keep, run against the scratch year database of P88YearDb.
''' </summary>
Public Class Printing090Tests

    ''' <summary>
    ''' The WHERE fragment runs against bills inner-joined to their menu, so a bill without a
    ''' menumaster row never appears. Bills are left-joined to their account. Ids come back sorted
    ''' by trnasid so they compare as arrays.
    ''' </summary>
    Private Shared Function BillsKept(ByVal db As P88YearDb, ByVal where As String) As String()
        Dim ids As New List(Of String)
        Using conn As New MySqlConnection("server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;database=" & db.Name)
            conn.Open()
            Using cmd As New MySqlCommand("SELECT billmaster.trnasid FROM billmaster INNER JOIN menumaster ON (menumaster.menutype = billmaster.menutype) " &
                                          "LEFT JOIN accountmaster ON (accountmaster.trnasid = billmaster.actrnasid) WHERE (0=0) " & where & " ORDER BY billmaster.trnasid;", conn)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        ids.Add(rd(0).ToString)
                    End While
                End Using
            End Using
        End Using
        Return ids.ToArray()
    End Function

    <Fact>
    Public Sub GstRegister_KeepsInwardOrOutwardBillsOfThePeriod_AndLeavesOutMillAndOpeningMenus()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New P88YearDb("p88_gstreg_test")
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                ' A purchase (101), a sale (201), a sale return (701), a debit note shown in GSTR-1
                ' (801), a mill outward (3201), an opening menu (100) and a sale after the period.
                db.Exec("INSERT INTO menumaster (trnasid,menutype,menudesc,sw_gstr1) VALUES (1,101,'PURCHASE','0'),(2,201,'SALE','0'),(3,701,'SALE RETURN','0'),(4,801,'DEBIT NOTE','1'),(5,3201,'MILL OUT','0'),(6,100,'OPENING','0');" &
                        "INSERT INTO accountmaster (trnasid,acname,acexiseno) VALUES (5,'SUPPLIER','24AAAAA0000A1Z5'),(6,'CUSTOMER','');" &
                        "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid) VALUES " &
                        "(1,1,101,'2024-04-10','1','P1',5),(2,1,201,'2024-05-02','2','S1',6),(3,1,701,'2024-06-01','3','R1',6),(4,1,801,'2024-06-02','4','D1',6)," &
                        "(5,1,3201,'2024-06-03','5','M1',6),(6,1,100,'2024-04-01','6','O1',6),(7,1,201,'2025-04-02','7','S2',6);")
                Using ReportYearDb.CloseDialogsSoon()
                    Using f As New GARRETRA.Printing.xtraInterestCalulation(db.Name)
                        ' Company 1 is set in the form's companysId field. Every bill here belongs
                        ' to company 1, so menu, date and direction alone decide what GetWhere
                        ' keeps.
                        ReportYearDb.SetField(f, "companysId", 1)
                        Assert.True(CBool(ReportYearDb.Run(f, "InitializeCtrls")))
                        CType(ReportYearDb.Member(f, "TXT_DT_FROM"), Control).Text = "01/04/2024"
                        CType(ReportYearDb.Member(f, "TXT_DT_TO"), Control).Text = "31/03/2025"
                        Dim inout As DevExpress.XtraEditors.ComboBoxEdit = CType(ReportYearDb.Member(f, "CMB_INOUT"), DevExpress.XtraEditors.ComboBoxEdit)

                        ' Index 0 keeps both directions: purchase, sale, sale return and debit
                        ' note. Mill outward 3201, the opening menu 100 and bill 7, dated after
                        ' the period, are left out under every index.
                        inout.SelectedIndex = 0
                        Assert.Equal({"1", "2", "3", "4"}, BillsKept(db, CStr(ReportYearDb.Run(f, "GetWhere"))))
                        ' Index 1 keeps the inward side, which here is only the purchase.
                        inout.SelectedIndex = 1
                        Assert.Equal({"1"}, BillsKept(db, CStr(ReportYearDb.Run(f, "GetWhere"))))
                        ' Index 2 keeps the outward side: the sale, the sale return and the debit
                        ' note.
                        inout.SelectedIndex = 2
                        Assert.Equal({"2", "3", "4"}, BillsKept(db, CStr(ReportYearDb.Run(f, "GetWhere"))))
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GstRegister_PreviewListsTheCompanysTaxedBills()
        Using db As New P88YearDb("p88_gstinout_test")
            ' A GST sale, an untaxed sale and another company's GST sale.
            db.Exec("INSERT INTO menumaster (trnasid,menutype,menudesc,sw_gstr1) VALUES (2,201,'SALE','0');" &
                    "INSERT INTO accountmaster (trnasid,acname,acexiseno) VALUES (6,'CUSTOMER','24AAAAA0000A1Z5');" &
                    "INSERT INTO billmaster (trnasid,coid,menutype,billdate,voucherno,bill,actrnasid,taxble_amt,igst_amt,netamount) VALUES " &
                    "(1,1,201,'2024-05-02','1','S1',6,1000,50,1050),(2,1,201,'2024-05-03','2','S2',6,0,0,300),(3,2,201,'2024-05-04','3','S3',6,700,35,735);")
            ' InYear supplies the parent form, and xShow opens the register inside it. Clicking
            ' BTN_PREVIEW builds the report, which the test then takes from the _XtraReport member
            ' of SASPREVIEW.
            ReportLayoutsTests.InYear(Sub(parent)
                                          Using f As New GARRETRA.Printing.xtraInterestCalulation(db.Name)
                                              f.xShow(parent, 1, 0, "2024-2025")
                                              ReportLayoutsTests.Btn(f, "BTN_PREVIEW").PerformClick()
                                              Dim rep = CType(ReportYearDb.Member(ReportYearDb.Member(f, "SASPREVIEW"), "_XtraReport"), DevExpress.XtraReports.UI.XtraReport)
                                              Assert.NotNull(rep)
                                              Dim page As List(Of String) = ReportLayoutsTests.PageText(rep)
                                              ' Only S1 is listed. Taxable 1000 plus IGST 50 makes
                                              ' the net 1050, with the three zero amounts between
                                              ' them. S2 carries no tax and S3 belongs to company
                                              ' 2.
                                              ReportLayoutsTests.AssertRow(page, "S1", "02/05/2024", "CUSTOMER", "24AAAAA0000A1Z5", "1000.00", "50.00", "0.00", "0.00", "0.00", "1050.00")
                                              Assert.DoesNotContain("S2", page)
                                              Assert.DoesNotContain("S3", page)
                                          End Using
                                      End Sub)
        End Using
    End Sub

End Class
