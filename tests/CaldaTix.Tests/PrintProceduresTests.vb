' Tests the bill and voucher print paths against a scratch year database made fresh by each test.
' Data is seeded either by SQL or by running the sales form's private save methods through
' reflection. The tests then either read the print tables that GetData.GetInvoiceData fills, or
' render a small .repx layout through frmPreview and collect the texts of its page bricks. Layouts
' are written under the application's Reports folder, in the subfolder each print path looks in.
' Every test drops the database in its Finally block, so a failing assertion still leaves the
' server clean.
Imports System.Globalization
Imports System.Reflection
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The procedures of the bill and voucher prints (table.sql) through the print data class of 082
''' (GetData) and its preview (frmPreview), with bills saved the way their entry screens save
''' them, in a scratch year database loaded from table.sql. MariaDB 127.0.0.1:3310 (db.sh) and the
''' mysql client are needed; message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class PrintProceduresTests

    ''' <summary>
    ''' One database name is shared by all four tests and by nothing else in this class, so they
    ''' must not run at the same time; the Collection attribute keeps xUnit from running them in
    ''' parallel with the rest of that collection.
    ''' </summary>
    Private Const Db As String = "garretra_printprocs_t"
    ''' <summary>
    ''' Server part only; each connection appends "database=" and the scratch name so it opens
    ''' straight into the year database.
    ''' </summary>
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Writes a private instance field declared on the object's own type; a misspelled name makes
    ''' GetField return Nothing and the call fail with a NullReferenceException.
    ''' </summary>
    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Row 0 is left alone as the header row, so the row count is one more than the data rows; for
    ''' two item rows the grid ends with three rows and data in rows 1 and 2. Each row array must
    ''' hold at least as many values as there are column names.
    ''' </summary>
    Private Shared Sub FillGrid(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal cols() As String, ParamArray rows()() As Object)
        grid.Cols.Count = cols.Length
        For c As Integer = 0 To cols.Length - 1
            grid.Cols(c).Name = cols(c)
        Next
        grid.Rows.Count = rows.Length + 1
        For r As Integer = 0 To rows.Length - 1
            For c As Integer = 0 To cols.Length - 1
                grid(r + 1, c) = rows(r)(c)
            Next
        Next
    End Sub

    ''' <summary>A sales bill saved through the sales pad (050 salesfrm: SaveInBillMaster,
    ''' SaveBillTransactions, SaveBillAddLessTransactions), then its print data and preview.</summary>
    <Fact>
    Public Sub SalesBill_SavedByThePad_PrintsItsPartyItemsAddLessAndTotals()
        ' Fixes the culture so the short date typed into the date box and the numbers read back
        ' format the same on every machine.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' Account 3 is the party: its id is the first argument to SaveInBillMaster and comes
            ' back as party_id and later as the preview's _PARTY_ID.
            Masters074Tests.Exec("INSERT INTO " & Db & ".companymaster (trnasid,coname,costatetin) VALUES (1,'ACME TEXTILES','24AAACA1111A1Z5');" &
                                 "INSERT INTO " & Db & ".accountmaster (trnasid,acname,cityname,acgsttin) VALUES (3,'RAVI TRADERS','SURAT','24BBBBB2222B1Z1');")
            Dim id As Integer
            Using f As New sales.salesfrm(Nothing, Db, 1, "2079-2080", 1, 0, 0, "TRADING", False)
                ' Any message box the save routines raise is closed by the timer this returns, so
                ' the saves do not block the test thread.
                Using Masters074Tests.CloseDialogsSoon()
                    Dim misc As C1.Win.C1FlexGrid.C1FlexGrid = CType(Masters074Tests.Member(f, "flx_Misc"), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' The misc grid gets one data row of eight empty cells, and the default grid
                    ' six rows whose second column is empty except row 3, which holds 0, before
                    ' the bill master is saved.
                    FillGrid(misc, Enumerable.Repeat("", 8).ToArray(), Enumerable.Repeat(CObj(""), 8).ToArray())
                    Dim defs As C1.Win.C1FlexGrid.C1FlexGrid = CType(Masters074Tests.Member(f, "flx_Misc_Defalt"), C1.Win.C1FlexGrid.C1FlexGrid)
                    defs.Rows.Count = 6 : defs.Cols.Count = 2
                    For r As Integer = 0 To 5
                        defs(r, 1) = If(r = 3, CObj(0), "")
                    Next
                    CType(Masters074Tests.Member(f, "txt_VucherNo"), Control).Text = "7"
                    ' Typed in lower case; the print data returns it as A/0007.
                    CType(Masters074Tests.Member(f, "txt_Bill"), Control).Text = "a/0007"
                    CType(Masters074Tests.Member(f, "txt_Challan"), Control).Text = "C-7"
                    CType(Masters074Tests.Member(f, "txtmsk_Date"), Control).Text = New Date(2079, 4, 10).ToString("d")
                    ' These private fields are set directly. NET_AMOUNT 1180 is the 1000 of items
                    ' plus 90 CGST and 90 SGST, and is what BIL_NETAMT reads back.
                    SetField(f, "_mnuType", 201)
                    SetField(f, "_mnuMasterAcID", 5)
                    SetField(f, "NET_AMOUNT", 1180.0)
                    ' The returned id is the bill's key for the item rows, the add/less rows, the
                    ' invoice data and the print button.
                    id = CInt(Masters074Tests.Run(f, "SaveInBillMaster", 3, "", "", 0, 0, 0, 0))

                    ' Two items whose amounts add up to the taxable 1000 asserted later: 100 +
                    ' 900.
                    FillGrid(CType(Masters074Tests.Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid),
                             {"", "srno", "desc1", "itemcode", "per", "pcs", "qty", "rate", "amount"},
                             New Object() {"", 1, "COTTON SHIRT", 11, "M", 2, 2.5, 40, 100},
                             New Object() {"", 2, "SILK SAREE", 12, "P", 3, 9, 300, 900})
                    Dim services As RaldaDor.Services.Fetch = CType(Masters074Tests.Member(f, "Services"), RaldaDor.Services.Fetch)
                    ' SaveBillTransactions runs with SchemaDataTable filled from the btrans
                    ' schema, fetched through the form's own Services object and connection.
                    SetField(f, "SchemaDataTable", services.GetSchema("btrans", Db, CType(Masters074Tests.Member(f, "conn"), MySqlConnection)).Tables(0))
                    Assert.True(CBool(Masters074Tests.Run(f, "SaveBillTransactions", id, 0, 0, 0)))

                    ' The add/less grid as InitilizeGrd lays it out (flxALCols 0..15).
                    Dim alCols() As String = {"SrNo", "Description", "PostInAC", "RateAmount", "OnAmount", "ALAmount", "OutPut", "Remarks", "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceVal", "recpay_id"}
                    Dim colsField As FieldInfo = f.GetType.GetField("flxALCols", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Dim al As ValueType = CType(colsField.GetValue(f), ValueType) ' not Object: VB would copy the boxed value on each use
                    For i As Integer = 0 To alCols.Length - 1
                        ' Each add/less column name in the struct is set to its index in alCols,
                        ' so SrNo is 0 and recpay_id is 15.
                        al.GetType.GetField(alCols(i), BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(al, i)
                    Next
                    ' SetValue changed only the boxed copy GetValue returned; writing it back is
                    ' what puts the new column indexes into the form.
                    colsField.SetValue(f, al)
                    ' 9% of 1000 gives 90 for each tax line; together they make the GST_AMT of 180
                    ' asserted below.
                    FillGrid(CType(Masters074Tests.Member(f, "flx_AddLess"), C1.Win.C1FlexGrid.C1FlexGrid), alCols,
                             New Object() {1, "CGST", "", 9, 1000, 90, 90, "", 21, 31, "", "CGST", "", "", 0, 0},
                             New Object() {2, "SGST", "", 9, 1000, 90, 90, "", 22, 32, "", "SGST", "", "", 0, 0})
                    Assert.True(CBool(Masters074Tests.Run(f, "SaveBillAddLessTransactions", id, 0)))
                End Using

                ' The print data as the invoice layout and its add/less subreport read them.
                IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "Invoices"))
                ' A separate connection opened on the scratch database; GetInvoiceData reads
                ' through it, not through the form's connection.
                Using conn As New MySqlConnection(ServerText & "database=" & Db)
                    conn.Open()
                    Dim ds As New DataSet
                    Using Masters074Tests.CloseDialogsSoon()
                        Using g As New GetData("")
                            ' Fills the BILDATA and ALDATA tables for the saved bill. The amount
                            ' in words and the challan number are passed in and carried into the
                            ' data.
                            g.GetInvoiceData(ds, id, "ONE THOUSAND ONE HUNDRED EIGHTY ONLY", "C-7", conn)
                        End Using
                    End Using
                    Dim bil As DataTable = ds.Tables("BILDATA")
                    ' One BILDATA row per item, with the company, party and bill columns repeated
                    ' on each row.
                    Assert.Equal(2, bil.Rows.Count)
                    Dim r0 As DataRow = bil.Rows(0)
                    Assert.Equal("ACME TEXTILES", r0("CO_NAME"))
                    Assert.Equal("RAVI TRADERS", r0("PARTY_NAME"))
                    Assert.Equal("24BBBBB2222B1Z1", r0("PARTY_STIN"))
                    Assert.Equal(3, CInt(r0("party_id")))
                    Assert.Equal("A/0007", r0("BIL_NO"))
                    Assert.Equal(New Date(2079, 4, 10), CDate(r0("BIL_DATE")))
                    Assert.Equal("COTTON SHIRT", r0("DESC1"))
                    Assert.Equal("SILK SAREE", bil.Rows(1)("DESC1"))
                    Assert.Equal({2.5, 40, 100}, {CDbl(r0("QTY")), CDbl(r0("RATE")), CDbl(r0("AMOUNT"))})
                    Assert.Equal(1180.0, CDbl(r0("BIL_NETAMT")))
                    Assert.Equal(1000.0, CDbl(r0("TAXBLE_AMT")))
                    Assert.Equal(180.0, CDbl(r0("GST_AMT")))
                    Assert.Equal("ONE THOUSAND ONE HUNDRED EIGHTY ONLY", r0("BIL_AMTWORDS"))
                    ' The QR text holds the invoice number, and for each item
                    ' serial-description-pieces PCS-rate-amount; item 2 gives "2-SILK
                    ' SAREE-3PCS-300-900".
                    Assert.Contains("INV.NO:A/0007", r0("INV_QRCODE").ToString)
                    Assert.Contains("2-SILK SAREE-3PCS-300-900", r0("INV_QRCODE").ToString)
                    Dim al As DataTable = ds.Tables("ALDATA")
                    Assert.Equal({"CGST", "SGST"}, al.Rows.Cast(Of DataRow).Select(Function(x) x("AL_DESC").ToString).ToArray())
                    Assert.Equal(90.0, CDbl(al.Rows(1)("AL_AMT")))
                End Using

                ' The pad's print button: its print dialog offers the party's layout, Preview
                ' opens frmPreview with the bill laid out.
                Dim layout As New XtraReport() With {.DataMember = "BILDATA"}
                Dim detail As New DetailBand()
                For Each fld As String In {"PARTY_NAME", "DESC1", "BIL_NETAMT"}
                    Dim lbl As New XRLabel() With {.Name = "x" & fld, .SizeF = New SizeF(150, 20)}
                    lbl.DataBindings.Add("Text", Nothing, fld)
                    detail.Controls.Add(lbl)
                Next
                layout.Bands.Add(detail)
                layout.SaveLayout(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "Invoices", "INVPP.repx"))
                Masters074Tests.Exec("UPDATE " & Db & ".accountmaster SET inv_layout='INVPP.repx' WHERE trnasid=3;")
                SetField(f, "PRINTMODE", "WINDOWS")
                ' The bill box carries the saved bill id and the account box the party id for the
                ' print button.
                CType(Masters074Tests.Member(f, "txt_Bill"), Control).Tag = id
                CType(Masters074Tests.Member(f, "txt_Account"), Control).Tag = 3
                ' The print button opens its dialogs modally and blocks. This UI timer fires
                ' inside that modal loop, clicks Preview on the print dialog and closes any other
                ' modal form.
                Using t As New Timer With {.Interval = 300}
                    AddHandler t.Tick, Sub()
                                           ' OpenForms is copied to a list first, because closing
                                           ' a form inside the loop would change the collection
                                           ' being enumerated.
                                           For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If TypeOf d Is printddialogfrm Then
                                                   CType(Masters074Tests.Member(d, "btnPreview"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                                               ElseIf d.Modal Then
                                                   d.Close()
                                               End If
                                           Next
                                       End Sub
                    t.Start()
                    Masters074Tests.Run(f, "btn_Print_Click", f, EventArgs.Empty)
                End Using
                ' Single throws unless exactly one preview window is open.
                Dim preview As frmPreview = Application.OpenForms.OfType(Of frmPreview)().Single()
                Dim ctrl = DirectCast(Masters074Tests.Member(preview, "pCtrl"), DevExpress.XtraPrinting.Control.PrintControl)
                ' Texts of every brick on every rendered page; the labels render the net amount as
                ' 1180, which is the text asserted.
                Dim texts As List(Of String) = ctrl.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
                Assert.Contains("RAVI TRADERS", texts)
                Assert.Contains("SILK SAREE", texts)
                Assert.Contains("1180", texts)
                Assert.Equal(3, CInt(Masters074Tests.Member(preview, "_PARTY_ID")))
                preview.Close()
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>A payment saved as the payment window saves it (recdtrn line, its recdtrn_trans BILL
    ''' row and add/less row) printed as a voucher: frmPreview lays the add/less out as a column.</summary>
    <Fact>
    Public Sub PaymentVoucher_PrintsTheBillsItPaysWithTheirAddLessColumns()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' Slip 9 pays 1150 against bill P-11 of 1180. Its two recdtrn_trans rows are the BILL
            ' line and a DISC line tied to add/less 2 with an output of -30, so 1180 - 30 = 1150.
            Masters074Tests.Exec("USE " & Db & ";" &
                "INSERT INTO companymaster (trnasid,coname) VALUES (1,'ACME TEXTILES');" &
                "INSERT INTO accountmaster (trnasid,acname) VALUES (3,'RAVI TRADERS'),(4,'HDFC BANK');" &
                "INSERT INTO addless_master (trnasid,aldescptn) VALUES (2,'Cash Discount');" &
                "INSERT INTO billmaster (trnasid,coid,actrnasid,bill,billdate,netamount) VALUES (5,1,3,'P-11','2079-04-02',1180);" &
                "INSERT INTO recdtrn (trnasid,voucherno,mnutype,mnuactransid,actransid,companyid,slipno,transdate,amount,chq_no,chq_dt) VALUES (9,'4',401,4,3,1,'S1','2079-05-01',1150,'000123','2079-05-01');" &
                "INSERT INTO recdtrn_trans (trnasid,slipid,srno,billid,billno,typeitem,dramount,cramount) VALUES ('000000000009.001','9',1,5,'P-11','BILL',1150,1180);" &
                "INSERT INTO recdtrn_trans (trnasid,slipid,srno,billid,billno,typeitem,typeid,altransid,albehavior,dramount,aloutput) VALUES ('000000000009.002','9',1,5,'P-11','DISC',2,2,'LESS',30,-30);")
            Dim layout As New XtraReport() With {.DataMember = "RECPAYVOHER"}
            Dim detail As New DetailBand()
            ' _CASH_DISCOUNT is the column the add/less row is read back under, and -30 is its
            ' value.
            For Each fld As String In {"PARTY_NAME", "BILL_NO", "PAID_AMT", "_CASH_DISCOUNT"}
                Dim lbl As New XRLabel() With {.Name = "x" & fld, .SizeF = New SizeF(150, 20)}
                lbl.DataBindings.Add("Text", Nothing, fld)
                detail.Controls.Add(lbl)
            Next
            layout.Bands.Add(detail)
            Dim dir As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "Payment")
            IO.Directory.CreateDirectory(dir)
            ' Saved under Reports\Payment, where the voucher print looks up the file named by
            ' ReportLayout.
            layout.SaveLayout(IO.Path.Combine(dir, "PAYVHPP.repx"))
            ' The preview is shown inside an MDI parent; both the parent and the connection are
            ' disposed at the end of the block.
            Using conn As New MySqlConnection(ServerText & "database=" & Db), parent As New Form() With {.IsMdiContainer = True}
                conn.Open()
                Dim preview As New frmPreview("")
                preview.ReportLayout = "PAYVHPP.repx"
                preview.PrinterName = ""
                ' PrintPreview True shows the pages on screen instead of sending them to a
                ' printer.
                preview.PrintPreview = True
                ' The slip id whose lines are printed.
                preview.TransactionID = 9
                preview.NetAmount = 1150
                ' Print returns True once the report is built and shown.
                Assert.True(preview.Print(parent, PRINTMODEL.PAYMENTPRNT, PRINTOPTION.CASHCHEQUEVOUCHER, conn))
                Assert.Equal(3, CInt(Masters074Tests.Member(preview, "_PARTY_ID")))
                Dim ctrl = DirectCast(Masters074Tests.Member(preview, "pCtrl"), DevExpress.XtraPrinting.Control.PrintControl)
                Dim texts As List(Of String) = ctrl.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
                Assert.Contains("RAVI TRADERS", texts)
                Assert.Contains("P-11", texts)
                Assert.Contains("1150", texts)
                Assert.Contains("-30", texts)
                preview.Close()
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>An agency payment saved as the agency payment window (055) saves it: its debit and credit
    ''' lines side by side, the bill days counted to the payment date.</summary>
    <Fact>
    Public Sub AgencyPayment_PrintsDebitAndCreditSideBySide_WithTheBillDays()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' The bill line and the cheque line belong to one slip. The bill is dated one month
            ' before the payment, so its bill days come to 30.
            Masters074Tests.Exec("USE " & Db & ";" &
                "INSERT INTO accountmaster (trnasid,acname) VALUES (3,'RAVI TRADERS'),(6,'MEHTA SILK MILLS');" &
                "INSERT INTO billmaster (trnasid,coid,actrnasid,bill,billdate,netamount) VALUES (1,1,3,'AG-1','2079-04-10',1180);" &
                "INSERT INTO recdtrn_ag (trnasid,voucherno,actransid,mnuactransid,companyid,transdate,amount) VALUES (1,'7',6,3,1,'2079-05-10',1180);" &
                "INSERT INTO recdtrn_trans_ag (trnasid,slipid,srno,billid,billorchqdate,billorcheqno,typeitem,dramount,cramount,broker) VALUES " &
                "(1,1,1,1,'2079-04-10','AG-1','SELECT BILL',1180,0,'1'),(2,1,2,0,'2079-05-10','000456','CHEQUE',0,1180,'1');")
            Dim layout As New XtraReport() With {.DataMember = "AGPAYVHER"}
            Dim detail As New DetailBand()
            For Each fld As String In {"SUPPLIER_NAME", "DRBILL", "DRBDAYS", "CRBILL", "CRAMT"}
                Dim lbl As New XRLabel() With {.Name = "x" & fld, .SizeF = New SizeF(150, 20)}
                lbl.DataBindings.Add("Text", Nothing, fld)
                detail.Controls.Add(lbl)
            Next
            layout.Bands.Add(detail)
            Dim dir As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "AGPAYVH")
            IO.Directory.CreateDirectory(dir)
            ' Saved under Reports\AGPAYVH, where this print path looks for the file named by
            ' ReportLayout.
            layout.SaveLayout(IO.Path.Combine(dir, "AGPP.repx"))
            Using conn As New MySqlConnection(ServerText & "database=" & Db), parent As New Form() With {.IsMdiContainer = True}
                conn.Open()
                Dim preview As New frmPreview("")
                preview.ReportLayout = "AGPP.repx"
                preview.PrinterName = ""
                preview.PrintPreview = True
                Assert.True(preview.Print(parent, PRINTMODEL.AgainstPaymentVher, PRINTOPTION.NONE, conn, Nothing, "", 0, 1, 1))
                ' The supplier is the slip's actransid, 6, not the billed party 3.
                Assert.Equal(6, CInt(Masters074Tests.Member(preview, "_PARTY_ID")))
                Dim ctrl = DirectCast(Masters074Tests.Member(preview, "pCtrl"), DevExpress.XtraPrinting.Control.PrintControl)
                Dim texts As List(Of String) = ctrl.PrintingSystem.Pages.Cast(Of DevExpress.XtraPrinting.Page)().SelectMany(Function(p) p.Bricks).Select(Function(b) b.Text).ToList()
                ' The supplier name appears only once because the debit and the credit lines are
                ' printed side by side on one row.
                Assert.Equal(1, texts.FindAll(Function(t) t = "MEHTA SILK MILLS").Count)
                Assert.Contains("AG-1", texts)
                Assert.Contains("30", texts)
                Assert.Contains("000456", texts)
                Assert.Contains("1180", texts)
                preview.Close()
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>A sales bill whose items carry their metre lines (btransub) as the bill pads save them:
    ''' the invoice data shows each item's metres, one line alone or several joined by "+".</summary>
    <Fact>
    Public Sub SalesBill_ItemsWithOneOrMoreMetreLines_PrintTheirMetres()
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Masters074Tests.NewYearDatabase(Db)
        Try
            ' Item 1 has one metre line of 10. Item 2 has two lines, 4 and 6, whose sum matches
            ' its qty of 10; itmsrno links each line to the item's srno.
            Masters074Tests.Exec("USE " & Db & ";" &
                "INSERT INTO companymaster (trnasid,coname) VALUES (1,'ACME TEXTILES');" &
                "INSERT INTO accountmaster (trnasid,acname) VALUES (3,'RAVI TRADERS');" &
                "INSERT INTO billmaster (trnasid,coid,companyid,menutype,actrnasid,bill,billdate,netamount) VALUES (1,1,1,201,3,'7','2079-04-10',1600);" &
                "INSERT INTO btrans (trnasid,billtransid,srno,desc1,itemcode,pcs,qty,rate,amount) VALUES (1,1,1,'COTTON SHIRT',11,1,10,60,600),(2,1,2,'SILK SAREE',12,2,10,100,1000);" &
                "INSERT INTO btransub (billid,itmsrno,srno,pcs,qty) VALUES (1,'1',1,1,10),(1,'2',1,1,4),(1,'2',2,1,6);")
            Using conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "Invoices"))
                Dim ds As New DataSet
                Using Masters074Tests.CloseDialogsSoon()
                    Using g As New GetData("")
                        ' No challan number is passed here; only the metre column is checked.
                        g.GetInvoiceData(ds, 1, "SIXTEEN HUNDRED ONLY", "", conn)
                    End Using
                End Using
                Dim bil As DataTable = ds.Tables("BILDATA")
                ' Each item's metre lines are formatted to three decimals and joined by "+" in
                ' serial order.
                Assert.Equal({"10.000", "4.000+6.000"}, bil.Rows.Cast(Of DataRow).Select(Function(r) r("ISUB_MTRS_DETAILS").ToString).ToArray())
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
