Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' An agency user's journey in a scratch year database made from table.sql (MariaDB 127.0.0.1:3310,
''' db.sh): a bill entered in the agency purchase short entry (057) comes back with its figures in
''' the agency reports (083), and its payment (055) clears both accounts in the agency ledger (004)
''' and shows in the payment list (083).
''' </summary>
Public Class AgencyJourneyTests

    Private Const Db As String = "garretra_agjourney_20932094"

    ''' <summary>
    ''' Opens the company's year with a mill (21) and a customer (31), saves bill B-1 of the mill to
    ''' the customer through the short entry (gross 1000, RD 50, GST 47.5, net 997.5, 4 pieces),
    ''' runs the check and drops the database. Modal boxes are closed by a timer.
    ''' </summary>
    Private Shared Sub WithBill(ByVal check As Action(Of Form))
        NewYearDatabase(Db)
        Exec(Db, "INSERT INTO companymaster (TrnasID,CoName,CoShtName,CoAYear,decimals,fromdt,todate) VALUES (1,'JOURNEY AGENCIES','JA','2093-2094','2','2093-04-01','2094-03-31');" &
             "INSERT INTO accountmaster (TrnasID,AcName,AcCode) VALUES (21,'MILL ONE','M1'),(31,'CUSTOMER ONE','C1');")
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
            closer.Start()
            parent.Show()
            Using f As New GARRETRA.Agency.xtraPurchase(Db)
                SetField(f, "_COMPANYID", 1) : SetField(f, "_USERID", 2) : SetField(f, "_MENUTYPE", 10001) : SetField(f, "_ACYEAR", "2093-2094")
                Run(f, "InitializeGrid")
                Dim grid As C1FlexGrid = CType(Member(f, "flxEntry"), C1FlexGrid)
                Dim c As Object = Member(f, "flxcols")
                Dim col = Function(n As String) CInt(Member(c, n))
                grid.Rows.Count = 2 : grid.Row = 1
                grid(1, col("custid")) = 31 : grid(1, col("cust")) = "CUSTOMER ONE"
                grid(1, col("suppid")) = 21 : grid(1, col("supp")) = "MILL ONE"
                grid(1, col("comid")) = 1 : grid(1, col("com")) = "JOURNEY AGENCIES"
                grid(1, col("vhno")) = 1 : grid(1, col("bill")) = "B-1" : grid(1, col("bdt")) = "15/05/2093" : grid(1, col("lrdt")) = "16/05/2093"
                grid(1, col("gamt")) = 1000 : grid(1, col("rddisc")) = 50 : grid(1, col("gst")) = 47.5 : grid(1, col("amt")) = 997.5 : grid(1, col("pcs")) = 4
                Assert.True(CBool(Run(f, "SaveData")))
            End Using
            check(parent)
        Finally
            closer.Dispose()
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.MdiParent Is parent Then f.Close()
            Next
            parent.Close()
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("", "DROP DATABASE IF EXISTS " & Db)
            ' The report windows keep their last filters in a file per database, tag and user.
            Dim saved As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports", "WinRepCtrl")
            If IO.Directory.Exists(saved) Then
                For Each fl As String In IO.Directory.GetFiles(saved, Db & "_*")
                    IO.File.Delete(fl)
                Next
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens an agency report window of 083 as its menu entry does, previews the year and returns
    ''' the first row of the data the preview's report is bound to (Nothing when none).
    ''' </summary>
    Private Shared Function PreviewRow(ByVal parent As Form, ByVal report As Type, ByVal tag As Integer) As DataRow
        Dim f As Form = CType(Activator.CreateInstance(report, Db), Form)
        report.GetMethod("xShow").Invoke(f, {parent, 1, 2, tag, "", ""})
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        For Each n As String In {"TXT_DT_FROM", "TXT_COMM_DT_FROM"}
            If report.GetProperty(n, flags) IsNot Nothing Then CType(Member(f, n), Control).Text = "01/04/2093"
        Next
        For Each n As String In {"TXT_DT_TO", "TXT_COMM_DT_TO"}
            If report.GetProperty(n, flags) IsNot Nothing Then CType(Member(f, n), Control).Text = "31/03/2094"
        Next
        Run(f, "BTN_PREVIEW_Click", Nothing, EventArgs.Empty)
        Dim rep As Object = Member(Member(f, "SASPREVIEW"), "_XtraReport")
        f.Close()
        If rep Is Nothing Then Return Nothing
        Dim ds As DataSet = CType(Member(rep, "DataSource"), DataSet)
        Return ds.Tables(0).Rows(0)
    End Function

    <Fact>
    Public Sub ShortEntryBill_ComesBackInDealingOutstandingAndTotalTransactions()
        WithBill(Sub(parent)
                     Dim dealing As DataRow = PreviewRow(parent, GetType(GARRETRA.Printing.xtraAGDealing), -91)
                     Assert.Equal("MILL ONE|CUSTOMER ONE|1|4|1000|997.5", String.Join("|", {dealing("SUPP_NAME"), dealing("CUST_NAME"), dealing("BILLS"), dealing("PCS"), dealing("GROS_AMT"), dealing("NETAMT")}))
                     Dim pending As DataRow = PreviewRow(parent, GetType(GARRETRA.Printing.xtraAGOutStandingList), -92)
                     Assert.Equal("B-1|997.5|997.5", String.Join("|", {pending("BILNO"), pending("NETAMT"), pending("BALANCE")}))
                     Dim total As DataRow = PreviewRow(parent, GetType(GARRETRA.Printing.xtraAGTotalTrans), -93)
                     Assert.Equal("B-1|1000|950|997.5", String.Join("|", {total("BILNO"), total("GROS_AMT"), total("TAXABLE_AMT"), total("NETAMT")}))
                 End Sub)
    End Sub

    ''' <summary>
    ''' The built-in check list (083 xtraAGCheckList, opened without a layout file as its "New Check
    ''' List" entry does) is headed CHECK LIST and lists the payment voucher's bill and DD lines.
    ''' </summary>
    <Fact>
    Public Sub CheckList_IsHeadedCheckList_AndListsTheVouchersLines()
        WithBill(Sub(parent)
                     Exec(Db, "INSERT INTO recdtrn_ag (TrnasID,VoucherNo,mnuType,TransDate,CreatedOn,AcTransID,mnuAcTransID,CompanyID) VALUES (1,1,3002,'2093-05-20','2093-05-20',21,31,1);" &
                          "INSERT INTO recdtrn_trans_ag (TrnasID,SlipID,SrNo,BillID,BillNo,BillOrCheqNo,BillOrChqDate,TypeID,DrAmount,CrAmount) VALUES (1,1,1,1,'B-1','B-1','2093-05-15',0,997.5,0),(2,1,2,1,'B-1','D1','2093-05-20',-1,0,997.5);")
                     Dim f As New GARRETRA.Printing.xtraAGCheckList(Db)
                     f.xShow(parent, 1, 2, -95, "", "")
                     CType(Member(f, "TXT_DT_FROM"), Control).Text = "01/04/2093"
                     CType(Member(f, "TXT_DT_TO"), Control).Text = "31/03/2094"
                     Run(f, "BTN_PREVIEW_Click", Nothing, EventArgs.Empty)
                     Dim data As DataTable = CType(Member(Member(Member(f, "SASPREVIEW"), "_XtraReport"), "DataSource"), DataSet).Tables(0)
                     f.Close()
                     Assert.Equal({"CHECK LIST|BILL|B-1|997.5|0", "CHECK LIST|PAYMENT|D1|0|997.5"},
                                  data.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", {r("REP_TITLE"), r("LINE_TYPE"), r("BILL_CHQ_NO"), r("DR_AMT"), r("CR_AMT")})).ToArray)
                 End Sub)
    End Sub

    ''' <summary>
    ''' The bill paid in full by DD D1 on the payment window (055 xtraagpay, typed as the user does:
    ''' SELECT BILL B-1, then a PAYMENT row of 997.5): the payment is saved, the mill's ledger runs
    ''' Cr 997.50 then Dr 997.50 to a nil balance, and the payment list shows the voucher.
    ''' </summary>
    <Fact>
    Public Sub PaymentOfTheBill_ClearsTheMillsLedger_AndShowsInThePaymentList()
        WithBill(Sub(parent)
                     Dim pay As New GARRETRA.Agency.xtraagpay(Db)
                     pay.xShow(parent, GARRETRA.Common.Enumerations.TransactionType.AG_Payment, "2093-2094", 2, False, 1)
                     CType(Member(pay, "TXT_CUSTOMER"), Control).Tag = 31
                     CType(Member(pay, "TXT_SUPPLIER"), Control).Tag = 21
                     CType(Member(pay, "TXT_DATE"), Control).Text = "20/05/2093"
                     Dim grid As C1FlexGrid = CType(Member(pay, "flx_entry"), C1FlexGrid)
                     Dim fc As Object = Member(pay, "fcolent")
                     Dim edit = Sub(r As Integer, n As String, v As Object)
                                    If grid.Rows.Count <= r Then grid.Rows.Count = r + 1
                                    grid(r, CInt(Member(fc, n))) = v
                                    Run(pay, "flx_entry_AfterEdit", grid, New RowColEventArgs(r, CInt(Member(fc, n))))
                                End Sub
                     edit(1, "type", "SELECT BILL") : edit(1, "bchq", "B-1")
                     edit(2, "type", "PAYMENT") : edit(2, "bchq", "D1") : edit(2, "amt", 997.5)
                     Run(pay, "btn_save_Click", Nothing, EventArgs.Empty)
                     pay.Close()
                     Assert.Equal(1, Rows(Db, "SELECT * FROM recdtrn_ag").Rows.Count)

                     Using lf As New GARRETRA.Agency.xtraLedger(Db)
                         SetField(lf, "_COMPANYID", 1)
                         SetField(lf, "_REPX_PATH", IO.Path.Combine(IO.Path.GetTempPath(), "agjourney_ledger"))
                         Run(lf, "SetCtrls")
                         Run(lf, "InitializeGrd")
                         CType(Member(lf, "TXT_ACCOUNT"), Control).Tag = 21
                         CType(Member(lf, "CMB_GRP_ON"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                         Assert.True(CBool(Run(lf, "LoadLedger", False)))
                         Dim lg As C1FlexGrid = CType(Member(lf, "flxLedger"), C1FlexGrid)
                         Dim lines As New List(Of String)
                         For r As Integer = 1 To lg.Rows.Count - 1
                             If lg.GetDataDisplay(r, "TYPES") = "DETAIL" Then lines.Add(lg.GetDataDisplay(r, "DRAMT") & "/" & lg.GetDataDisplay(r, "CRAMT"))
                         Next
                         Assert.Equal({"0.00/997.50", "997.50/0.00"}, lines.ToArray)
                         Assert.Equal("0.00", CType(Member(lf, "flxTotal"), C1FlexGrid).GetDataDisplay(0, "BALANCE"))
                     End Using

                     Dim paid As DataRow = PreviewRow(parent, GetType(GARRETRA.Printing.xtraAGPaymentList), -94)
                     Assert.Equal("B-1|997.5|997.5|D1", String.Join("|", {paid("BILLS"), paid("BILL_AMT"), paid("PAYMENT"), paid("CHQ_NOS")}))
                 End Sub)
    End Sub

    ''' <summary>
    ''' The same payment typed again on the window (SELECT BILL B-1, PAYMENT D1 of 997.5), the DD
    ''' figures brought forward with each save (AdvPost_MTCDA 1), the DD 10000 with 3000 adjusted
    ''' before: a first save with the DD date left blank fails and saves nothing, and the save once the
    ''' date is typed stores the voucher with 3997.5 adjusted and 6002.5 left, not the payment twice
    ''' nor the figures of an edit.
    ''' </summary>
    <Fact>
    Public Sub PaymentSavedAgainAfterAFailedSave_AddsThePaymentToTheDDOnce()
        Exec("defaultsas", "INSERT INTO config (coid,tagid,tagname,tagvalue,module) VALUES (0," & CInt(GARRETRA.Common.Enumerations.ConfigTags.AdvPost_MTCDA) & ",'AdvPost_MTCDA','1','AgencyJourneyTests');")
        Try
            WithBill(Sub(parent)
                         Dim pay As GARRETRA.Agency.xtraagpay = TypedPayment(parent)
                         CType(Member(pay, "TXT_DD_AMT"), Control).Text = "10000"
                         CType(Member(pay, "TXT_DD_ADJ_AMT"), Control).Text = "3000"
                         CType(Member(pay, "TXT_DD_BAL"), Control).Text = "7000"
                         Dim ddDate As Control = CType(Member(pay, "TXT_DD_DATE"), Control)
                         ddDate.Text = ""
                         Run(pay, "btn_save_Click", Nothing, EventArgs.Empty)
                         Assert.Equal(0, Rows(Db, "SELECT * FROM recdtrn_ag").Rows.Count)
                         ddDate.Text = "20/05/2093"
                         Run(pay, "btn_save_Click", Nothing, EventArgs.Empty)
                         pay.Close()
                         Dim saved As DataTable = Rows(Db, "SELECT DDADJAMT,DDBALAMT FROM recdtrn_ag")
                         Assert.Equal(1, saved.Rows.Count)
                         Assert.Equal("3997.500|6002.500", saved.Rows(0)(0).ToString & "|" & saved.Rows(0)(1).ToString)
                     End Sub)
        Finally
            Exec("defaultsas", "DELETE FROM config WHERE module='AgencyJourneyTests';")
        End Try
    End Sub

    ''' <summary>
    ''' The saved payment opened again and saved with its DD date left blank: the save fails, and the
    ''' voucher stays as it was, its header and both lines; saved once the date is typed, it is
    ''' still the one voucher with its two lines.
    ''' </summary>
    <Fact>
    Public Sub SavedPaymentEditedWithABlankDDDate_KeepsTheVoucher()
        WithBill(Sub(parent)
                     Dim pay As GARRETRA.Agency.xtraagpay = TypedPayment(parent)
                     Run(pay, "btn_save_Click", Nothing, EventArgs.Empty)
                     Dim id As Integer = CInt(Rows(Db, "SELECT TrnasID FROM recdtrn_ag").Rows(0)(0))
                     Assert.True(CBool(Run(pay, "LoadVoucher", id, False)))
                     Dim ddDate As Control = CType(Member(pay, "TXT_DD_DATE"), Control)
                     ddDate.Text = ""
                     Run(pay, "btn_save_Click", Nothing, EventArgs.Empty)
                     Assert.Equal(1, Rows(Db, "SELECT * FROM recdtrn_ag").Rows.Count)
                     Assert.Equal(2, Rows(Db, "SELECT * FROM recdtrn_trans_ag WHERE SlipID=" & id).Rows.Count)
                     ddDate.Text = "20/05/2093"
                     Run(pay, "btn_save_Click", Nothing, EventArgs.Empty)
                     pay.Close()
                     Assert.Equal(id.ToString, String.Join(",", Rows(Db, "SELECT TrnasID FROM recdtrn_ag").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)))
                     Assert.Equal(2, Rows(Db, "SELECT * FROM recdtrn_trans_ag WHERE SlipID=" & id).Rows.Count)
                 End Sub)
    End Sub

    ''' <summary>
    ''' The payment window opened from its menu with bill B-1 of the mill to the customer and a
    ''' PAYMENT D1 of 997.5 typed as the user does, not saved yet.
    ''' </summary>
    Private Shared Function TypedPayment(ByVal parent As Form) As GARRETRA.Agency.xtraagpay
        Dim pay As New GARRETRA.Agency.xtraagpay(Db)
        pay.xShow(parent, GARRETRA.Common.Enumerations.TransactionType.AG_Payment, "2093-2094", 2, False, 1)
        CType(Member(pay, "TXT_CUSTOMER"), Control).Tag = 31
        CType(Member(pay, "TXT_SUPPLIER"), Control).Tag = 21
        CType(Member(pay, "TXT_DATE"), Control).Text = "20/05/2093"
        Dim grid As C1FlexGrid = CType(Member(pay, "flx_entry"), C1FlexGrid)
        Dim fc As Object = Member(pay, "fcolent")
        Dim edit = Sub(r As Integer, n As String, v As Object)
                       If grid.Rows.Count <= r Then grid.Rows.Count = r + 1
                       grid(r, CInt(Member(fc, n))) = v
                       Run(pay, "flx_entry_AfterEdit", grid, New RowColEventArgs(r, CInt(Member(fc, n))))
                   End Sub
        edit(1, "type", "SELECT BILL") : edit(1, "bchq", "B-1")
        edit(2, "type", "PAYMENT") : edit(2, "bchq", "D1") : edit(2, "amt", 997.5)
        Return pay
    End Function

End Class
