' Opens agency windows as a user would reach them, inside an MDI parent, and checks what they
' list, compute and save against throwaway MariaDB year databases. Each test builds its database
' from table.sql, adding tabledata.sql where the default entry pads are needed, then seeds the
' shared Accounts rows and its own case with Exec. WithWindow runs the job under en-GB while a
' timer answers every modal window the job opens, recording each one in a list the test asserts
' on. Preview opens a report window, previews it for the year and returns the DataTable bound to
' the report. Finally blocks drop the database and restore whatever the test changed in the shared
' defaultsas schema.
Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' Agency jobs through their windows' own code, in scratch year databases made from table.sql (and
''' tabledata.sql where the job needs the default entry pads) on MariaDB 127.0.0.1:3310 (db.sh): the
''' account lister as the short entry calls it, the change of commission rate loading a payment's
''' commission challan, the dispatch report, the agency configuration's entry pad and commission
''' challan switch, the DD return report, the return goods from purchase return to RG reports and
''' a return's dispatch booked against its purchase bill, the purchase order's Shift+Delete of a
''' line and pending report, the account boxes of rate slabs, note pad and bank statement and the
''' designed Agency Pending List.
''' </summary>
Public Class AgencyJobsTests

    ''' <summary>
    ''' The connection string ends in a semicolon so a database clause can be appended; without one,
    ''' SQL must qualify its schema.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    ''' <summary>
    ''' Public is included as well, so Run, Member and SetField reach public and non-public instance
    ''' members alike.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Climbs from the test binary's folder until an ancestor holds the project's Database
    ''' directory with the file, and throws FileNotFoundException when none does.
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
    ''' or Nothing when there is none.
    ''' </summary>
    Private Shared Function Exec(ByVal db As String, ByVal sql As String) As Object
        Using conn As New MySqlConnection(ServerText & If(db.Length > 0, "database=" & db, ""))
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Creates an empty database, then loads each named script into it in the order given, so
    ''' tabledata.sql runs after the tables exist.
    ''' </summary>
    Private Shared Sub NewYearDatabase(ByVal name As String, ByVal ParamArray files As String())
        Exec("", "DROP DATABASE IF EXISTS " & name & "; CREATE DATABASE " & name & ";")
        For Each file As String In files
            ' Each script is piped through a separate run of the mysql command-line client found
            ' on the PATH.
            Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & name) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardError = True}
            Using p As Process = Process.Start(psi)
                p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile(file)))
                p.StandardInput.Close()
                ' Standard error is read to its end before WaitForExit so the client cannot block
                ' on a full pipe; a non-zero exit fails the test.
                p.StandardError.ReadToEnd()
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Properties are tried first because WithEvents controls compile to properties in VB;
    ''' otherwise the field is read. A name that is neither ends in a NullReferenceException.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType.GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, Flags).GetValue(o)
    End Function

    ''' <summary>
    ''' An overloaded name makes GetMethod throw AmbiguousMatchException, and an exception inside
    ''' the method arrives wrapped in TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, Flags).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Runs the job in an MDI window with culture en-GB; a timer answers the modal windows the job
    ''' opens: a lister is answered with its first row (OK), as Enter on it does, boxes are noted
    ''' and closed, but for the confirmation of removing grid rows, which is answered Yes.
    ''' </summary>
    Private Shared Sub WithWindow(ByVal boxes As List(Of String), ByVal job As Action(Of Form))
        ' The caller's culture is saved so the Finally can restore it even if the job throws.
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim parent As New Form With {.IsMdiContainer = True}
        ' A modal window stays in Application.OpenForms across several ticks, so this set ensures
        ' each one is answered once only.
        Dim answered As New HashSet(Of Form)
        ' A WinForms timer ticks only while the UI thread pumps messages; a ShowDialog loop does
        ' so, which lets the timer answer the very window blocking the job.
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' Non-modal windows, such as the MDI children the job opens,
                                   ' are left alone.
                                   If Not f.Modal OrElse answered.Contains(f) Then Continue For
                                   answered.Add(f)
                                   ' A lister is matched by type name. Its group caption and the
                                   ' PARTY column of every data row are recorded, so tests can
                                   ' check which accounts it offered.
                                   If f.GetType.Name = "xtraLister" OrElse f.GetType.Name = "acLister" Then
                                       Dim g As C1FlexGrid = CType(Member(f, "flxLister"), C1FlexGrid)
                                       boxes.Add(CType(Member(f, "grpCtrl"), Control).Text & ": " & String.Join(",", Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) g.GetDataDisplay(r, "PARTY"))))
                                       ' The two lister types name their OK button differently.
                                       Dim ok As DevExpress.XtraEditors.SimpleButton = CType(Member(f, If(f.GetType.Name = "acLister", "BTN_SELECT", "btnOK")), DevExpress.XtraEditors.SimpleButton)
                                       ' The click is posted with BeginInvoke so it runs in the
                                       ' lister's own message loop after the tick returns, picking
                                       ' the current first row as Enter would.
                                       f.BeginInvoke(New Action(Sub() ok.PerformClick()))
                                   Else
                                       ' A MessageBoxForm's text comes from its msgbox_text
                                       ' member; any other box is recorded by joining its
                                       ' top-level controls' texts.
                                       Dim text As String = If(f.GetType.Name = "MessageBoxForm", CStr(Member(f, "msgbox_text")), String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       boxes.Add(f.GetType.Name & ": " & text)
                                       ' Only the row-removal confirmation is answered Yes, by
                                       ' setting DialogResult, which closes a modal window. Every
                                       ' other box is closed unanswered.
                                       If text.StartsWith("Are you sure you want to remove") Then f.BeginInvoke(New Action(Sub() f.DialogResult = DialogResult.Yes)) Else f.Close()
                                   End If
                               Next
                           End Sub
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            ' The timer starts before the job so it can answer the first box the job opens.
            t.Start()
            parent.Show()
            job(parent)
        Finally
            ' Disposing the timer first stops it from closing forms while the cleanup below runs.
            t.Dispose()
            ' Children of this parent that the job left open are closed before the parent.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.MdiParent Is parent Then f.Close()
            Next
            parent.Close()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    ''' <summary>Previews an agency report window of 083 for the year and gives the data bound to its report.</summary>
    Private Shared Function Preview(ByVal parent As Form, ByVal f As Form, ByVal tag As Integer, Optional ByVal filters As Action(Of Form) = Nothing) As DataTable
        ' xShow is public, so plain GetMethod finds it. It gets the parent, 1, 2, the report's tag
        ' and two empty strings.
        f.GetType.GetMethod("xShow").Invoke(f, {parent, 1, 2, tag, "", ""})
        If filters IsNot Nothing Then filters(f)
        ' Only the date boxes this report window has are set, to the seeded year's first and last
        ' day. The check uses GetProperty because the boxes are WithEvents controls.
        For Each n As String In {"TXT_DT_FROM", "TXT_COMM_DT_FROM"}
            If f.GetType.GetProperty(n, Flags) IsNot Nothing Then CType(Member(f, n), Control).Text = "01/04/2026"
        Next
        For Each n As String In {"TXT_DT_TO", "TXT_COMM_DT_TO"}
            If f.GetType.GetProperty(n, Flags) IsNot Nothing Then CType(Member(f, n), Control).Text = "31/03/2027"
        Next
        ' The preview handler is invoked directly with a Nothing sender.
        Run(f, "BTN_PREVIEW_Click", Nothing, EventArgs.Empty)
        ' The report object is read from the preview control's _XtraReport member.
        Dim rep As Object = Member(Member(f, "SASPREVIEW"), "_XtraReport")
        f.Close()
        ' A preview that built no report gives an empty table, so the caller's row check fails
        ' plainly.
        If rep Is Nothing Then Return New DataTable
        ' The report's data source is a DataSet, and its first table holds the rows the report
        ' prints.
        Return CType(Member(rep, "DataSource"), DataSet).Tables(0)
    End Function

    ''' <summary>
    ''' Company 1 has a year and two decimals. Accounts 7 and 8 are purchase accounts, 9 and 10 sale
    ''' accounts and 11 a broker. Only account 7 carries a rate, 2.
    ''' </summary>
    Private Const Accounts As String = "INSERT INTO companymaster (TrnasID,CoName,CoShtName,CoAYear,decimals,fromdt,todate) VALUES (1,'SHREE AGENCIES','SHR','2026-2027','2','2026-04-01','2027-03-31');" &
        "INSERT INTO accountmaster (TrnasID,AcName,AcCode,AC_TR_TYPE,acexiseno,percentage) VALUES (7,'RAJ TEXTILE MILLS','SCR1','PURC','24AAACR1234A1Z5','2')," &
        "(8,'SONAL SYNTHETICS','SCS1','PURC','27AAACS1234A1Z5','0'),(9,'MEHTA SAREE CENTRE','SDM1','SALE','24AAACM1234A1Z5','0'),(10,'PATEL FABRICS','SDP1','SALE','24AAACP1234A1Z5','0'),(11,'SHAH BROKERS','BRS1','BRKR','','0');"

    ''' <summary>
    ''' The short entry's customer cell (lister kind Sundry_Debtors_Creditors) lists the sale
    ''' accounts and its supplier cell (kind Supplier) the purchase accounts; Enter on the lister
    ''' fills the row with the picked account and the current company.
    ''' </summary>
    <Fact>
    Public Sub ShortEntryCustomerAndSupplierCells_ListTheirKindAndFillTheRow()
        Const Db As String = "agjobs_lister_test"
        NewYearDatabase(Db, "table.sql")
        Exec(Db, Accounts)
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Using f As New GARRETRA.Agency.xtraPurchase(Db)
                                      ' The company, user and menu ids are set as fields directly.
                                      SetField(f, "_COMPANYID", 1) : SetField(f, "_USERID", 2) : SetField(f, "_MENUTYPE", 10001)
                                      ' InitializeGrid builds flxEntry and the flxcols index
                                      ' object the test reads column numbers from.
                                      Run(f, "InitializeGrid")
                                      Dim grid As C1FlexGrid = CType(Member(f, "flxEntry"), C1FlexGrid)
                                      Dim c As Object = Member(f, "flxcols")
                                      ' Each column index is read by name from flxcols.
                                      Dim col = Function(n As String) CInt(Member(c, n))
                                      ' One header row and one data row.
                                      grid.Rows.Count = 2
                                      For Each cell As String In {"cust", "supp"}
                                          grid.Row = 1 : grid.Col = col(cell)
                                          ' An empty cell followed by the AfterEdit handler opens
                                          ' the lister for that cell's account kind.
                                          grid(1, col(cell)) = ""
                                          ' The timer answers each lister with its first row.
                                          Run(f, "flxEntry_AfterEdit", grid, New RowColEventArgs(1, col(cell)))
                                      Next
                                      ' The customer cell receives sale account 9, the company
                                      ' cell 1, and the supplier cell purchase account 7.
                                      Assert.Equal("9|MEHTA SAREE CENTRE [SDM1]|1|7|RAJ TEXTILE MILLS [SCR1]",
                                                   String.Join("|", {grid(1, col("custid")), grid(1, col("cust")), grid(1, col("comid")), grid(1, col("suppid")), grid(1, col("supp"))}))
                                  End Using
                              End Sub)
            ' The customer lister offered only the two sale accounts and the supplier lister only
            ' the two purchase accounts.
            Assert.Equal({"Search Cutomers: MEHTA SAREE CENTRE [SDM1],PATEL FABRICS [SDP1]", "GroupControl1: RAJ TEXTILE MILLS [SCR1],SONAL SYNTHETICS [SCS1]"}, boxes.ToArray)
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Change Commission Rate, Load with the existed rate 2: the payment's commission challan (2201,
    ''' saved by the payment with the supplier, the customer and the payment voucher) is listed with
    ''' the payment's commission base, rate and challan amount; a new rate of 2.5 rewrites both.
    ''' </summary>
    <Fact>
    Public Sub ChangeCommissionRate_LoadsThePaymentsChallan_AndRewritesIt()
        Const Db As String = "agjobs_commrate_test"
        NewYearDatabase(Db, "table.sql")
        ' Payment 4 has base 10185, rate 2, commission 204 and challan 7. Bill 7 is that challan
        ' and points back to payment 4, and its ctrans line C-1 holds 204.
        Exec(Db, Accounts &
             "INSERT INTO recdtrn_ag (TrnasID,VoucherNo,mnuType,TransDate,mnuAcTransID,AcTransID,CompanyID,BrokAmt,BrokPer,brok,BrkChlnID) VALUES (4,'4',3002,'2026-12-15',9,7,1,10185,2,204,7);" &
             "INSERT INTO billmaster (TrnasID,MenuType,VoucherNo,Bill,BillDate,CoID,AcTrnasID,MnuAcTransID,NetAmount,BRKCHLNID) VALUES (7,2201,1,'1','2026-12-15',1,7,9,204,4);" &
             "INSERT INTO ctrans (TrnasID,BillTransID,amount,sizedesc) VALUES ('000000000007.001','7',204,'C-1');")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim f As New GARRETRA.Agency.xtraChgeCommRate(Db)
                                  ' Public xShow is called directly, with the MDI parent and the
                                  ' two ids.
                                  f.xShow(parent, 1, 2)
                                  CType(Member(f, "TXT_DATE_FROM"), Control).Text = "01/04/2026"
                                  CType(Member(f, "TXT_DATE_TO"), Control).Text = "31/03/2027"
                                  CType(Member(f, "TXT_EXITED_RATE"), Control).Text = "2"
                                  ' PerformClick runs the load as the button would, listing
                                  ' payments whose rate equals the one typed.
                                  CType(Member(f, "BTN_LOAD"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                  Dim grid As C1FlexGrid = CType(Member(f, "FLX_ENTRY"), C1FlexGrid)
                                  Dim c As Object = Member(f, "_flxCol")
                                  Dim col = Function(n As String) CInt(Member(c, n))
                                  ' A header plus exactly one payment row.
                                  Assert.Equal(2, grid.Rows.Count)
                                  Assert.Equal("SHR|RAJ TEXTILE MILLS []|MEHTA SAREE CENTRE []|10185.00|2.00|204.00|C-1",
                                               String.Join("|", {"com", "supp", "cust", "onamt", "rate", "amt", "bills"}.Select(Function(n) grid.GetDataDisplay(1, col(n)))))
                                  ' 10185 at 2.5% is 254.625, rounded to 255. The old 204 is 10185
                                  ' at 2%.
                                  Dim newComm As Double = CDbl(Run(f, "UpdatePaymentVoucher", CInt(grid(1, col("recdid"))), 2.5))
                                  ' The challan is rewritten for supplier 7, which has no incstax,
                                  ' so the full 255 stays.
                                  Assert.True(CBool(Run(f, "UpdateChallan", CInt(grid(1, col("chnid"))), grid.GetDataDisplay(1, col("ctranid")), newComm, 2.5, CInt(grid(1, col("supid"))), False)))
                                  f.Close()
                              End Sub)
            ' The payment and its challan bill both hold 255 at the new rate 2.5.
            Assert.Equal("2.500|255.000|255.000", Exec(Db, "SELECT CONCAT_WS('|',r.BrokPer,r.brok,b.NetAmount) FROM recdtrn_ag r, billmaster b WHERE r.TrnasID=4 AND b.TrnasID=7").ToString)
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Agency > Dispatch Report > New Dispatch Report, Preview: the agency bills of the period with
    ''' supplier, customer, transport, LR and pieces (AG_DISPTCH_LETTER).
    ''' </summary>
    <Fact>
    Public Sub DispatchReport_ListsTheAgencyBillsWithTheirDispatch()
        Const Db As String = "agjobs_dispatch_test"
        NewYearDatabase(Db, "table.sql")
        ' Bill 1 is an agency bill with transporter 3, LR, cases and pieces. Bill 2 is a challan
        ' that the report must leave out.
        Exec(Db, Accounts & "INSERT INTO transportermaster (TrnasID,TrnsName) VALUES (3,'VRL LOGISTICS');" &
             "INSERT INTO billmaster (TrnasID,MenuType,VoucherNo,Bill,BillDate,CreatedOn,CoID,AcTrnasID,MnuAcTransID,GAmt,NetAmount,Tot_Pcs,TranportrCode,LRNumber,NoOfCases) VALUES " &
             "(1,10001,1,'B-1','2026-12-10','2026-12-15',1,9,7,10000,10185,10,'3','LR55','2'),(2,2201,1,'1','2026-12-10','2026-12-15',1,7,9,204,204,0,'0','','');")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  ' The dispatch report's tag is -1003.
                                  Dim rows As DataTable = Preview(parent, New GARRETRA.Printing.xtraAGDispatchRep(Db), -1003)
                                  ' Only bill B-1 is listed, with 2 cases, 10 pieces and net
                                  ' 10185.
                                  Assert.Equal({"B-1|RAJ TEXTILE MILLS|MEHTA SAREE CENTRE|VRL LOGISTICS|LR55|2|10|10185"},
                                               rows.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", {r("BILNO"), r("SUPP_NAME"), r("CUST_NAME"), r("TRANSPORT"), r("LRNO"), r("CASES"), r("PCS"), r("NETAMT")})).ToArray)
                              End Sub)
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Agency > Configuration: the entry pad AG PURCHASE picked with detail purchase and the
    ''' commission challan switch ticked is saved as the pad's id, which the detail entry reads, and
    ''' comes back picked on reopening, so OK saves again; the switch is the one the payment reads to
    ''' generate the commission challan.
    ''' </summary>
    <Fact>
    Public Sub Configuration_EntryPadComesBackByItsId_CommissionChallanSwitchReachesThePayment()
        Const Db As String = "agjobs_config_test"
        ' tabledata.sql supplies the default entry pads the configuration window lists.
        NewYearDatabase(Db, "table.sql", "tabledata.sql")
        ' The configuration window writes into the shared defaultsas.config, so the whole table is
        ' copied into the scratch database first for the Finally to restore.
        Exec("", "CREATE TABLE " & Db & ".config_saved AS SELECT * FROM defaultsas.config;")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim f As New GARRETRA.Core.xtraAgConfig(Db)
                                  ' The window is opened with the MDI parent and company 2.
                                  f.xShow(parent, 2)
                                  CType(Member(f, "CHK_DET_PUCH"), DevExpress.XtraEditors.CheckEdit).Checked = True
                                  CType(Member(f, "CHK_GEN_SALCHLAN"), DevExpress.XtraEditors.CheckEdit).Checked = True
                                  Dim pad As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "CMB_EPT"), DevExpress.XtraEditors.ComboBoxEdit)
                                  ' The pad is picked by its listed name, whatever its position in
                                  ' the combo.
                                  pad.SelectedIndex = pad.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString).ToList.IndexOf("AG PURCHASE")
                                  ' OK is invoked directly, which saves the settings and shows a
                                  ' confirmation box that the timer records and closes.
                                  Run(f, "btnOK_Click", f, EventArgs.Empty)
                                  Dim g As New GARRETRA.Core.xtraAgConfig(Db)
                                  g.xShow(parent, 2)
                                  pad = CType(Member(g, "CMB_EPT"), DevExpress.XtraEditors.ComboBoxEdit)
                                  ' Reopening shows the saved pad picked again with its id, 5, in
                                  ' the combo's Tag.
                                  Assert.Equal("AG PURCHASE|5", pad.Text & "|" & CStr(pad.Tag))
                                  Run(g, "btnOK_Click", g, EventArgs.Empty)
                                  ' A successful OK closes and disposes the window.
                                  Assert.True(g.IsDisposed)
                              End Sub)
            ' Each of the two OK presses showed the confirmation text once.
            Assert.Equal(2, boxes.Where(Function(b) b.Contains("Configurations have been set.")).Count)
            ' No other box appeared during either save.
            Assert.Equal(2, boxes.Count)
            Dim reader As New GARRETRA.Core.ConfigReader
            Using conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                ' The pad id is stored under the entry-pad tag, and the commission challan switch
                ' as 1, both read with coid 0.
                Assert.Equal("5", reader.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.ENTRYPAD_FOR_CASH_BANK_OTHER_LEDGERS, conn, 0))
                Assert.Equal("1", reader.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.AUTOGENERATE_COMMISSION_INPAYMENT, conn, 0))
            End Using
        Finally
            ' The shared config table is emptied and refilled from the copy, undoing every change
            ' the window made.
            Exec("", "DELETE FROM defaultsas.config; INSERT INTO defaultsas.config SELECT * FROM " & Db & ".config_saved; DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A DD/LR return saved by the return window's saver is uncleared, so Agency > DD/LR Return
    ''' Report (pending returns, as it opens) lists it.
    ''' </summary>
    <Fact>
    Public Sub DDReturn_IsSavedUncleared_AndShowsInTheReturnReport()
        Const Db As String = "agjobs_ddr_test"
        NewYearDatabase(Db, "table.sql")
        Exec(Db, Accounts)
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Using conn As New MySqlConnection(ServerText & "database=" & Db)
                                      conn.Open()
                                      ' SaveDDLRReturn writes return DD-1 for bill B-1, customer
                                      ' 9, supplier 7 and amount 10185 on the open connection, and
                                      ' returns a positive value on success.
                                      Assert.True(New GARRETRA.Common.DataSaver().SaveDDLRReturn(0, 1, New Date(2026, 12, 16), 1, "B-1", 9, 7, "D1", New Date(2026, 12, 15), "SBI", 10185, "DD BOUNCED", "DDR-1", "0", "0", 0, 1, 1, 1, 2, 2, 0, 0, 0, conn) > 0)
                                  End Using
                                  ' The DD/LR return report's tag is -1004.
                                  Dim rows As DataTable = Preview(parent, New GARRETRA.Printing.xtraAGDDRLRRRep(Db), -1004)
                                  ' The newly saved return shows as pending with its bill, DD
                                  ' number, amount and reason.
                                  Assert.Equal({"B-1|D1|10185|DD BOUNCED"}, rows.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", {r("BILNO"), r("DDNO"), r("DDAMT"), r("REASON")})).ToArray)
                              End Sub)
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Return goods: a purchase return opened as Agency > Return Goods opens it (VOUCHER_TYPE.GSTPURRETURN)
    ''' is an RG voucher that the RG dispatch lists; once dispatched (the dispatch window's saver),
    ''' the RG report counts it dispatched and the RG paid report lists the dispatch with its voucher.
    ''' </summary>
    <Fact>
    Public Sub ReturnGoods_PurchaseReturnIsAnRGVoucher_ItsDispatchShowsInTheRGReports()
        Const Db As String = "agjobs_rg_test"
        NewYearDatabase(Db, "table.sql", "tabledata.sql")
        ' Pad 5 is set as the agency entry pad in the shared config, tagged by module so the
        ' Finally can remove it.
        Exec(Db, Accounts & "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','5','AgencyJobsTests');")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim f As New GARRETRA.Agency.xtraPReturn(Db)
                                  ' Opened with the purchase-return voucher type and the year's
                                  ' label, as the menu opens it.
                                  f.xShow(parent, 1, 2, CInt(VOUCHER_TYPE.GSTPURRETURN), "2026-2027")
                                  Dim grid As C1FlexGrid = CType(Member(f, "flxEntry"), C1FlexGrid)
                                  CType(Member(f, "TXT_SUPPLIER"), Control).Tag = 7
                                  CType(Member(f, "TXT_CUSTOMER"), Control).Tag = 9
                                  CType(Member(f, "TXT_BILNO"), Control).Text = "R-1"
                                  CType(Member(f, "TXT_BIL_DT"), Control).Text = "16/12/2026"
                                  grid(1, "desc1") = "SILK SAREE" : grid(1, "ITEMCODE") = 1
                                  ' The line is 2 at rate 500, which gives the 1000 the checks
                                  ' expect.
                                  grid(1, "pcs") = 2 : grid(1, "qty") = 2 : grid(1, "rate") = 500
                                  ' Cells set in code raise no edit events, so the line's formula
                                  ' and the totals are evaluated explicitly before saving.
                                  Run(f, "EvaluatateFormulaAndTotals", 1)
                                  Assert.True(CBool(Run(f, "SaveData")))
                                  f.Close()
                                  Dim rgid As Integer = CInt(Exec(Db, "SELECT TrnasID FROM billmaster WHERE Bill='R-1'"))
                                  ' The lister is built on an unopened connection, which the test
                                  ' then opens through its _CONN member.
                                  Using lister As New GARRETRA.Agency.xtraagRGLister(New MySqlConnection(ServerText & "database=" & Db))
                                      CType(Member(lister, "_CONN"), MySqlConnection).Open()
                                      ' The RG lister offers voucher 1 with 1000 of RG, so the
                                      ' saved return counts as an RG voucher.
                                      Assert.Equal("1|1000", String.Join("|", lister.GetRGPaidData("").Rows.Cast(Of DataRow).Select(Function(r) r("VHNO").ToString & "|" & Val(r("RG_PAID")))))
                                  End Using
                                  Using conn As New MySqlConnection(ServerText & "database=" & Db)
                                      conn.Open()
                                      ' SaveRGDispatch books the dispatch of this RG voucher with
                                      ' 2 pieces and 1000.
                                      Assert.True(New GARRETRA.Common.DataSaver().SaveRGDispatch(0, 9, 7, 1, 1, New Date(2026, 12, 17), 0, rgid, 2, 1000, 2, 1000, 0, 0, "0", 0, "", 2, 8, 0, "", New Date(2026, 12, 17), "", "RETURN GOODS SLIP", "0", conn) > 0)
                                  End Using
                                  ' Filter index 1 is chosen before the preview, the filter under
                                  ' which a dispatched return is listed.
                                  Dim rg As DataTable = Preview(parent, New GARRETRA.Printing.xtraAGRGReport(Db), -1, Sub(r) CType(Member(r, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 1)
                                  ' R-1's 1000 of RG is all dispatched, leaving a balance of 0.
                                  Assert.Equal({"R-1|1000|1000|0"}, rg.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", {r("BILNO"), r("RG_AMT"), r("RG_DISPATCHED"), r("RG_BALANCE")})).ToArray)
                                  Dim paid As DataTable = Preview(parent, New GARRETRA.Printing.xtraAGRGPaidReport(Db), -2)
                                  ' The RG paid report lists the dispatch under the return's id
                                  ' with voucher 1, 2 pieces and 1000.
                                  Assert.Equal({rgid & "|1|2|1000"}, paid.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", {r("RGID"), r("RG_VHNO"), r("PCS"), r("RGAMT")})).ToArray)
                              End Sub)
        Finally
            Exec("", "DELETE FROM defaultsas.config WHERE module='AgencyJobsTests'; DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Return goods against a purchase bill: R-1 returns 2000 + 1000 of bill D-1 (13000); the RG
    ''' dispatch window, given the RG lister's row of R-1, shows D-1 as the parcel's bill with no
    ''' extra, and the dispatch of the 3000 saved from the window is booked as RG of D-1, so the RG
    ''' report's dispatched filter shows R-1 dispatched with nothing left.
    ''' </summary>
    <Fact>
    Public Sub ReturnGoods_DispatchOfAReturn_IsBookedAsRGOfItsPurchaseBill()
        Const Db As String = "agjobs_rgbill_test"
        NewYearDatabase(Db, "table.sql", "tabledata.sql")
        ' Bill 1, D-1, is the unpaid purchase bill of 13000 that the return is made against.
        Exec(Db, Accounts & "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','5','AgencyJobsTests');" &
             "INSERT INTO billmaster (TrnasID,VoucherNo,CoID,MenuType,Bill,BillDate,mnuAcTransID,AcTrnasID,NetAmount,Upd) VALUES (1,1,1,10001,'D-1','2026-12-15',7,9,13000,'0');")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim f As New GARRETRA.Agency.xtraPReturn(Db)
                                  f.xShow(parent, 1, 2, CInt(VOUCHER_TYPE.GSTPURRETURN), "2026-2027")
                                  Dim grid As C1FlexGrid = CType(Member(f, "flxEntry"), C1FlexGrid)
                                  CType(Member(f, "TXT_SUPPLIER"), Control).Tag = 7
                                  CType(Member(f, "TXT_CUSTOMER"), Control).Tag = 9
                                  CType(Member(f, "TXT_BILNO"), Control).Text = "R-1"
                                  CType(Member(f, "TXT_BIL_DT"), Control).Text = "16/12/2026"
                                  Dim purchaseBill As Control = CType(Member(f, "TXT_PURC_BILL"), Control)
                                  ' The purchase bill box gets D-1's text and its id 1 as Tag,
                                  ' linking the return to the bill.
                                  purchaseBill.Text = "D-1" : purchaseBill.Tag = 1
                                  ' One header and two lines.
                                  grid.Rows.Count = 3
                                  ' 5 at 400 makes 2000 on the first line; the second line, 4 at
                                  ' 250, makes 1000, so the return totals 3000.
                                  grid(1, "desc1") = "CHIFFON SAREE" : grid(1, "ITEMCODE") = 1 : grid(1, "pcs") = 1 : grid(1, "qty") = 5 : grid(1, "rate") = 400
                                  grid(2, "desc1") = "DRESS MATERIAL" : grid(2, "ITEMCODE") = 2 : grid(2, "pcs") = 1 : grid(2, "qty") = 4 : grid(2, "rate") = 250
                                  Run(f, "EvaluatateFormulaAndTotals", 1)
                                  Run(f, "EvaluatateFormulaAndTotals", 2)
                                  ' SaveData returns True once the return is stored.
                                  Assert.True(CBool(Run(f, "SaveData")))
                                  f.Close()

                                  Dim d As New GARRETRA.Agency.xtraRGDispatch(Db)
                                  d.xShow(parent, 1, 2, "2026-2027")
                                  Using lister As New GARRETRA.Agency.xtraagRGLister(New MySqlConnection(ServerText & "database=" & Db))
                                      CType(Member(lister, "_CONN"), MySqlConnection).Open()
                                      ' The lister's rows are handed to the dispatch window as if
                                      ' a row had been picked.
                                      Run(d, "SetListerData", lister.GetRGPaidData(""))
                                  End Using
                                  ' The parcel's bill shows as D-1 with the full 3000 of RG to pay
                                  ' and no extra amount.
                                  Assert.Equal("D-1|3000.00|0.00", String.Join("|", {CType(Member(d, "TXT_PRL_BNO"), Control).Text, CType(Member(d, "TXT_BAL_RGP"), Control).Text, CType(Member(d, "TXT_EXTA_AMT"), Control).Text}))
                                  CType(Member(d, "TXT_DATE"), Control).Text = "17/12/2026"
                                  CType(Member(d, "TXT_RG_AMT"), Control).Text = "3000"
                                  ' The amount's Leave handler is run so the window recomputes its
                                  ' figures from the typed 3000 before saving.
                                  Run(d, "TXT_RG_AMT_Leave", Nothing, EventArgs.Empty)
                                  Run(d, "BTN_SAVE_Click", Nothing, EventArgs.Empty)
                                  ' The dispatch row refers to bill 1, with 1 + 1 = 2 pieces, 3000
                                  ' of RG and no extra.
                                  Assert.Equal("1|2|3000|0", CStr(Exec(Db, "SELECT CONCAT_WS('|', RGBILLID, CAST(PCS AS SIGNED), CAST(RGAMT AS SIGNED), CAST(EXTRAMT AS SIGNED)) FROM rg_dispatch")))
                                  Dim rg As DataTable = Preview(parent, New GARRETRA.Printing.xtraAGRGReport(Db), -1, Sub(r) CType(Member(r, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 1)
                                  ' Under the dispatched filter, R-1's 3000 is all dispatched with
                                  ' a balance of 0.
                                  Assert.Equal({"R-1|3000|3000|0"}, rg.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", {r("BILNO"), r("RG_AMT"), r("RG_DISPATCHED"), r("RG_BALANCE")})).ToArray)
                              End Sub)
        Finally
            Exec("", "DELETE FROM defaultsas.config WHERE module='AgencyJobsTests'; DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Agency > Purchase Orders: the customer box lists the customers (the lister kind the window
    ''' asks for is 3) and a line entered on the default agency pad, which has no PER column, is
    ''' priced without an error box.
    ''' </summary>
    <Fact>
    Public Sub PurchaseOrder_CustomerBoxListsCustomers_LineIsPricedOnTheAgencyPad()
        Const Db As String = "agjobs_order_test"
        NewYearDatabase(Db, "table.sql", "tabledata.sql")
        ' Pad 5 is made the agency entry pad, and the order window prices its lines on it.
        Exec(Db, Accounts & "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','5','AgencyJobsTests');")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim f As New GARRETRA.Agency.xtraPurchOrder(Db)
                                  ' Opened with the purchase-order rate type and the year's label.
                                  f.xShow(parent, 1, 2, CInt(GSTRATES2_ENUM.AGPURCHORDER), "2026-2027")
                                  Dim box As Control = CType(Member(f, "TXT_CUSTOMER"), Control)
                                  ' Typing "P" in the customer box opens the customer lister,
                                  ' which the timer answers with its first row.
                                  Run(f, "TXT_CUSTOMER_KeyPress", box, New KeyPressEventArgs("P"c))
                                  ' The box takes sale account 10 as Tag and its name with its
                                  ' code as Text.
                                  Assert.Equal("10|PATEL FABRICS [SDP1]", box.Tag.ToString & "|" & box.Text)
                                  CType(Member(f, "TXT_SUPPLIER"), Control).Tag = 8
                                  Dim grid As C1FlexGrid = CType(Member(f, "flxEntry"), C1FlexGrid)
                                  grid(1, "desc1") = "COTTON SAREE" : grid(1, "ITEMCODE") = 2
                                  grid(1, "pcs") = 20 : grid(1, "qty") = 20 : grid(1, "rate") = 300
                                  ' AfterEdit is run for qty and then rate, with the cell selected
                                  ' first, so each edit recalculates the line as a typed entry
                                  ' would.
                                  For Each c As String In {"qty", "rate"}
                                      grid.Select(1, grid.Cols(c).Index)
                                      Run(f, "flxEntry_AfterEdit", grid, New RowColEventArgs(1, grid.Cols(c).Index))
                                  Next
                                  ' 20 at 300 gives 6000, reached without a PER column on the pad.
                                  Assert.Equal(6000.0, Val(grid.GetDataDisplay(1, "amount")))
                                  f.Close()
                              End Sub)
            ' The only window was the customer lister, listing just account 10; no error box
            ' appeared.
            Assert.Equal({"GroupControl1: PATEL FABRICS [SDP1]"}, boxes.ToArray)
        Finally
            Exec("", "DELETE FROM defaultsas.config WHERE module='AgencyJobsTests'; DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Agency > Purchase Orders on the default agency pad: a line of 20 pieces, 100 metres (per M, as the item lister fills it) at
    ''' 300 saved, Agency > Purchase Order Reports > New Report, Preview lists the order pending with
    ''' its 100 metres, none billed yet.
    ''' </summary>
    <Fact>
    Public Sub PurchaseOrder_SavedOrderIsPendingWithItsStock_InThePurchaseOrderReport()
        Const Db As String = "agjobs_popending_test"
        NewYearDatabase(Db, "table.sql", "tabledata.sql")
        Exec(Db, Accounts & "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','5','AgencyJobsTests');")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim f As New GARRETRA.Agency.xtraPurchOrder(Db)
                                  f.xShow(parent, 1, 2, CInt(GSTRATES2_ENUM.AGPURCHORDER), "2026-2027")
                                  CType(Member(f, "TXT_SUPPLIER"), Control).Tag = 7
                                  CType(Member(f, "TXT_CUSTOMER"), Control).Tag = 9
                                  CType(Member(f, "TXT_BILNO"), Control).Text = "PO-1"
                                  ' TXT_BIL_DT is reached through late binding on the returned
                                  ' Object, setting its Value rather than its Text.
                                  Member(f, "TXT_BIL_DT").Value = "15/12/2026"
                                  Dim grid As C1FlexGrid = CType(Member(f, "flxEntry"), C1FlexGrid)
                                  grid(1, "desc1") = "SILK SAREE" : grid(1, "ITEMCODE") = 1
                                  ' The line is per metre, so quantity 100 is what the report
                                  ' counts, not the 20 pieces.
                                  grid(1, "per") = "M" : grid(1, "pcs") = 20 : grid(1, "qty") = 100 : grid(1, "rate") = 300
                                  For Each c As String In {"qty", "rate"}
                                      grid.Select(1, grid.Cols(c).Index)
                                      Run(f, "flxEntry_AfterEdit", grid, New RowColEventArgs(1, grid.Cols(c).Index))
                                  Next
                                  ' The message passed to the assertion lists any boxes recorded,
                                  ' so a refused save shows its reason.
                                  Assert.True(CBool(Run(f, "SaveData")), String.Join(";", boxes))
                                  f.Close()
                                  Dim r As New GARRETRA.Printing.xtraAGPOPending(Db)
                                  ' The pending-order report is opened with its tag -70010.
                                  r.xShow(parent, 1, 2, -70010, "", "")
                                  CType(Member(r, "BTN_PREVIEW"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                  ' The preview's report and its bound DataSet are reached as in
                                  ' Preview, without closing the window first.
                                  Dim rows As DataTable = CType(Member(Member(Member(r, "SASPREVIEW"), "_XtraReport"), "DataSource"), DataSet).Tables(0)
                                  ' Order PO-1 for customer 9 shows 100 ordered, 0 billed and 100
                                  ' pending.
                                  Assert.Equal({"PO-1|MEHTA SAREE CENTRE|100|0|100"}, rows.Rows.Cast(Of DataRow).Select(Function(x) String.Join("|", {x("ORDERNO"), x("PARTY"), x("ORDERED"), x("BILLED"), x("PENDING")})).ToArray)
                                  r.Close()
                              End Sub)
            ' No box of any kind opened during the save or the report.
            Assert.Empty(boxes)
        Finally
            Exec("", "DELETE FROM defaultsas.config WHERE module='AgencyJobsTests'; DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Agency > Purchase Orders: three lines entered (Insert adds a line), Shift+Delete on the last
    ''' one, confirmed, removes that line only; the other two stay, numbered 1 and 2, with their
    ''' total.
    ''' </summary>
    <Fact>
    Public Sub PurchaseOrder_ShiftDeleteOnALine_RemovesThatLineOnly()
        Const Db As String = "agjobs_podel_test"
        NewYearDatabase(Db, "table.sql", "tabledata.sql")
        Exec(Db, Accounts & "INSERT INTO defaultsas.config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AG_EPT_ID) & ",'AG_EPT_ID','5','AgencyJobsTests');")
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim f As New GARRETRA.Agency.xtraPurchOrder(Db)
                                  f.xShow(parent, 1, 2, CInt(GSTRATES2_ENUM.AGPURCHORDER), "2026-2027")
                                  CType(Member(f, "TXT_SUPPLIER"), Control).Tag = 7
                                  Dim grid As C1FlexGrid = CType(Member(f, "flxEntry"), C1FlexGrid)
                                  ' Each line holds a description, an item code, a quantity (also
                                  ' used as pieces) and a rate.
                                  Dim lines As Object()() = {New Object() {"CHIFFON SAREE", 1, 5, 400}, New Object() {"DRESS MATERIAL", 2, 3, 250}, New Object() {"SILK SAREE", 3, 2, 300}}
                                  For r As Integer = 1 To 3
                                      If r > 1 Then Run(f, "flxEntry_KeyDown", grid, New KeyEventArgs(Keys.Insert))
                                      grid(r, "desc1") = lines(r - 1)(0) : grid(r, "ITEMCODE") = lines(r - 1)(1)
                                      grid(r, "pcs") = lines(r - 1)(2) : grid(r, "qty") = lines(r - 1)(2) : grid(r, "rate") = lines(r - 1)(3)
                                      grid.Select(r, grid.Cols("rate").Index)
                                      Run(f, "flxEntry_AfterEdit", grid, New RowColEventArgs(r, grid.Cols("rate").Index))
                                  Next
                                  ' A header plus the three lines.
                                  Assert.Equal(4, grid.Rows.Count)
                                  grid.Select(3, grid.Cols("rate").Index)
                                  ' Shift+Delete on the selected third line raises the removal
                                  ' confirmation, which WithWindow answers Yes.
                                  Run(f, "flxEntry_KeyDown", grid, New KeyEventArgs(Keys.Shift Or Keys.Delete))
                                  ' The two lines left are renumbered 001 and 002, with amounts 5
                                  ' * 400 = 2000 and 3 * 250 = 750.
                                  Assert.Equal({"001|CHIFFON SAREE|2000", "002|DRESS MATERIAL|750"}, Enumerable.Range(1, grid.Rows.Count - 1).Select(Function(r) grid.GetDataDisplay(r, "srno") & "|" & grid.GetDataDisplay(r, "desc1") & "|" & Val(grid.GetDataDisplay(r, "amount"))).ToArray)
                                  ' The total follows the lines still present, 2000 + 750 = 2750.
                                  Assert.Equal(2750.0, Val(CType(Member(f, "flxTotal"), C1FlexGrid).GetDataDisplay(0, "amount")))
                                  f.Close()
                              End Sub)
            ' The confirmation was the only box shown.
            Assert.Equal({"MessageBoxForm: Are you sure you want to remove the selected Row(s)?"}, boxes.ToArray)
        Finally
            Exec("", "DELETE FROM defaultsas.config WHERE module='AgencyJobsTests'; DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' The other account boxes, each through its window's own key press of "M": Masters >
    ''' Others > Party Rate Slabs' party lists the customers, Tools > Note Pad's party every account and
    ''' Data > Tally Account Data With's (bank statement) account the banks; the first listed is picked.
    ''' </summary>
    <Fact>
    Public Sub RateSlabsNotePadAndBankStatement_AccountBoxesListTheirKind()
        Const Db As String = "agjobs_listers_test"
        NewYearDatabase(Db, "table.sql", "tabledata.sql")
        ' Bank account 12 is added, and every account from 7 up is given company 1 so the
        ' company-filtered listers can offer them.
        Exec(Db, Accounts & "INSERT INTO accountmaster (TrnasID,AcName,AcCode,AC_TR_TYPE) VALUES (12,'MAHALAXMI BANK','BKM1','BANK'); UPDATE accountmaster SET companyid=1 WHERE TrnasID>6;")
        Dim boxes As New List(Of String)
        Dim picked As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Dim slabs As New GARRETRA.Masters.xrtaRateSlabs(Db)
                                  slabs.ShowMe(parent, 1)
                                  Dim notes As New GARRETRA.Printing.xtraNotePad(Db)
                                  notes.xShow(parent, 1, 2)
                                  Dim bank As New GARRETRA.Data.xtraXLDataCompfrm(Db)
                                  bank.xShow(parent, 1, 2, "2026-2027")
                                  For Each f As Form In {slabs, notes, bank}
                                      ' The note pad's account box is TXT_PARTY; the other two
                                      ' windows use TXT_ACCOUNT.
                                      Dim box As Control = CType(Member(f, If(f Is notes, "TXT_PARTY", "TXT_ACCOUNT")), Control)
                                      ' Each box's own KeyPress handler is invoked with "M", which
                                      ' opens its lister; the timer picks the first row.
                                      Run(f, box.Name & "_KeyPress", box, New KeyPressEventArgs("M"c))
                                      picked.Add(box.Tag.ToString & "|" & box.Text)
                                      f.Close()
                                  Next
                              End Sub)
            ' The rate slabs pick sale account 9, while the note pad and the bank statement both
            ' pick bank 12.
            Assert.Equal({"9|MEHTA SAREE CENTRE [SDM1]", "12|MAHALAXMI BANK [BKM1]", "12|MAHALAXMI BANK [BKM1]"}, picked.ToArray)
            ' For "M", the rate slabs list only account 9, the note pad lists bank 12 and account
            ' 9, and the bank statement lists bank 12 alone.
            Assert.Equal({"Search Accounts: MEHTA SAREE CENTRE [SDM1]", "GroupControl1: MAHALAXMI BANK [BKM1],MEHTA SAREE CENTRE [SDM1]", "GroupControl1: MAHALAXMI BANK [BKM1]"}, boxes.ToArray)
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Agency > Agency Pending List: a report designed in Masters > Designer on the report type the
    ''' group ships (Agency Pending List, SUPPLIER, CUSTOMER and PENDING shown) lists an unpaid agency
    ''' bill with its supplier (the bill's MnuAcTransID), its customer (AcTrnasID) and what is pending.
    ''' </summary>
    <Fact>
    Public Sub AgencyPendingList_DesignedReport_ShowsTheBillsSupplierCustomerAndPending()
        Const Db As String = "agjobs_designed_test"
        Const RepName As String = "AGJOBS PENDING"
        NewYearDatabase(Db, "table.sql")
        ' Bill B-1 has net 10185 with 185 received, which leaves 10000 pending.
        Exec(Db, Accounts & "INSERT INTO billmaster (TrnasID,MenuType,VoucherNo,Bill,BillDate,CoID,AcTrnasID,MnuAcTransID,NetAmount,RecPayAmount) VALUES (1,10001,1,'B-1','2026-12-10',1,9,7,10185,185);")
        ' This test builds its own parent and timer, because the designer must be driven through
        ' its controls rather than answered.
        Dim parent As New Form With {.IsMdiContainer = True}
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' The Tag marks a designer window already being driven, so
                                       ' each tick acts on it once.
                                       If TypeOf f Is ReportDesignerIxvezo.Designer AndAlso f.Tag Is Nothing Then
                                           f.Tag = "designing"
                                           ' The designer's work is posted with BeginInvoke so it
                                           ' runs in that window's own message loop after the tick
                                           ' returns.
                                           f.BeginInvoke(New Action(Sub()
                                                                        Dim types As ComboBox = CType(Member(f, "cmb_Rep_Type"), ComboBox)
                                                                        ' The report type is picked by its listed text.
                                                                        types.SelectedIndex = types.Items.Cast(Of Object).ToList.FindIndex(Function(x) x.ToString = "Agency Pending List")
                                                                        Dim names As ComboBox = CType(Member(f, "cmb_Rep_Names"), ComboBox)
                                                                        names.Text = RepName
                                                                        ' Enter in the name box starts a new report under
                                                                        ' the typed name and fills _flex with the type's
                                                                        ' fields.
                                                                        Run(f, "cmb_Rep_Names_KeyDown", names, New KeyEventArgs(Keys.Enter))
                                                                        Dim flex As C1FlexGrid = CType(Member(f, "_flex"), C1FlexGrid)
                                                                        For Each field As String In {"SUPPLIER", "CUSTOMER", "PENDING"}
                                                                            ' Each field's row is found by the name in column 1;
                                                                            ' First throws if the type lacks that field.
                                                                            Dim r As Integer = Enumerable.Range(1, flex.Rows.Count - 1).First(Function(i) CStr(flex(i, 1)) = field)
                                                                            ' Column 9 is ticked to show the field, and
                                                                            ' AfterEdit is run so the designer records the tick.
                                                                            flex.SetCellCheck(r, 9, CheckEnum.Checked)
                                                                            Run(f, "_flex_AfterEdit", flex, New RowColEventArgs(r, 9))
                                                                        Next
                                                                        ' Saving writes the report's rows into
                                                                        ' defaultsas.repdsg_master and repdsg_child, which
                                                                        ' the Finally deletes by name.
                                                                        Run(f, "btn_Save_Click", f, EventArgs.Empty)
                                                                        f.Close()
                                                                    End Sub))
                                       ElseIf f.Modal AndAlso Not TypeOf f Is ReportDesignerIxvezo.Designer Then
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            parent.Show()
            timer.Start()
            ' ShowMeNow blocks while the designer is modal, so the timer's posted work completes
            ' before the next line runs.
            Dim d As New ReportDesignerIxvezo.Designer(Db)
            d.ShowMeNow(parent, 0, New String() {"", ""})
            Dim criteria As New ReportDesignerIxvezo.frmReportDesign(Db)
            ' The criteria window is loaded with the new report's id, found in repdsg_master by
            ' its name.
            criteria.LoadMe(parent, 1, CInt(Exec(Db, "SELECT trnasid FROM defaultsas.repdsg_master WHERE rep_name='" & RepName & "'")), "2026-2027", "2")
            ' OK opens the report as the parent's single SlReport child, which Single checks.
            Run(criteria, "btnOk_Click", criteria, EventArgs.Empty)
            Dim rpt As ReportDesignerIxvezo.SlReport = parent.MdiChildren.OfType(Of ReportDesignerIxvezo.SlReport).Single
            ' For each shown column, the first non-empty value read through DeltaYearDb.Column is
            ' taken: supplier 7, customer 9 and 10185 - 185 = 10000 pending.
            Assert.Equal("RAJ TEXTILE MILLS|MEHTA SAREE CENTRE|10000.000", String.Join("|", {"SUPPLIER", "CUSTOMER", "PENDING"}.Select(Function(c) DeltaYearDb.Column(rpt, c).First(Function(x) x <> ""))))
        Finally
            timer.Dispose()
            ' The parent's children are closed before the parent itself.
            For Each f As Form In parent.MdiChildren
                f.Close()
            Next
            parent.Close()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            ' The designed report's child rows are deleted before its master row, while the master
            ' can still be found by name.
            Exec("", "DELETE FROM defaultsas.repdsg_child WHERE rep_id IN (SELECT trnasid FROM defaultsas.repdsg_master WHERE rep_name='" & RepName & "');" &
                 "DELETE FROM defaultsas.repdsg_master WHERE rep_name='" & RepName & "'; DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A slip's agency ledger pair saved again over itself (deletesave) with an empty cheque date, which
    ''' the ledger saver cannot read: the save fails and the slip keeps the pair it had.
    ''' </summary>
    <Fact>
    Public Sub AgencyLedger_SlipSavedAgainThatFails_KeepsItsPair()
        Const Db As String = "agjobs_ledger_test"
        NewYearDatabase(Db, "table.sql")
        Exec(Db, Accounts)
        Dim boxes As New List(Of String)
        Try
            WithWindow(boxes, Sub(parent)
                                  Using conn As New MySqlConnection(ServerText & "database=" & Db)
                                      conn.Open()
                                      Dim saver As New GARRETRA.Common.DataSaver()
                                      ' The first save writes slip 5's pair with amount 500 and a
                                      ' readable cheque date, and returns True.
                                      Assert.True(saver.SaveInAgencyLedger(False, True, True, 1, 0, "", 9, 7, 1, 1001, "15/12/2026", 500, 0, "", "15/12/2026", 0, 0, 0, "", 1, "", "", 0, 0, 0, 0, 0, "", 5, conn))
                                      ' The second save, with amount 600 and an empty cheque date,
                                      ' returns False.
                                      Assert.False(saver.SaveInAgencyLedger(False, True, True, 1, 0, "", 9, 7, 1, 1001, "15/12/2026", 600, 0, "", "", 0, 0, 0, "", 1, "", "", 0, 0, 0, 0, 0, "", 5, conn))
                                  End Using
                              End Sub)
            ' Two rows of slip 5 still sum to 500, so the failed save left the earlier pair
            ' unchanged.
            Assert.Equal(2L, CLng(Exec(Db, "select count(*) from garretra_agency where slipid=5 and dramount+cramount=500")))
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
