' Drives the printing windows end to end. Each test seeds a scratch year database through
' WithYear, opens one or more windows inside a shown MDI host, clicks Preview and reads the
' printed rows back from the XML file the report leaves on disk. Preview deletes that XML before
' clicking, and Report then loads the same path into a DataSet and returns its first table.
' WithYear holds the shared state for each test: it prepares the database and clears saved
' filters, switches the thread culture, and runs a timer that closes modal forms. In its Finally
' it restores the culture and drops the database. Inside each check the order is fixed: show the
' window, set any filters, click Preview, then call Report.
Imports System.Globalization
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The printing windows whose data comes from the printer's report procedures (081 Printer,
''' table.sql "procedures of the printer reports jobs"): each window is shown as the main window
''' shows it, its Preview is clicked, and the rows the printer laid out are read back from the
''' model's XML in its Reports folder. Scratch year database from table.sql (MiscDb; city 1, SURAT, is its own), company 1 of
''' 2081-2082, en-GB as the program runs; a timer closes any message box.
''' </summary>
Public Class PrinterReportsTests

    ''' <summary>
    ''' Every test in this class uses this one name. WithYear prepares it at the start and drops it
    ''' in its Finally, so the seeded rows of one test do not carry into the next.
    ''' </summary>
    Private Const Db As String = "garretra_printerprocs_t"

    ''' <summary>
    ''' Loads the XML the printer wrote for a model and returns its rows. The path is built exactly
    ''' as in Preview, so the two must agree on folder and file name. ReadXml throws on a missing
    ''' file; Preview's assertion, run first, rules that out.
    ''' </summary>
    Private Shared Function Report(ByVal folder As String, ByVal name As String) As DataTable
        Dim ds As New DataSet()
        ds.ReadXml(My.Application.Info.DirectoryPath & "\Reports\" & folder & "\" & name & ".xml")
        ' Only the first table of the file is returned, and the report rows are read from it.
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Clicks the window's Preview button and asserts that the model's XML appears. Deleting the
    ''' file first is what gives the assertion meaning: a file left by an earlier test or run would
    ''' otherwise pass even if this click printed nothing.
    ''' </summary>
    Private Shared Sub Preview(ByVal f As Form, ByVal folder As String, ByVal name As String)
        Dim xml As String = My.Application.Info.DirectoryPath & "\Reports\" & folder & "\" & name & ".xml"
        If IO.File.Exists(xml) Then IO.File.Delete(xml)
        ' The button is fetched by its control name and cast to the DevExpress button type.
        ' PerformClick runs its Click handler, and the assertion that follows relies on that
        ' handler having written the file before it returns.
        CType(Member(f, "BTN_PREVIEW"), DevExpress.XtraEditors.SimpleButton).PerformClick()
        Assert.True(IO.File.Exists(xml), name & " was not printed")
    End Sub

    ''' <summary>Opens the year with its company and parties, runs the check, drops the year.</summary>
    Private Shared Sub WithYear(ByVal rows As String, ByVal check As Action(Of Form))
        NewYearDatabase(Db)
        ' The windows start from the filters they saved last time for this database (comfunc's
        ' WinRepCtrl files): none, so each starts from its own defaults.
        Dim saved As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "WinRepCtrl")
        ' On a first run the folder may not exist yet, and the check keeps GetFiles from throwing
        ' DirectoryNotFoundException.
        If IO.Directory.Exists(saved) Then
            ' Only files whose names begin with this database name and an underscore are removed,
            ' so saved filters of other databases stay.
            For Each file As String In IO.Directory.GetFiles(saved, Db & "_*")
                IO.File.Delete(file)
            Next
        End If
        ' Seeds the company and the four parties every test relies on: two suppliers in city 1 and
        ' two customers in city 2, which is added here. The caller's rows are appended to the same
        ' batch, so they run after the masters exist and may refer to accounts 10, 11, 20 and 21.
        Exec(Db, "INSERT INTO companymaster (trnasid, coname, coshtname, coayear, fromdt, todate) VALUES (1, 'PRINTER AGENCIES', 'PA', '2081-2082', '2081-04-01', '2082-03-31');" &
             "INSERT INTO citymaster (trnasid, cityname) VALUES (2, 'DELHI');" &
             "INSERT INTO accountmaster (trnasid, acname, ac_tr_type, citycode, cityname) VALUES (10, 'SUPP ONE', 'PURC', '1', 'SURAT'), (11, 'SUPP TWO', 'PURC', '1', 'SURAT'), " &
             "(20, 'CUST ONE', 'SALE', '2', 'DELHI'), (21, 'CUST TWO', 'SALE', '2', 'DELHI');" & rows)
        ' Saved so the Finally can put the runner's culture back. The windows format and parse
        ' dates and amounts with the thread culture, and leaving en-GB in place would carry into
        ' later work on this thread.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' A Windows Forms timer ticks on the UI thread even while a window waits inside a modal
        ' loop, so it can close that form and let the test go on instead of hanging. The 300 ms
        ' interval bounds how long each modal form stays up.
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    ' OpenForms is copied to a list first because closing a form
                                    ' removes it from the collection being walked. Only modal
                                    ' forms are closed, so the MDI host and the report windows
                                    ' stay open.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        Try
            ' The culture is set inside the Try so that the Finally restores it even when the
            ' check fails.
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            closer.Start()
            ' Each check receives this host and shows its windows in it, as the MDI parent passed
            ' to xShow.
            Using mdi As New Form With {.IsMdiContainer = True}
                ' Shown, so that the windows' buttons can be clicked.
                mdi.Show()
                check(mdi)
            End Using
        Finally
            ' The timer is disposed first so no tick fires while forms are torn down. Then the
            ' culture is restored and the database dropped, even when an assertion inside the
            ' check threw.
            closer.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' IF EXISTS keeps the drop from failing when setup stopped before the database was
            ' made.
            Exec("", "DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    <Fact>
    Public Sub AgencyPayments_CommissionListKeepsPendingBrokerage_PaymentListSumsTheVoucherLines_CheckListShowsEachLine()
        ' Payment 1 (supplier 10, customer 20): bill 501 of 10000 settled by a DD of 9800 and an RG
        ' add/less of 200, brokerage 200 of which 150 received and 10 deducted. Payment 2 is fully
        ' paid; payment 3 (supplier 11) carries no brokerage.
        WithYear("INSERT INTO recdtrn_ag (trnasid, voucherno, transdate, createdon, brkdate, actransid, mnuactransid, companyid, brokcomp, brokamt, brokper, brok, recived, deducted, fullpaid) VALUES " &
                 "(1, '1', '2081-05-10', '2081-05-10 10:00:00', '2081-05-10', 10, 20, 1, 1, 10000, 2, 200, 150, 10, '0'), " &
                 "(2, '2', '2081-05-11', '2081-05-11 10:00:00', '2081-05-11', 10, 21, 1, 1, 5000, 2, 100, 100, 0, '1'), " &
                 "(3, '3', '2081-05-12', '2081-05-12 10:00:00', '2081-05-12', 11, 20, 1, 1, 0, 0, 0, 0, 0, '0');" &
                 "INSERT INTO recdtrn_trans_ag (trnasid, slipid, srno, typeid, billid, billno, billorcheqno, cramount, dramount, albehavior, broker) VALUES " &
                 "(1, 1, 1, 0, 501, '501', '501', 10000, 0, '', 501), (2, 1, 2, -1, 0, '', 'DD-77', 0, 9800, '', 501), (3, 1, 3, 4, 0, '', '', 0, 200, 'RGP', 501), " &
                 "(4, 2, 1, 0, 502, '502', '502', 5000, 0, '', 502), (5, 2, 2, -1, 0, '', 'DD-78', 0, 5000, '', 502), " &
                 "(6, 3, 1, 0, 503, '503', '503', 700, 0, '', 503);",
                 Sub(mdi)
                     ' One row is expected. Payment 2 is fully paid and payment 3 has no
                     ' brokerage, which leaves only supplier 10's payment 1.
                     Using f As New GARRETRA.Printing.xtraAGCommList(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         Preview(f, "AGCOMLIST", "AGCOMLIST")
                         Dim t As DataTable = Report("AGCOMLIST", "AGCOMLIST")
                         Assert.Equal(1, t.Rows.Count)
                         Assert.Equal("PRINTER AGENCIES", t.Rows(0)("CO_NAME").ToString)
                         Assert.Equal("SUPP ONE", t.Rows(0)("SUPP_NAME").ToString)
                         ' Traced from payment 1: brokerage 200, less 150 received, less 10
                         ' deducted, gives 40.
                         Assert.Equal(40.0, CDbl(t.Rows(0)("COMM_BAL")))
                     End Using
                     Using f As New GARRETRA.Printing.xtraAGPaymentList(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         ' The editor is cast to Object, so Value is set by late binding whatever
                         ' control type sits behind the name.
                         CType(Member(f, "TXT_DT_FROM"), Object).Value = New Date(2081, 4, 1)
                         CType(Member(f, "TXT_DT_TO"), Object).Value = New Date(2081, 6, 30)
                         Preview(f, "AGPAYLIST", "AGPAYLIST")
                         Dim t As DataTable = Report("AGPAYLIST", "AGPAYLIST")
                         ' Payment 3 paid nothing (HAVING PAYMENT>0).
                         Assert.Equal({"1", "2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("VHNO").ToString).ToArray())
                         ' From payment 1's voucher lines: the DD line's debit of 9800 gives
                         ' PAYMENT, the RG add/less line's 200 gives RGPAID, and the bill line's
                         ' credit of 10000 gives BILL_AMT.
                         Assert.Equal(9800.0, CDbl(t.Rows(0)("PAYMENT")))
                         Assert.Equal(200.0, CDbl(t.Rows(0)("RGPAID")))
                         Assert.Equal(10000.0, CDbl(t.Rows(0)("BILL_AMT")))
                     End Using
                     Using f As New GARRETRA.Printing.xtraAGCheckList(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         ' A one-day range keeps only payment 1, so the check list shows its three
                         ' voucher lines in srno order.
                         CType(Member(f, "TXT_DT_FROM"), Object).Value = New Date(2081, 5, 10)
                         CType(Member(f, "TXT_DT_TO"), Object).Value = New Date(2081, 5, 10)
                         Preview(f, "AGCHKLST", "AGCHKLST")
                         Dim t As DataTable = Report("AGCHKLST", "AGCHKLST")
                         ' The third line, the RG add/less line, has no type label. Its LINE_TYPE
                         ' is trimmed to an empty string before the comparison.
                         Assert.Equal({"BILL", "PAYMENT", ""}, t.Rows.Cast(Of DataRow).Select(Function(r) r("LINE_TYPE").ToString.Trim).ToArray())
                         ' Row 1 is the DD line, carrying the debit of 9800.
                         Assert.Equal(9800.0, CDbl(t.Rows(1)("DR_AMT")))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub AgencyBills_OutstandingListsUnpaidBills_DealingSumsEachPair_FinalReportListsAll_RGReportTakesOffTheDispatched()
        ' Agency bills (10001, supplier in mnuactransid, customer in actrnasid, act_recamt the net as
        ' the bill screens save it): 101 partly received, 102 settled, 103 of the other pair unpaid.
        ' RG voucher 201 (10010) of 500 has a dispatch of 200.
        WithYear("INSERT INTO billmaster (trnasid, menutype, voucherno, bill, billdate, coid, mnuactransid, actrnasid, tot_pcs, tot_qty, netamount, act_recamt, recpayamount, upd) VALUES " &
                 "(101, 10001, '1', '501', '2081-05-01', 1, 10, 20, 10, 100, 10000, 10000, 4000, '0'), " &
                 "(102, 10001, '2', '502', '2081-06-01', 1, 10, 20, 5, 50, 5000, 5000, 5000, '1'), " &
                 "(103, 10001, '3', '503', '2081-07-01', 1, 11, 21, 3, 30, 3000, 3000, 0, '0'), " &
                 "(201, 10010, '1', 'RG1', '2081-08-01', 1, 10, 20, 1, 10, 500, 0, 0, '0');" &
                 "INSERT INTO rg_dispatch (trnasid, rgvhid, vhno, vhdt, coid, suppid, custid, rgamt) VALUES (1, 201, '1', '2081/08/05', 1, 10, 20, 200);",
                 Sub(mdi)
                     ' Bill 502 is settled, so only 501 and 503 are outstanding, in bill order.
                     Using f As New GARRETRA.Printing.xtraAGOutStandingList(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         Preview(f, "AGPendig", "AGPendig")
                         Dim t As DataTable = Report("AGPendig", "AGPendig")
                         Assert.Equal({"501", "503"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BILNO").ToString).ToArray())
                         ' For 501, act_recamt of 10000 less the 4000 received leaves 6000.
                         Assert.Equal(6000.0, CDbl(t.Rows(0)("BALANCE")))
                         Assert.Equal("CUST TWO", t.Rows(1)("CUST_NAME").ToString)
                     End Using
                     Using f As New GARRETRA.Printing.xtraAGDealing(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         Preview(f, "AGDEALING", "AGDEALING")
                         Dim t As DataTable = Report("AGDEALING", "AGDEALING")
                         ' There is one row per supplier and customer pair: 10 with 20, and 11
                         ' with 21.
                         Assert.Equal(2, t.Rows.Count)
                         Assert.Equal({"SUPP ONE", "CUST ONE"}, {t.Rows(0)("SUPP_NAME").ToString, t.Rows(0)("CUST_NAME").ToString})
                         Assert.Equal(2, CInt(t.Rows(0)("BILLS")))
                         ' The pair 10/20 sums bills 501 and 502. Net is 10000 + 5000 = 15000,
                         ' received is 4000 + 5000 = 9000, and the balance is 6000.
                         Assert.Equal(15000.0, CDbl(t.Rows(0)("NETAMT")))
                         Assert.Equal(6000.0, CDbl(t.Rows(0)("BALANCE")))
                     End Using
                     Using f As New GARRETRA.Printing.xtraAGTotalTrans(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         Preview(f, "AGFINAL", "AGFINAL")
                         ' Every agency bill is listed, settled or not. RG voucher 201 is not
                         ' among them.
                         Assert.Equal({"501", "502", "503"}, Report("AGFINAL", "AGFINAL").Rows.Cast(Of DataRow).Select(Function(r) r("BILNO").ToString).ToArray())
                     End Using
                     Using f As New GARRETRA.Printing.xtraAGRGReport(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         Preview(f, "AGRGDISP", "AGRGDISP")
                         Dim t As DataTable = Report("AGRGDISP", "AGRGDISP")
                         Assert.Equal(1, t.Rows.Count)
                         ' RG voucher 201 of 500, less its single dispatch of 200, leaves 300.
                         Assert.Equal(300.0, CDbl(t.Rows(0)("RG_BALANCE")))
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub PendingListsAndLog_InwardLinesLessWhatCameBack_ChallansNotBilled_ActionsOfThePeriod()
        ' Inward 301 sent 10 pcs (line L1) and 5 pcs (L2); document 302 brought back 4 of L1 and all
        ' of L2 (its lines carry the line they return in uid, the taken pieces in conpcs).
        ' Commission challans 401 and 402 (2201, lines in ctrans): 402's line is billed (a btrans
        ' line with its uid). Two logged actions, one of the year before.
        WithYear("INSERT INTO billmaster (trnasid, menutype, voucherno, bill, billdate, coid, actrnasid, netamount, takacleared) VALUES " &
                 "(301, 4001, '1', 'IN1', '2081-05-01', 1, 20, 0, '0'), (302, 4002, '1', 'RT1', '2081-05-20', 1, 20, 0, '0'), " &
                 "(401, 2201, '1', 'C1', '2081-06-01', 1, 10, 200, '0'), (402, 2201, '2', 'C2', '2081-06-02', 1, 11, 150, '0');" &
                 "INSERT INTO btrans (trnasid, billtransid, srno, itemcode, pcs, qty, uid, conpcs, conqty, amount) VALUES " &
                 "('L1', 301, 1, 0, 10, 100, '', 0, 0, 0), ('L2', 301, 2, 0, 5, 50, '', 0, 0, 0), " &
                 "('R1', 302, 1, 0, 0, 0, 'L1', 4, 40, 0), ('R2', 302, 2, 0, 0, 0, 'L2', 5, 50, 0), ('S1', 0, 1, 0, 0, 0, 'CL2', 0, 0, 150);" &
                 "INSERT INTO ctrans (trnasid, billtransid, amount) VALUES ('CL1', '401', 200), ('CL2', '402', 150);" &
                 "INSERT INTO logs (trnasid, userid, username, actiondt, actiontype, coid, menutype, menuname) VALUES " &
                 "(1, 2, 'ADMIN', '2081/05/10', 'ADD', 1, 2201, 'CHALLAN'), (2, 2, 'ADMIN', '2080/05/10', 'EDIT', 1, 2201, 'CHALLAN');",
                 Sub(mdi)
                     Using f As New GARRETRA.Printing.xtraInwOutPending(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         ' The window asks for the inward menu.
                         CType(Member(f, "CMB_MENU"), DevExpress.XtraEditors.CheckedComboBoxEdit).SetEditValue("4001")
                         ' For this model the folder and file names differ, so both are passed.
                         Preview(f, "INWOUTPEND", "INWOUTLIST")
                         Dim t As DataTable = Report("INWOUTPEND", "INWOUTLIST")
                         Assert.Equal(1, t.Rows.Count)
                         Assert.Equal("IN1", t.Rows(0)("BILNO").ToString)
                         ' L1 sent 10 pcs and 100 qty, and 4 pcs and 40 qty came back, leaving 6
                         ' and 60. L2 came back in full and drops out, leaving one row.
                         Assert.Equal(6.0, CDbl(t.Rows(0)("BALPCS")))
                         Assert.Equal(60.0, CDbl(t.Rows(0)("BALQTY")))
                     End Using
                     Using f As New GARRETRA.Printing.xtraChalnPending(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         Preview(f, "CHALNREP", "CHALNREP")
                         Dim t As DataTable = Report("CHALNREP", "CHALNREP")
                         ' Challan 402's ctrans line CL2 is matched by a btrans line's uid, so 402
                         ' counts as billed and only C1 remains.
                         Assert.Equal({"C1"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("CHLN_NO").ToString).ToArray())
                         ' The challan's party, account 10, is printed as the supplier.
                         Assert.Equal("SUPP ONE", t.Rows(0)("SUPP_NAME").ToString)
                     End Using
                     Using f As New GARRETRA.Printing.XtraLogReport(Db)
                         ' The log window is opened through XShowMe with the year string, not
                         ' through xShow.
                         f.XShowMe(mdi, 1, 2, "2081-2082")
                         Preview(f, "USERLOG", "USERLOG")
                         Dim t As DataTable = Report("USERLOG", "USERLOG")
                         ' Only the ADD action is listed; the EDIT entry is dated in the year
                         ' before.
                         Assert.Equal({"ADD"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("ACTION_TYPE").ToString).ToArray())
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub GstRegisterSpreadsEachBillsTaxByRate_YarnProductionListsCartonsWithTheBalanceOnce()
        ' Purchase bill 501 (taxable 1000) with CGST and SGST at 2.5%, bill 502 (taxable 2000) with
        ' IGST at 12%, as the bill screens save their GST add-less lines. Yarn production 7 of 100 kg
        ' packed into two cartons of 30 and 25 kg.
        WithYear("INSERT INTO billmaster (trnasid, menutype, voucherno, bill, billdate, coid, actrnasid, taxble_amt, netamount) VALUES " &
                 "(501, 3101, '1', 'P1', '2081-04-10', 1, 10, 1000, 1050), (502, 3101, '2', 'P2', '2081-04-12', 1, 11, 2000, 2240);" &
                 "INSERT INTO bill_add_less_trans (trnasid, billtransid, behavior, rateamount, onamount, amount) VALUES " &
                 "(1, 501, 'CGST', 2.5, 1000, 25), (2, 501, 'SGST', 2.5, 1000, 25), (3, 502, 'IGST', 12, 2000, 240);" &
                 "INSERT INTO yarnproduction (trnasid, voucher, edate, partyid, netwt, chease) VALUES (7, '7', '2081-05-01', 20, 100, '10');" &
                 "INSERT INTO productionmst (trnasid, prodid, boxno, netwt, units) VALUES (1, 7, 'B1', 30, 3), (2, 7, 'B2', 25, 2);",
                 Sub(mdi)
                     ' Drives the printer without a window, on a connection of its own to the
                     ' scratch database. The Using closes the connection after both models have
                     ' printed.
                     Using conn As New MySql.Data.MySqlClient.MySqlConnection(ServerText & "database=" & Db)
                         conn.Open()
                         ' As 065's GSTR-2 asks for April of company 1.
                         Dim gst As New GARRETRA.Printer.Printer(conn, GARRETRA.Common.Enumerations.PRINTMODEL.GSTREG, 0, 0, 1)
                         gst.ReportParamSelectedCompanies = "1"
                         ' Filters to company 1 and month 4 and leaves out menu types 2200 to
                         ' 2299. Both seeded bills fall inside the filter.
                         gst.ReportParamWhere = " and (billmaster.MenuType not between 2200 and 2299)  and month(billmaster.billdate) in (4) and (billmaster.coid in (1)) "
                         ' The design-page method runs without a printer. The XML read next is the
                         ' model's data file.
                         Assert.True(gst.ReportPrint(mdi, GARRETRA.Common.Enumerations.PrintMethod.DesignPage))
                         Dim t As DataTable = Report("GST_REG", "GST_REG")
                         Assert.Equal({"P1", "P2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BNO").ToString).ToArray())
                         ' Each bill's tax lands in the column for its type and rate. P1's CGST
                         ' and SGST at 2.5 give 25 each, and P1 has no IGST at 12, so that column
                         ' holds 0.
                         Assert.Equal({25.0, 25.0, 0.0}, {CDbl(t.Rows(0)("C_2_5_AMT")), CDbl(t.Rows(0)("S_2_5_AMT")), CDbl(t.Rows(0)("I_12_AMT"))})
                         Assert.Equal(240.0, CDbl(t.Rows(1)("I_12_AMT")))
                         ' As 024's production window prints its voucher.
                         Dim yarn As New GARRETRA.Printer.Printer(conn, GARRETRA.Common.Enumerations.PRINTMODEL.YARN_PROD_REPORT, 0, 0, 1)
                         yarn.ReportParamSelectedCompanies = "1"
                         ' Unlike the GST fragment, this one is a complete where clause keyed on
                         ' the voucher.
                         yarn.ReportParamWhere = " where (yarnproduction.`VOUCHER`=7) "
                         Assert.True(yarn.ReportPrint(mdi, GARRETRA.Common.Enumerations.PrintMethod.DesignPage))
                         t = Report("YRNPRODREP", "YRNPRODREP")
                         Assert.Equal({"B1", "B2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BOXNO").ToString).ToArray())
                         ' 100 kg less the 55 kg packed, shown once for the production.
                         Assert.Equal({45.0, 0.0}, {CDbl(t.Rows(0)("BALANCE")), CDbl(t.Rows(1)("BALANCE"))})
                         ' The production's net weight likewise sits only on the first carton row
                         ' and is 0 on the rest, so summing the column counts it once.
                         Assert.Equal({100.0, 0.0}, {CDbl(t.Rows(0)("PRO_NETWT")), CDbl(t.Rows(1)("PRO_NETWT"))})
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub DataErrorChecksEachBillAgainstItsLinesAndLedger_Vat201ListsTheTaxOfEachBill()
        ' Sale bill 601 of 1000: items 900, add/less 100, posted to the party's ledger. Bill 602 of
        ' 500: items 450 and no posting. Both in May, with their tax as the bill screens save it. A
        ' receipt of the party's, whose voucher id is the bill's, is no part of the bill.
        WithYear("INSERT INTO billmaster (trnasid, menutype, voucherno, bill, billdate, coid, actrnasid, taxble_amt, taxperc, cgst_amt, sgst_amt, netamount) VALUES " &
                 "(601, 101, '1', 'S1', '2081-05-03', 1, 20, 952.38, 5, 23.81, 23.81, 1000), (602, 101, '2', 'S2', '2081-05-04', 1, 21, 476.19, 5, 11.9, 11.9, 500);" &
                 "INSERT INTO btrans (trnasid, billtransid, srno, itemcode, amount) VALUES ('T1', 601, 1, 0, 900), ('T2', 602, 1, 0, 450);" &
                 "INSERT INTO bill_add_less_trans (trnasid, billtransid, behavior, amount) VALUES (1, 601, 'FREIGHT', 100);" &
                 "INSERT INTO garretra (trnasid, acdate, actrnasid, refactrnasid, billid, dramount, cramount, companyid, menutype) VALUES (1, '2081-05-03', 20, 0, 601, 1000, 0, 1, 101), (2, '2081-05-20', 20, 1, 601, 0, 700, 1, 401);",
                 Sub(mdi)
                     Using f As New GARRETRA.Printing.xtraDataError(Db)
                         f.xShow(mdi, 1, 0, IO.Path.GetTempPath(), "")
                         ' Only month 5 is ticked, and both bills fall in it.
                         CType(Member(f, "CMB_MONTH"), DevExpress.XtraEditors.CheckedComboBoxEdit).SetEditValue("5")
                         Preview(f, "DATAERRORREP", "DATAERRORREP")
                         Dim t As DataTable = Report("DATAERRORREP", "DATAERRORREP")
                         Assert.Equal({"S1", "S2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BILNO").ToString).ToArray())
                         ' S1 agrees. Items of 900 plus add/less of 100 equal its net of 1000, and
                         ' the ledger posting of 1000 matches. The 700 receipt that carries the
                         ' same billid is not counted against it.
                         Assert.Equal({0.0, 0.0}, {CDbl(t.Rows(0)("DIFF_AMT")), CDbl(t.Rows(0)("LEDGER_DIFF"))})
                         ' For S2, items of 450 against a net of 500 leave 50. With nothing
                         ' posted, the ledger difference is the whole 500.
                         Assert.Equal({50.0, 500.0}, {CDbl(t.Rows(1)("DIFF_AMT")), CDbl(t.Rows(1)("LEDGER_DIFF"))})
                     End Using
                     Using f As New GARRETRA.Printing.xtraVAT201(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "", "")
                         Preview(f, "VAT201", "VAT201")
                         Dim t As DataTable = Report("VAT201", "VAT201")
                         Assert.Equal({"S1", "S2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("BILNO").ToString).ToArray())
                         ' S1's tax is CGST 23.81 plus SGST 23.81 = 47.62, compared to two decimal
                         ' places.
                         Assert.Equal(47.62, CDbl(t.Rows(0)("TAX_AMT")), 2)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChallanPending_WithItsFromDateCleared_PrintsNoReport()
        ' Commission challan 401 (2201) is pending. A cleared From date cannot make a filter: the
        ' window says so and prints nothing, rather than every challan of every company and date.
        WithYear("INSERT INTO billmaster (trnasid, menutype, voucherno, bill, billdate, coid, actrnasid, netamount, takacleared) VALUES " &
                 "(401, 2201, '1', 'C1', '2081-06-01', 1, 10, 200, '0');" &
                 "INSERT INTO ctrans (trnasid, billtransid, amount) VALUES ('CL1', '401', 200);",
                 Sub(mdi)
                     Using f As New GARRETRA.Printing.xtraChalnPending(Db)
                         f.xShow(mdi, 1, 1, 0, IO.Path.GetTempPath(), "")
                         CType(Member(f, "TXT_DT_FROM"), C1.Win.C1Input.C1DateEdit).Value = DBNull.Value
                         ' Preview is not used here because it asserts that the file exists. The
                         ' same delete-then-click steps are repeated so the opposite can be
                         ' asserted.
                         Dim xml As String = My.Application.Info.DirectoryPath & "\Reports\CHALNREP\CHALNREP.xml"
                         If IO.File.Exists(xml) Then IO.File.Delete(xml)
                         CType(Member(f, "BTN_PREVIEW"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                         ' The delete before the click is what makes the file's absence show that
                         ' this click printed nothing.
                         Assert.False(IO.File.Exists(xml), "the challan list was printed without its filter")
                     End Using
                 End Sub)
    End Sub
End Class
