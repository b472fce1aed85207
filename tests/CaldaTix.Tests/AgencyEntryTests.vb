' Drives the agency entry windows through their own private methods against throwaway MariaDB year
' databases, then checks the figures they compute and the rows they write. Each test builds a
' database from table.sql with NewYearDatabase and seeds only the rows its case needs with Exec.
' It then constructs the window on that database, sets private fields and control Text/Tag values
' by reflection, calls the window's methods with Run and reads the tables back. While a window
' works, a WinForms timer closes any modal box it opens, and the thread culture is held at en-GB
' so numbers and dates format one way. Each Finally drops the database and removes the config rows
' tagged with this class's module name.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The agency entry forms: the payment's commission (055 xtraagpay), the change of commission
''' rate on posted payments and their commission challans (055 xtraChgeCommRate), in scratch year
''' databases made from table.sql on MariaDB 127.0.0.1:3310 (db.sh).
''' </summary>
Public Class AgencyEntryTests

    ''' <summary>
    ''' The connection string ends in a semicolon, so Exec can append a database clause to it
    ''' directly.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Climbs from the test binary's folder towards the root until a folder holds the project's
    ''' Database directory with the named file. It throws FileNotFoundException when no ancestor has
    ''' it, so a missing schema script fails the test at once.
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

    ''' <summary>
    ''' Runs a statement batch on a fresh connection and returns the first column of the first row,
    ''' or Nothing when there is none. Without a database name the SQL must qualify its tables
    ''' itself, as the DROP/CREATE batches and the defaultsas.config rows do.
    ''' </summary>
    Private Shared Function Exec(ByVal sql As String, Optional ByVal database As String = "") As Object
        Using conn As New MySqlConnection(ServerText & If(database.Length > 0, "database=" & database, ""))
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Gives each test an empty database holding only table.sql's schema, so no test sees another's
    ''' rows.
    ''' </summary>
    Private Shared Sub NewYearDatabase(ByVal name As String)
        ' Dropping first lets a database left behind by an aborted run be rebuilt instead of
        ' making CREATE fail.
        Exec("DROP DATABASE IF EXISTS " & name & "; CREATE DATABASE " & name & ";")
        ' The schema script is piped through the mysql command-line client on the PATH rather than
        ' run through the connector, so the client applies the script's own statement syntax.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & name)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            ' Closing standard input right after the write ends the script, so the client can
            ' finish and exit.
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            ' Draining standard error before WaitForExit stops the client from blocking on a full
            ' error pipe while the test waits for it.
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            ' A non-zero exit code means some statement in table.sql failed, and the test stops
            ' here.
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>
    ''' A config row as the agency configuration (062) writes it: keyed by the tag's number, in defaultsas.config.
    ''' </summary>
    Private Shared Function ConfigRow(ByVal tag As GARRETRA.Common.Enumerations.ConfigTags, ByVal value As String) As String
        ' The tag's number goes into tagid and its name into tagname, with coid 0. The module
        ' value 'AgencyEntryTests' lets the Finally blocks delete exactly these rows from the
        ' shared defaultsas schema.
        Return String.Format("INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0,{0},'{1}','{2}','AgencyEntryTests');", CInt(tag), tag.ToString, value)
    End Function

    ''' <summary>
    ''' Looks for a property first because controls declared WithEvents compile to properties in VB,
    ''' then falls back to a field. A name that is neither ends in a NullReferenceException from
    ''' GetValue on Nothing.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Reaches fields only, so it is used for plain state such as company or menu ids and never for
    ''' WithEvents controls.
    ''' </summary>
    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Looks only at non-public instance methods, so it can invoke the windows' private handlers
    ''' and helpers but not a public method. An exception thrown inside the method arrives wrapped
    ''' in TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>
    ''' A WinForms timer ticks only while the UI thread pumps messages, which a modal ShowDialog
    ''' loop does. Any message box a tested method opens is therefore closed about 200 ms later
    ''' instead of hanging the test. The timer is returned so the caller's Using disposes it, which
    ''' stops it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied with ToList because closing a form
                               ' changes Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' The payment's commission: on gross the GST share of the typed GST rate comes off the
    ''' payment (10000 at 5% gives 9524), on net it does not; a supplier whose commission includes
    ''' GST has the configured GST taken out of that base (9524 / 105 * 100 = 9070), and the
    ''' brokerage is the base at the commission rate, rounded (2% gives 181).
    ''' </summary>
    <Fact>
    Public Sub PaymentCommission_GrossTakesOutGst_NetDoesNot_TaxInclusiveSupplierHasItRemoved()
        Const Db As String = "agentry_pay_test"
        NewYearDatabase(Db)
        Exec("INSERT INTO companymaster (TrnasID,CoName) VALUES (1,'AGENCY');" &
             "INSERT INTO accountmaster (TrnasID,AcName,ac_tr_type,ag_comm_on,incstax) VALUES (21,'GROSS MILL','PURC',0,1),(22,'NET MILL','PURC',1,0);" &
             ConfigRow(GARRETRA.Common.Enumerations.ConfigTags.GST_PERCENTAGE, "5"), Db)
        ' The culture is saved first so the Finally can restore it for the other tests on this
        ' thread.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            ' With en-GB the windows format numbers with a dot and two places, as the "9070.00"
            ' check expects.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraagpay(Db)
                    SetField(f, "COMPANY_ID", 1)
                    SetField(f, "MENU_TYPE", 3002)
                    ' InitializeCtrls sets up the window's controls and grid before any cell or
                    ' box is used, and it returns True on success.
                    Assert.True(CBool(Run(f, "InitializeCtrls")))
                    Dim grid As C1FlexGrid = CType(Member(f, "flx_entry"), C1FlexGrid)
                    Dim cols As Object = Member(f, "fcolent")
                    ' The grid's column indexes are public fields of the window's fcolent object,
                    ' read by name here.
                    Dim typeid As Integer = CInt(cols.GetType.GetField("typeid").GetValue(cols))
                    Dim amt As Integer = CInt(cols.GetType.GetField("amt").GetValue(cols))
                    ' One fixed header row plus two data rows.
                    grid.Rows.Count = 3
                    ' Both rows get typeid -1, and their amounts 6000 + 4000 make the 10000 that
                    ' the commission base starts from.
                    grid(1, typeid) = -1 : grid(1, amt) = 6000
                    grid(2, typeid) = -1 : grid(2, amt) = 4000

                    Dim supplier As Control = CType(Member(f, "TXT_SUPPLIER"), Control)
                    CType(Member(f, "TXT_GST_PERC"), Control).Text = "5"
                    ' The supplier box's Tag carries the account id. Account 21 has ag_comm_on 0
                    ' and incstax 1, and account 22 has ag_comm_on 1 and incstax 0.
                    supplier.Tag = 21
                    ' 10000 * 100 / 105 = 9523.81, which the test expects rounded to 9524.
                    Assert.Equal(9524.0, CDbl(Run(f, "GetCommissionOnAmount", True)))
                    supplier.Tag = 22
                    ' For account 22 the same two rows give the plain 10000, with no GST share
                    ' taken off.
                    Assert.Equal(10000.0, CDbl(Run(f, "GetCommissionOnAmount", True)))

                    supplier.Tag = 21
                    SetField(f, "_COMMISSIONPOST", True)
                    CType(Member(f, "TXT_BROK_PERC"), Control).Text = "2"
                    ' CalculateBrokerage reads the supplier, the GST setting and TXT_BROK_PERC,
                    ' then fills TXT_BROK_ON_AMT and TXT_BROK.
                    Run(f, "CalculateBrokerage")
                    ' 9524 * 100 / 105 = 9070.48, shown as "9070.00", so the base is rounded to a
                    ' whole number before it is formatted with two places.
                    Assert.Equal("9070.00", CType(Member(f, "TXT_BROK_ON_AMT"), Control).Text)
                    ' 9070 at 2% is 181.4, kept as 181. Val reads the box's text without regard to
                    ' culture.
                    Assert.Equal(181.0, Val(CType(Member(f, "TXT_BROK"), Control).Text))
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            ' The cleanup runs even when an assertion fails, removing only this class's config
            ' rows and the scratch database.
            Exec("DELETE FROM defaultsas.config WHERE module='AgencyEntryTests'; DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' A new commission rate goes onto the posted payment (5000 at 2.5% gives 125) and onto its
    ''' commission challan; in a company that charges service tax, a supplier whose commission
    ''' includes it has the configured service-tax rate (written by the agency configuration)
    ''' taken out of the challan amount (118 at 18% gives 100), another supplier keeps it, and the
    ''' challan's totals follow its lines.
    ''' </summary>
    <Fact>
    Public Sub ChangeCommissionRate_UpdatesPaymentAndChallan_ServiceTaxComesOffOnlyForTaxInclusiveSupplier()
        Const Db As String = "agentry_comm_test"
        NewYearDatabase(Db)
        ' The company has stax 1, supplier 21 has incstax 1 and supplier 22 has incstax 0. The
        ' service-tax rate is 18 and payment 5 carries base 5000 at rate 2 with commission 100.
        ' Challans 7 and 8 each get one ctrans line, whose id is the bill id padded to twelve
        ' digits plus ".001", with zero amounts so the checks show only what UpdateChallan writes.
        Exec("INSERT INTO companymaster (TrnasID,CoName,stax) VALUES (1,'AGENCY',1);" &
             "INSERT INTO accountmaster (TrnasID,AcName,incstax) VALUES (21,'TAX INCL MILL',1),(22,'PLAIN MILL',0);" &
             ConfigRow(GARRETRA.Common.Enumerations.ConfigTags.SERVICE_TAX_PERC, "18") &
             "INSERT INTO recdtrn_ag (TrnasID,BrokAmt,BrokPer,brok,CompanyID) VALUES (5,5000,2,100,1);" &
             "INSERT INTO billmaster (TrnasID,CoID,netamount) VALUES (7,1,0),(8,1,0);" &
             "INSERT INTO ctrans (TrnasID,BillTransID,amount) VALUES ('000000000007.001','7',0),('000000000008.001','8',0);", Db)
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraChgeCommRate(Db)
                    SetField(f, "_COMPNAYID", 1)
                    ' 5000 * 2.5 / 100 = 125 is returned and also stored on the payment.
                    Assert.Equal(125.0, CDbl(Run(f, "UpdatePaymentVoucher", 5, 2.5)))
                    ' Decimal columns come back with three places, so the comparison strings carry
                    ' ".000"-style scale.
                    Assert.Equal("125.000", Exec("SELECT brok FROM recdtrn_ag WHERE TrnasID=5;", Db).ToString)
                    Assert.Equal("2.500", Exec("SELECT BrokPer FROM recdtrn_ag WHERE TrnasID=5;", Db).ToString)

                    ' The arguments are the challan id, its ctrans line id, the new amount 118,
                    ' the rate 2.5, the supplier id and a False flag. The call returns True when
                    ' the challan is written.
                    Assert.True(CBool(Run(f, "UpdateChallan", 7, "000000000007.001", 118.0, 2.5, 21, False)))
                    Assert.True(CBool(Run(f, "UpdateChallan", 8, "000000000008.001", 118.0, 2.5, 22, False)))
                    ' For the tax-inclusive supplier 21, 118 * 100 / 118 = 100 is written to the
                    ' challan line.
                    Assert.Equal("100", Exec("SELECT amount FROM ctrans WHERE TrnasID='000000000007.001';", Db).ToString)
                    ' The challan's bill total follows its line, at 100.
                    Assert.Equal("100.000", Exec("SELECT netamount FROM billmaster WHERE TrnasID=7;", Db).ToString)
                    ' Supplier 22 keeps the full 118 on challan 8.
                    Assert.Equal("118.000", Exec("SELECT netamount FROM billmaster WHERE TrnasID=8;", Db).ToString)
                End Using
            End Using
        Finally
            Exec("DELETE FROM defaultsas.config WHERE module='AgencyEntryTests'; DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' A returned DD (055 xtraDDR) comes out of its payment and of the agency ledger, the bill
    ''' keeps only what is still received on it and goes back to pending, and the bill's slip is
    ''' untallied; the payment's other DD stays.
    ''' </summary>
    <Fact>
    Public Sub DDReturn_RemovesTheDDFromPaymentAndLedger_BillBackToPendingWithTheRest()
        Const Db As String = "agentry_ddr_test"
        NewYearDatabase(Db)
        ' Payment slip 5 on bill 40 holds two DD lines, 101 (D1, 3000) and 102 (D2, 2000). Agency
        ' rows 1 and 2 are those DDs and row 3 is the bill's own entry, all under slip 'S1' and
        ' tallied. The bill starts with 5000 received.
        Exec("INSERT INTO recdtrn_trans_ag (TrnasID,SlipID,BillID,BillOrCheqNo,BillOrChqDate,TypeID,DrAmount) VALUES " &
             "(101,5,40,'D1','2024-05-10',-1,3000),(102,5,40,'D2','2024-05-11',-1,2000);" &
             "INSERT INTO garretra_agency (TrnasID,BillID,ChequeNo,ChequeDate,ALCode,SlipID,MenuType,Slips,Tallied) VALUES " &
             "(1,40,'D1','2024-05-10',-1,5,3002,'S1','1'),(2,40,'D2','2024-05-11',-1,5,3002,'S1','1'),(3,40,'','2024-05-01',0,0,10001,'S1','1');" &
             "INSERT INTO billmaster (TrnasID,MenuType,recpayamount,upd) VALUES (40,10001,5000,'0');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraDDR(Db)
                    Dim dd As Control = CType(Member(f, "TXT_DD_NO"), Control)
                    ' The DD box carries the DD number as Text and the payment line's id 101 as
                    ' Tag.
                    dd.Text = "D1" : dd.Tag = 101
                    ' The date is typed day-first to match the en-GB culture set above.
                    CType(Member(f, "TXT_DDDT"), Control).Text = "10/05/2024"
                    CType(Member(f, "TXT_PAY_VH"), Control).Tag = 5
                    CType(Member(f, "TXT_BIL_NO"), Control).Tag = 40
                    CType(Member(f, "TXT_REMARK"), Control).Text = "RETURNED"
                    ' The returned box is ticked and the bill-paid box left clear, the combination
                    ' this test checks.
                    CType(Member(f, "CHK_DD_RET"), DevExpress.XtraEditors.CheckEdit).Checked = True
                    CType(Member(f, "CHK_BILL_PAID"), DevExpress.XtraEditors.CheckEdit).Checked = False
                    ' UpdateEntryVouchers writes the whole return and returns True when it
                    ' succeeds.
                    Assert.True(CBool(Run(f, "UpdateEntryVouchers")))
                End Using
            End Using
            Assert.Equal("102", Exec("SELECT GROUP_CONCAT(TrnasID) FROM recdtrn_trans_ag;", Db).ToString)
            ' Only agency row 1, D1's entry, is removed; the bill's own row 3 and D2's row 2
            ' remain.
            Assert.Equal("2,3", Exec("SELECT GROUP_CONCAT(TrnasID ORDER BY TrnasID) FROM garretra_agency;", Db).ToString)
            ' Received falls from 5000 to 5000 - 3000 = 2000, upd and cat_pcs become 1, and the
            ' remark lands in rgbillids. CAST drops cat_pcs's decimals and CONCAT_WS joins the
            ' four values with "|".
            Assert.Equal("2000.000|1|1|RETURNED", Exec("SELECT CONCAT_WS('|',recpayamount,upd,CAST(cat_pcs AS SIGNED),rgbillids) FROM billmaster WHERE TrnasID=40;", Db).ToString)
            ' DISTINCT gives the single value "0" only when every agency row is untallied, which
            ' follows here because all three share slip 'S1'.
            Assert.Equal("0", Exec("SELECT GROUP_CONCAT(DISTINCT Tallied) FROM garretra_agency;", Db).ToString)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' Receiving commission (055 xtraRecvComm): a payment without its own rate takes the
    ''' supplier's, the brokerage is the rounded rate on the commission base, the received amount
    ''' defaults to brokerage less TDS, a nil balance ticks it paid, and saving writes it back.
    ''' </summary>
    <Fact>
    Public Sub ReceiveCommission_TakesSupplierRate_ReceivedIsBrokerageLessTds_SavedAsPaid()
        Const Db As String = "agentry_recvcomm_test"
        NewYearDatabase(Db)
        ' The company's year bounds the period filter. Customer 11 has rate 0 and supplier 21 rate
        ' 2, and payment 5 carries base 10000 with no rate of its own and is not fully paid.
        Exec("INSERT INTO companymaster (TrnasID,CoName,fromdt,todate) VALUES (1,'AGENCY','2024-04-01','2025-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,percentage) VALUES (11,'CUSTOMER','0'),(21,'SUPPLIER','2');" &
             "INSERT INTO recdtrn_ag (TrnasID,VoucherNo,TransDate,mnuAcTransID,AcTransID,CompanyID,BrokAmt,BrkDate,FullPaid) VALUES " &
             "(5,'1','2024-05-10',11,21,1,10000,'2024-05-10','0');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraRecvComm(Db)
                    SetField(f, "_COMPNAYID", 1)
                    ' SetCtrl prepares the window's boxes and grid and must run before the filters
                    ' are set.
                    Assert.True(CBool(Run(f, "SetCtrl")))
                    CType(Member(f, "CMB_COMPANY"), Control).Text = "AGENCY"
                    CType(Member(f, "CMB_CUSTOMER"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                    CType(Member(f, "CMB_SUPPLR"), DevExpress.XtraEditors.CheckedComboBoxEdit).EditValue = ""
                    CType(Member(f, "TXT_DATE_FROM"), Control).Text = "01/04/2024"
                    CType(Member(f, "TXT_DATE_TO"), Control).Text = "31/03/2025"
                    ' The vouchers LoadPaymentVouchers returns are passed straight to SetGrid,
                    ' which fills FLX_ENTRY and returns True.
                    Assert.True(CBool(Run(f, "SetGrid", Run(f, "LoadPaymentVouchers"))))
                    Dim grid As C1FlexGrid = CType(Member(f, "FLX_ENTRY"), C1FlexGrid)
                    ' Column 6 shows 2.00, the supplier's rate, because the payment had none.
                    Assert.Equal("2.00", grid.GetDataDisplay(1, 6))
                    grid.Row = 1
                    ' Column 9 takes 10, which the final check finds saved as Deducted.
                    grid(1, 9) = 10
                    ' Assigning a cell in code raises no edit event, so the balance is
                    ' recalculated by calling CalculateBalance directly.
                    Run(f, "CalculateBalance")
                    Assert.True(CBool(Run(f, "SaveData")))
                End Using
            End Using
            ' 10000 at 2% gives brokerage 200. Received defaults to 200 - 10 = 190, the deduction
            ' is 10, and the nil balance sets FullPaid to 1.
            Assert.Equal("2.000|200.000|190.000|10.000|1", Exec("SELECT CONCAT_WS('|',BrokPer,brok,Recived,Deducted,FullPaid) FROM recdtrn_ag WHERE TrnasID=5;", Db).ToString)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' The agency ledger (004 xtraLedger, year schema's AG_LEDGER) of an account: its postings of
    ''' the period under the account's head with a running balance (1000 Dr, 600 Cr gives 1000
    ''' then 400), another account's postings left out, and the grand total's balance.
    ''' </summary>
    <Fact>
    Public Sub AgencyLedger_RunsTheBalanceOverTheAccountsPostings()
        Const Db As String = "agentry_ledger_test"
        NewYearDatabase(Db)
        ' Rows 1 and 2 post to account 21, 1000 Dr and then 600 Cr. Row 3 posts to account 11 and
        ' must not appear in account 21's ledger.
        Exec("INSERT INTO companymaster (TrnasID,CoName,CoShtName,fromdt,todate) VALUES (1,'AGENCY','AG','2024-04-01','2025-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,accode) VALUES (11,'CUSTOMER','C1'),(21,'SUPPLIER','S1');" &
             "INSERT INTO garretra_agency (TrnasID,AcTrnasID,RefAcTrnasID,CompanyID,AcDate,DrAmount,CrAmount,Bill,MenuType) VALUES " &
             "(1,21,11,1,'2024-05-01',1000,0,'B1',10001),(2,21,11,1,'2024-05-05',0,600,'',3002),(3,11,21,1,'2024-05-01',0,1000,'B1',10000);", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraLedger(Db)
                    SetField(f, "_COMPANYID", 1)
                    ' The window gets a scratch folder under the temp path for its report files.
                    SetField(f, "_REPX_PATH", IO.Path.Combine(IO.Path.GetTempPath(), "agentry_ledger"))
                    ' SetCtrls and InitializeGrd prepare the boxes and the ledger grid; LoadLedger
                    ' relies on both having run.
                    Run(f, "SetCtrls")
                    Run(f, "InitializeGrd")
                    CType(Member(f, "TXT_ACCOUNT"), Control).Tag = 21
                    CType(Member(f, "CMB_GRP_ON"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                    Assert.True(CBool(Run(f, "LoadLedger", False)))
                    Dim grid As C1FlexGrid = CType(Member(f, "flxLedger"), C1FlexGrid)
                    Dim balances As New List(Of String)
                    ' Row 0 is the header. Only rows typed DETAIL are collected, so heading and
                    ' subtotal rows the grouping adds are skipped.
                    For r As Integer = 1 To grid.Rows.Count - 1
                        If grid.GetDataDisplay(r, "TYPES") = "DETAIL" Then balances.Add(grid.GetDataDisplay(r, "BALANCE"))
                    Next
                    ' The running balance is 1000 after the debit and 1000 - 600 = 400 after the
                    ' credit.
                    Assert.Equal({"1000.00", "400.00"}, balances.ToArray)
                    ' The totals grid's single row shows the closing balance of 400.
                    Assert.Equal("400.00", CType(Member(f, "flxTotal"), C1FlexGrid).GetDataDisplay(0, "BALANCE"))
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' An RG dispatch (058 xtraRGDispatch) of an RG parcel voucher is saved and reloaded with its
    ''' parcel's figures; once a payment has adjusted it, a changed save is refused and names that
    ''' payment.
    ''' </summary>
    <Fact>
    Public Sub RGDispatch_SavesAndReloads_RefusesChangeOnceAdjustedInPayment()
        Const Db As String = "agentry_rgdisp_test"
        NewYearDatabase(Db)
        ' Bill 30 is the RG parcel voucher, with voucher number '4', amount 500 and 10 pieces.
        Exec("INSERT INTO companymaster (TrnasID,CoName,fromdt,todate) VALUES (1,'AGENCY','2024-04-01','2025-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,accode) VALUES (11,'CUSTOMER','C1'),(21,'SUPPLIER','S1');" &
             "INSERT INTO billmaster (TrnasID,CoID,VoucherNo,NetAmount,tot_pcs) VALUES (30,1,'4',500,10);", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Dim id As Integer
                Using f As New GARRETRA.Agency.xtraRGDispatch(Db)
                    SetField(f, "_COMPANY_ID", 1)
                    SetField(f, "_CURRENT_COMPANY", 1)
                    SetField(f, "_USERID", 1)
                    Run(f, "SetValues")
                    CType(Member(f, "TXT_RG_VHER"), Control).Tag = 30
                    CType(Member(f, "TXT_CUSTOMER"), Control).Tag = 11
                    CType(Member(f, "TXT_SUPPLIER"), Control).Tag = 21
                    CType(Member(f, "TXT_VOUCHER"), Control).Text = "1"
                    CType(Member(f, "TXT_DATE"), Control).Text = "10/05/2024"
                    CType(Member(f, "TXT_RG_AMT"), Control).Text = "500"
                    CType(Member(f, "TXT_PCS"), Control).Text = "10"
                    ' The save handler is invoked directly with a Nothing sender, as the button
                    ' click would call it.
                    Run(f, "BTN_SAVE_Click", Nothing, EventArgs.Empty)
                    ' The new dispatch's id is found by its voucher number and company.
                    id = CInt(Exec("SELECT TrnasID FROM rg_dispatch WHERE (VHNO='1') AND (COID=1);", Db))
                End Using

                ' A second window reloads the dispatch, so the checks see what was stored and not
                ' the first window's boxes.
                Using g As New GARRETRA.Agency.xtraRGDispatch(Db)
                    SetField(g, "_COMPANY_ID", 1)
                    SetField(g, "_CURRENT_COMPANY", 1)
                    Run(g, "SetValues")
                    ' LoadRGDispatch fills the boxes from the stored row and the parcel voucher it
                    ' points to, and returns True.
                    Assert.True(CBool(Run(g, "LoadRGDispatch", id)))
                    Assert.Equal(11, CInt(CType(Member(g, "TXT_CUSTOMER"), Control).Tag))
                    Assert.Equal("4", CType(Member(g, "TXT_RG_VHER"), Control).Text)
                    Assert.Equal("10", CType(Member(g, "TXT_PRL_PCS"), Control).Text)
                    Assert.Equal("500.00", CType(Member(g, "TXT_RG_AMT"), Control).Text)

                    ' Payment 3, voucher '9', now refers to the dispatch through rgdisp_id, which
                    ' counts as adjusting it.
                    Exec("INSERT INTO recdtrn_ag (TrnasID,VoucherNo,rgdisp_id,CompanyID) VALUES (3,'9'," & id & ",1);", Db)
                    CType(Member(g, "TXT_RG_AMT"), Control).Text = "400"
                    ' The save is attempted with the amount changed from 500 to 400.
                    Run(g, "BTN_SAVE_Click", Nothing, EventArgs.Empty)
                    ' The refusal leaves the adjusting payment's voucher number, 9, in the delete
                    ' button's Tag.
                    Assert.Equal(9, CInt(CType(Member(g, "BTN_DEL"), Control).Tag))
                    ' The stored amount is still 500, so the refused save wrote nothing.
                    Assert.Equal("500.000", Exec("SELECT rgamt FROM rg_dispatch WHERE TrnasID=" & id & ";", Db).ToString)
                End Using
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub
    ''' <summary>
    ''' A DD returned on a bill whose agency row has no slip number untallies nothing by slip, so
    ''' the agency rows of other bills without a slip stay tallied.
    ''' </summary>
    <Fact>
    Public Sub DDReturn_BillWithoutSlip_OtherBillsRowsStayTallied()
        Const Db As String = "agentry_ddr_noslip_test"
        NewYearDatabase(Db)
        ' Every agency row has an empty slip. Bill 41's row 3 is a bystander that a match on slip
        ' would wrongly untally.
        Exec("INSERT INTO recdtrn_trans_ag (TrnasID,SlipID,BillID,BillOrCheqNo,BillOrChqDate,TypeID,DrAmount) VALUES (101,5,40,'D1','2024-05-10',-1,3000);" &
             "INSERT INTO garretra_agency (TrnasID,BillID,ChequeNo,ChequeDate,ALCode,SlipID,MenuType,Slips,Tallied) VALUES " &
             "(1,40,'D1','2024-05-10',-1,5,3002,'','1'),(2,40,'','2024-05-01',0,0,10001,'','1'),(3,41,'','2024-05-02',0,0,10001,'','1');" &
             "INSERT INTO billmaster (TrnasID,MenuType,recpayamount,upd) VALUES (40,10001,3000,'0'),(41,10001,800,'0');", Db)
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraDDR(Db)
                    Dim dd As Control = CType(Member(f, "TXT_DD_NO"), Control)
                    dd.Text = "D1" : dd.Tag = 101
                    CType(Member(f, "TXT_DDDT"), Control).Text = "10/05/2024"
                    CType(Member(f, "TXT_PAY_VH"), Control).Tag = 5
                    CType(Member(f, "TXT_BIL_NO"), Control).Tag = 40
                    Assert.True(CBool(Run(f, "UpdateEntryVouchers")))
                End Using
            End Using
            ' Row 3 of bill 41 stays tallied after bill 40's DD is returned.
            Assert.Equal("1", Exec("SELECT Tallied FROM garretra_agency WHERE TrnasID=3;", Db).ToString)
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

End Class
