' Builds challans, orders, payment and receipt vouchers and bank slips as DevExpress reports, then
' previews or prints them. Each Print method takes the same path: a GetData object fills a
' DataSet, a saved layout is loaded from a subfolder of the application's Reports directory when
' _LAYOUT is set (otherwise bands are generated from the data), the data is bound, pCtrl takes the
' report's PrintingSystem, and the document is created. After that, the form is either shown as an
' MDI child of the given parent or sent to PrintDocument. Form state such as _ID, _NetAmount,
' _LAYOUT, _PrinterName and _SHOWPREVIEW must be set before a Print method is called. Cash and
' cheque vouchers also pass through FinalizeRecPayVoucher, which adjusts underscore-prefixed
' amount columns with each bill's add/less entries through GetBillDirectAddedAddLess.
Partial Public Class frmPreview
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' These fields hold one report instance per document kind. Each Print method creates a new
    ''' instance, so the field always refers to the report from the latest call of that kind, which
    ''' pCtrl keeps previewing after the method returns.
    ''' </summary>
    Private _SaleChaln As Salechaln
    Private _Payment As Payment
    Private _bankslip As bankslip
    Private _recvoucher As recvoucher
    Private _payvoucher As payvoucher
    Private _PAYVHWITHPART As PAYVHWITHPART
    Private _RECVHWITHPART As RECVHWITHPART
    Private _JobChallan As JobChallan
    Private _JobInwardChallan As JobInwardChallan
    ''' <summary>
    ''' Used only by the payment bank slip branch of PrintPayment.
    ''' </summary>
    Private _RBIAdapter As repRBIAdapter

    ''' <summary>
    ''' Prints the job challan for _ID. The amount in words is passed to the data query and also
    ''' written into the report's xRupees label, and the report caption comes from _InvoiceCaption.
    ''' </summary>
    Private Function PrintJobChallan(ByVal Parant As Form, ByVal ItemTable As String, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        PrintJobChallan = False
        Dim dSet As New DataSet
        Dim ObjData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _JobChallan = New JobChallan
            ' The words are computed here for the data call and again below for the label, from
            ' the same _NetAmount.
            ObjData.GetJobChallanData(dSet, _ID, _comon.RupeesToWords(Me._NetAmount), ItemTable, pCONN)
            ' A non-empty _LAYOUT is a file name under Reports\JobChalan. Without one, BillBands
            ' builds the report layout from the first table's columns.
            If Me._LAYOUT.Trim.Length > 0 Then _JobChallan.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\JobChalan\" & Me._LAYOUT) Else BillBands(_JobChallan, dSet.Tables(0), "")
            ' A zero amount leaves the words label blank instead of printing words for zero.
            If Me._NetAmount = 0 Then
                _JobChallan.xRupees.Text = ""
            Else
                _JobChallan.xRupees.Text = _comon.RupeesToWords(Me._NetAmount)
            End If
            _JobChallan.xInvType.Text = Me._InvoiceCaption
            If Me._PrinterName.Trim.Length > 0 Then _JobChallan.PrinterName = Me._PrinterName
            _JobChallan.DataSource = dSet
            ' pCtrl must point at the report's PrintingSystem before CreateDocument, so the
            ' preview shows this document.
            pCtrl.PrintingSystem = _JobChallan.PrintingSystem
            _JobChallan.CreateDocument(True)
            ' True is set once the document exists. If Show or PrintDocument throws, the Catch
            ' still turns the result back to False.
            PrintJobChallan = True
            If Me._SHOWPREVIEW Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_JobChallan)
            End If
        Catch ex As Exception
            PrintJobChallan = False
            MessageBox.Show("[PrintJobChallan]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dSet.Dispose()
            ObjData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as PrintJobChallan, but it takes layouts from Reports\JobInwChalan and sets no
    ''' words label or caption on the report.
    ''' </summary>
    Private Function PrintJobInwardChallan(ByVal Parant As Form, ByVal ItemTable As String, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        PrintJobInwardChallan = False
        Dim dSet As New DataSet
        Dim ObjData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _JobInwardChallan = New JobInwardChallan
            ObjData.GetJobInwardChallanData(dSet, _ID, _comon.RupeesToWords(Me._NetAmount), ItemTable, pCONN)
            If Me._LAYOUT.Trim.Length > 0 Then _JobInwardChallan.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\JobInwChalan\" & Me._LAYOUT) Else BillBands(_JobInwardChallan, dSet.Tables(0), "")
            If Me._PrinterName.Trim.Length > 0 Then _JobInwardChallan.PrinterName = Me._PrinterName
            _JobInwardChallan.DataSource = dSet
            pCtrl.PrintingSystem = _JobInwardChallan.PrintingSystem
            _JobInwardChallan.CreateDocument(True)
            PrintJobInwardChallan = True
            If Me._SHOWPREVIEW Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_JobInwardChallan)
            End If
        Catch ex As Exception
            PrintJobInwardChallan = False
            MessageBox.Show("[PrintJobInwardChallan]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dSet.Dispose()
            ObjData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' One report class serves three print models. _PRINT_MODEL picks the caption and the layout
    ''' folder; for example ORDERS with _LAYOUT "A.repx" loads Reports\Orders\A.repx with caption
    ''' "SALE ORDER". A sub-report bound to the same data is attached before the main document is
    ''' built.
    ''' </summary>
    Private Function PrintSaleChallan(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        PrintSaleChallan = False
        Dim dSet As New DataSet
        Dim ObjData As New GetData(_dbPrefix)
        ' The words are computed once, outside the Try, and reused for both the data query and the
        ' label.
        Dim RupeesToWord As String = _comon.RupeesToWords(Me._NetAmount)
        Try
            Cursor.Current = Cursors.WaitCursor
            _SaleChaln = New Salechaln
            _SubReport = New subAddLess
            ' _PRINT_MODEL is also passed to the data fetch, so the query can depend on the model.
            ObjData.GetSaleChallanData(dSet, _ID, RupeesToWord, pCONN, Me._PRINT_MODEL)
            ' A model other than the three listed sets no caption and loads no layout even when
            ' _LAYOUT is set. The bands fallback below still only runs when _LAYOUT is empty.
            Select Case Me._PRINT_MODEL
                Case GARRETRA.Common.Enumerations.PRINTMODEL.CHALLAN
                    _SaleChaln.xInvType.Text = "CHALLAN"
                    If Me._LAYOUT.Trim.Length > 0 Then _SaleChaln.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Salechln\" & Me._LAYOUT)
                Case GARRETRA.Common.Enumerations.PRINTMODEL.ORDERS
                    _SaleChaln.xInvType.Text = "SALE ORDER"
                    If Me._LAYOUT.Trim.Length > 0 Then _SaleChaln.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Orders\" & Me._LAYOUT)
                Case GARRETRA.Common.Enumerations.PRINTMODEL.PORDERS
                    _SaleChaln.xInvType.Text = "PURCHASE ORDER"
                    If Me._LAYOUT.Trim.Length > 0 Then _SaleChaln.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\POrders\" & Me._LAYOUT)
            End Select
            If Me._LAYOUT.Trim.Length = 0 Then BillBands(_SaleChaln, dSet.Tables(0), "")
            ' The party comes from the first data row. When the query returns no rows, _PARTY_ID
            ' keeps its previous value.
            If dSet.Tables(0).Rows.Count > 0 Then
                Me._PARTY_ID = dSet.Tables(0).Rows(0)("party_id")
            End If
            ' An empty bar code hides the bar-code control rather than printing an empty code.
            If Me._barCode.Trim.Length = 0 Then
                _SaleChaln.xBarCode.Visible = False
            Else
                _SaleChaln.xBarCode.Text = Me._barCode
            End If
            If Me._NetAmount = 0 Then
                _SaleChaln.xRupees.Text = ""
            Else
                _SaleChaln.xRupees.Text = RupeesToWord
            End If
            If Me._PrinterName.Trim.Length > 0 Then _SaleChaln.PrinterName = Me._PrinterName
            _SaleChaln.DataSource = dSet
            _SubReport.DataSource = dSet
            ' The sub-report shares the main DataSet and is placed into XrSubreport1.
            _SaleChaln.XrSubreport1.ReportSource = _SubReport
            pCtrl.PrintingSystem = _SaleChaln.PrintingSystem
            ' The sub-report document is created before the main one that embeds it.
            _SubReport.CreateDocument(True)
            _SaleChaln.CreateDocument(True)
            PrintSaleChallan = True
            If Me._SHOWPREVIEW Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_SaleChaln)
            End If
        Catch ex As Exception
            PrintSaleChallan = False
            MessageBox.Show("[PrintSaleChallan]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dSet.Dispose()
            ObjData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Prints one of three payment documents chosen by pOptionIdx. The cheque voucher and the
    ''' cash/cheque voucher are keyed by _ID; the bank slip is keyed by SlipNo, _COMPANYID and
    ''' pMenuType. Any other option value skips all three branches and returns False.
    ''' </summary>
    Private Function PrintPayment(ByVal Parant As Form, ByVal SlipNo As String, ByVal pMenuType As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pOptionIdx As GARRETRA.Common.Enumerations.PRINTOPTION) As Boolean
        PrintPayment = False
        Dim dSet As New DataSet
        Dim ObjData As New GetData(_dbPrefix)
        Dim Chequestr As String = ""
        Try
            Cursor.Current = Cursors.WaitCursor
            ' _PARTY_ID is reset here, so only the cash/cheque branch leaves a party id behind
            ' when its data has rows.
            Me._PARTY_ID = 0
            If pOptionIdx = GARRETRA.Common.Enumerations.PRINTOPTION.PAYMENTVOUCHER Then
                _Payment = New Payment
                ' Labels are blanked before a layout may be loaded over them.
                _Payment.xRupees.Text = " "
                _Payment.xInvType.Text = " "
                ' Words are only produced for a positive amount. Zero or a negative amount passes
                ' an empty string to GetChequeData.
                If Me._NetAmount > 0 Then
                    Chequestr = _comon.RupeesToWords(Me._NetAmount)
                End If
                ObjData.GetChequeData(dSet, _ID, pCONN, Chequestr)
                If Me._LAYOUT.Trim.Length > 0 Then _Payment.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Payment\" & Me._LAYOUT)
                If Me._barCode.Trim.Length = 0 Then
                    _Payment.xBarCode.Visible = False
                Else
                    _Payment.xBarCode.Text = Me._barCode
                End If
                If Me._PrinterName.Trim.Length > 0 Then _Payment.PrinterName = Me._PrinterName
                _Payment.DataSource = dSet
                pCtrl.PrintingSystem = _Payment.PrintingSystem
                ' The words label is hidden after binding, so any words in the printed document
                ' come from the bound data, not from this label.
                _Payment.xRupees.Visible = False
                _Payment.CreateDocument(True)
                PrintPayment = True
                If Me._SHOWPREVIEW Then
                    Me.MdiParent = Parant
                    Me.Show()
                Else
                    PrintDocument(_Payment)
                End If
            ElseIf pOptionIdx = GARRETRA.Common.Enumerations.PRINTOPTION.CASHCHEQUEVOUCHER Then
                _payvoucher = New payvoucher
                Dim pathfile As String = ""
                ' pathfile starts empty and is then used as the folder prefix for Voucher.xml, so
                ' this call is expected to supply it.
                ObjData.GetReceiptPaymentVoucherData(dSet, _ID, pCONN, pathfile)
                ' This named DataSet is replaced by FinalizeRecPayVoucher's result a few lines
                ' below.
                Dim RecPayvhDset As New DataSet("RECPAYVOHER")
                If dSet.Tables(0).Rows.Count > 0 Then
                    Me._PARTY_ID = dSet.Tables(0).Rows(0)("party_id")
                    ' The connection is kept on the form only when the voucher has data.
                    Me._MySqlConn = pCONN
                End If
                If Me._LAYOUT.Trim.Length > 0 Then _payvoucher.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Payment\" & Me._LAYOUT)
                If Me._PrinterName.Trim.Length > 0 Then _payvoucher.PrinterName = Me._PrinterName
                ' The horizontal voucher table from SetHorizVoucher (called with False) is passed
                ' through FinalizeRecPayVoucher, so add/less columns carry the bill-level
                ' adjustments before printing.
                RecPayvhDset = FinalizeRecPayVoucher(_comon.SetHorizVoucher(dSet.Tables(0), pCONN, False), pCONN)
                ' Bands are generated from the finalized table, so they match its columns,
                ' including the underscore-prefixed amount columns.
                If Me._LAYOUT.Trim.Length = 0 Then VoucherBands(_payvoucher, RecPayvhDset.Tables(0))
                ' The finalized data and its schema go to pathfile followed by
                ' Payment\Voucher.xml, so pathfile must end with a path separator. A later voucher
                ' overwrites the same file.
                RecPayvhDset.WriteXml(pathfile & "Payment\Voucher.xml", XmlWriteMode.WriteSchema)
                _payvoucher.DataSource = RecPayvhDset
                pCtrl.PrintingSystem = _payvoucher.PrintingSystem
                _payvoucher.CreateDocument(True)
                ' Only this branch records the report in _xtraReportMail.
                Me._xtraReportMail = _payvoucher
                PrintPayment = True
                If Me._SHOWPREVIEW Then
                    Me.MdiParent = Parant
                    Me.Show()
                Else
                    PrintDocument(_payvoucher)
                End If
            ElseIf pOptionIdx = GARRETRA.Common.Enumerations.PRINTOPTION.PAYMENTBANKSLIP Then
                _RBIAdapter = New repRBIAdapter
                ' The bank slip is fetched by slip number, company and menu type, not by _ID.
                ObjData.GetPaymentBankSlipData(dSet, SlipNo, _COMPANYID, pMenuType, pCONN)
                ' Without a layout, ReportBands.AddVoucherBands builds the report from three
                ' column-name lists. Entries with a bar, such as PAY_DATE|DATE {0:dd/MM/yyyy} or
                ' PAY_AMOUNT|0.00, pair a column with a .NET format string.
                If Me._LAYOUT.Trim.Length > 0 Then _RBIAdapter.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Payment\" & Me._LAYOUT) Else GARRETRA.Printer.ReportBands.AddVoucherBands(_RBIAdapter, dSet.Tables(0), {"CO_NAME", "SLIPNO|SLIP NO. {0}", "PAY_DATE|DATE {0:dd/MM/yyyy}", "DEBIT_BANK", "DEBIT_ACNO"}, {"VH_NO", "BENE_NAME", "BENE_ACNO", "BENE_IFSC", "BENE_BANK", "PAY_MODE", "PAY_AMOUNT|0.00"}, {"PAY_AMOUNT"})
                If Me._PrinterName.Trim.Length > 0 Then _RBIAdapter.PrinterName = Me._PrinterName
                _RBIAdapter.DataSource = dSet
                pCtrl.PrintingSystem = _RBIAdapter.PrintingSystem
                ' CreateDocument is called here without the True argument that the other branches
                ' pass.
                _RBIAdapter.CreateDocument()
                If Me._SHOWPREVIEW Then
                    Me.MdiParent = Parant
                    Me.Show()
                Else
                    PrintDocument(_RBIAdapter)
                End If
            End If
        Catch ex As Exception
            PrintPayment = False
            MessageBox.Show("[PrintPayment]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dSet.Dispose()
            ObjData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Prints a payment voucher with part details. Unlike the cash/cheque voucher, the table from
    ''' the two-argument SetHorizVoucher goes straight to the report without FinalizeRecPayVoucher,
    ''' so add/less columns are not adjusted against the bill.
    ''' </summary>
    Private Function PrintPaymentWithPart(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        PrintPaymentWithPart = False
        Dim dSet As New DataSet
        Dim ObjData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _PAYVHWITHPART = New PAYVHWITHPART
            Dim pathfile As String = ""
            ObjData.GetReceiptPaymentWithPartVoucherData(dSet, _ID, pCONN, pathfile)
            Dim RecPayvhDset As New DataSet("RECPAYVHWPART")
            If Me._LAYOUT.Trim.Length > 0 Then _PAYVHWITHPART.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Payment\" & Me._LAYOUT)
            If Me._PrinterName.Trim.Length > 0 Then _PAYVHWITHPART.PrinterName = Me._PrinterName
            ' This replaces the empty RECPAYVHWPART DataSet created just above.
            RecPayvhDset = _comon.SetHorizVoucher(dSet.Tables(0), pCONN)
            If Me._LAYOUT.Trim.Length = 0 Then VoucherBands(_PAYVHWITHPART, RecPayvhDset.Tables(0))
            ' Writes to the same Payment\Voucher.xml path as the cash/cheque payment voucher, so
            ' whichever prints last leaves its data there.
            RecPayvhDset.WriteXml(pathfile & "Payment\Voucher.xml", XmlWriteMode.WriteSchema)
            _PAYVHWITHPART.DataSource = RecPayvhDset
            pCtrl.PrintingSystem = _PAYVHWITHPART.PrintingSystem
            _PAYVHWITHPART.CreateDocument(True)
            PrintPaymentWithPart = True
            If Me._SHOWPREVIEW Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_PAYVHWITHPART)
            End If
        Catch ex As Exception
            PrintPaymentWithPart = False
            MessageBox.Show("[PrintPaymentWithPart]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dSet.Dispose()
            ObjData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Receipt counterpart of PrintPaymentWithPart. It uses the same data call and transformation,
    ''' but takes layouts from Reports\Receipts and writes Voucher.xml under Receipts.
    ''' </summary>
    Private Function PrintReceiptWithPart(ByVal Parant As Form, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        PrintReceiptWithPart = False
        Dim dSet As New DataSet
        Dim ObjData As New GetData(_dbPrefix)
        Try
            Cursor.Current = Cursors.WaitCursor
            _RECVHWITHPART = New RECVHWITHPART
            Dim pathfile As String = ""
            ObjData.GetReceiptPaymentWithPartVoucherData(dSet, _ID, pCONN, pathfile)
            Dim RecPayvhDset As New DataSet("RECPAYVHWPART")
            If Me._LAYOUT.Trim.Length > 0 Then _RECVHWITHPART.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Receipts\" & Me._LAYOUT)
            If Me._PrinterName.Trim.Length > 0 Then _RECVHWITHPART.PrinterName = Me._PrinterName
            RecPayvhDset = _comon.SetHorizVoucher(dSet.Tables(0), pCONN)
            If Me._LAYOUT.Trim.Length = 0 Then VoucherBands(_RECVHWITHPART, RecPayvhDset.Tables(0))
            RecPayvhDset.WriteXml(pathfile & "Receipts\Voucher.xml", CType(-1, XmlWriteMode))
            _RECVHWITHPART.DataSource = RecPayvhDset
            pCtrl.PrintingSystem = _RECVHWITHPART.PrintingSystem
            _RECVHWITHPART.CreateDocument(True)
            PrintReceiptWithPart = True
            If Me._SHOWPREVIEW Then
                Me.MdiParent = Parant
                Me.Show()
            Else
                PrintDocument(_RECVHWITHPART)
            End If
        Catch ex As Exception
            PrintReceiptWithPart = False
            MessageBox.Show("[PrintReceiptWithPart]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dSet.Dispose()
            ObjData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' Copies the first table of pdSet into a new RECPAYVOHER table. Every column whose name starts
    ''' with "_", except _AMT_IN_WORDS, is treated as an add/less amount and replaced with the
    ''' bill-adjusted value that GetBillDirectAddedAddLess computes from the row's BILID. All other
    ''' columns are copied as they are.
    ''' </summary>
    Private Function FinalizeRecPayVoucher(pdSet As DataSet, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As DataSet
        Dim dNewSet As New DataSet
        Dim tbl As New DataTable("RECPAYVOHER")
        Dim rw As DataRow
        Dim newamount As Double = 0.0
        Dim rCol As DataColumn
        Try
            ' The copy keeps each column's name and data type, so the bands and layouts built from
            ' it see the same schema as the source.
            For Each rCol In pdSet.Tables(0).Columns
                tbl.Columns.Add(rCol.ColumnName, rCol.DataType)
            Next
            For Each rRow As DataRow In pdSet.Tables(0).Rows
                rw = tbl.NewRow
                For Each COLChk As DataColumn In pdSet.Tables(0).Columns
                    ' Mid(name, 1, 1) reads the first character of the column name; underscore
                    ' columns are the add/less amounts.
                    If Mid(COLChk.ColumnName, 1, 1) = "_" Then
                        ' The amount in words also starts with "_" but is text, so it is copied
                        ' instead of being recalculated.
                        If COLChk.ColumnName.ToUpper = "_AMT_IN_WORDS" Then
                            rw(COLChk.ColumnName) = rRow(COLChk)
                        Else
                            ' Example: column _FREIGHT holding -50 on a bill whose matching entry
                            ' is LESS 20. The query gives -20, adding |-50| gives 30, and the
                            ' negative source flips it to -30.
                            newamount = Me.GetBillDirectAddedAddLess(rRow("BILID"), Val(rRow(COLChk)), COLChk.ColumnName, pCONN)
                            rw(COLChk.ColumnName) = newamount
                        End If
                    Else
                        rw(COLChk.ColumnName) = rRow(COLChk)
                    End If
                Next
                tbl.Rows.Add(rw)
            Next
            ' If an error occurs before this line, the returned DataSet has no tables, and the
            ' caller's Tables(0) then fails inside its own Try.
            dNewSet.Tables.Add(tbl)
        Catch ex As Exception
            MessageBox.Show("[FinalizeRecPayVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            rw = Nothing
            tbl.Dispose()
        End Try
        Return dNewSet
    End Function

    ''' <summary>
    ''' Returns the voucher amount for one add/less column, combined with that bill's add/less entry
    ''' not yet tied to a receipt or payment (recpay_id = 0). The column name matches the master
    ''' description after trimming, spaces become underscores and an underscore is prefixed, in
    ''' upper case. For example, description "Freight Charges" matches column _FREIGHT_CHARGES.
    ''' </summary>
    Private Function GetBillDirectAddedAddLess(ByVal pbillid As Integer, ByVal pAmount As Double, ByVal pColALName As String, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Double
        GetBillDirectAddedAddLess = 0.0
        Dim Tbl As New DataTable
        Dim sqlstr As String = ""
        Try
            ' LESS entries are negated in SQL, and a NULL amount becomes 0 through ifnull.
            sqlstr = "SELECT " & _
                     "ifnull((case when bill_add_less_trans.`Behavior`='LESS' THEN bill_add_less_trans.`Amount`*-1 ELSE bill_add_less_trans.`Amount` END),0) AS AMT FROM `billmaster` " & _
                     "INNER JOIN `bill_add_less_trans` ON (`billmaster`.TrnasID = `bill_add_less_trans`.BillTransID) " & _
                     "INNER JOIN `addless_master` ON (`bill_add_less_trans`.ALTransID = `addless_master`.TrnasID) " & _
                     "WHERE (`bill_add_less_trans`.recpay_id = 0) AND (`bill_add_less_trans`.BillTransID=" & pbillid & ") AND " & _
                     "(UPPER(CAST(CONCAT('_',REPLACE(TRIM(addless_master.ALDescptn),' ', '_')) AS CHAR))=@pColALName);"
            Using mcd As New MySql.Data.MySqlClient.MySqlDataAdapter(sqlstr, pCONN)
                ' The command timeout reuses the connection's timeout value.
                mcd.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                mcd.SelectCommand.Parameters.AddWithValue("@pColALName", pColALName)
                mcd.Fill(Tbl)
            End Using
            ' Only the first matching row is used. The stored amount is added to the magnitude of
            ' pAmount, and the sign of pAmount is then applied to the sum.
            If Tbl.Rows.Count > 0 Then
                GetBillDirectAddedAddLess = Val(Tbl.Rows(0)("AMT"))
                GetBillDirectAddedAddLess += Math.Abs(pAmount)
                If pAmount < 0 Then
                    GetBillDirectAddedAddLess = GetBillDirectAddedAddLess * -1
                End If
            Else
                ' With no matching bill entry, the voucher amount passes through unchanged. An
                ' error returns 0 after the message.
                GetBillDirectAddedAddLess = pAmount
            End If
        Catch ex As Exception
            GetBillDirectAddedAddLess = 0.0
            MessageBox.Show("[GetBillDirectAddedAddLess]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Tbl.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Prints receipt documents. RECEIPTS builds a bank slip for SlipNo, with its amount in words
    ''' taken from the slip's summed total. CASHCHEQUEVOUCHER follows the same finalize, bands and
    ''' Voucher.xml sequence as the cash/cheque payment voucher, using Receipts paths and the
    ''' recvoucher report, but it does not set _PARTY_ID.
    ''' </summary>
    Private Function PrintReceipts(ByVal Parant As Form, ByVal SlipNo As String, ByVal pMenuType As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pOptionIdx As GARRETRA.Common.Enumerations.PRINTOPTION) As Boolean
        PrintReceipts = False
        Dim ObjData As New GetData(_dbPrefix)
        Dim dset As New DataSet
        Dim totalReceipt As Double = 0.0
        Dim RupeesToWord As String = ""
        Try
            Cursor.Current = Cursors.WaitCursor
            Select Case pOptionIdx
                Case GARRETRA.Common.Enumerations.PRINTOPTION.RECEIPTS
                    _bankslip = New bankslip
                    ' The words on the slip come from the database total for the whole slip, not
                    ' from _NetAmount.
                    totalReceipt = Me.GetTotalReceipt(SlipNo, pMenuType, pCONN)
                    RupeesToWord = _comon.RupeesToWords(totalReceipt)
                    ObjData.GetBankSlipData(dset, SlipNo, Me._COMPANYID, pMenuType, RupeesToWord, pCONN)
                    If Me._LAYOUT.Trim.Length > 0 Then _bankslip.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Receipts\" & Me._LAYOUT)
                    If Me._PrinterName.Trim.Length > 0 Then _bankslip.PrinterName = Me._PrinterName
                    _bankslip.DataSource = dset
                    pCtrl.PrintingSystem = _bankslip.PrintingSystem
                    ' Like the payment bank slip, this is created without the True argument.
                    _bankslip.CreateDocument()
                    If Me._SHOWPREVIEW Then
                        Me.MdiParent = Parant
                        Me.Show()
                    Else
                        PrintDocument(_bankslip)
                    End If
                Case GARRETRA.Common.Enumerations.PRINTOPTION.CASHCHEQUEVOUCHER
                    _recvoucher = New recvoucher
                    Dim pathfile As String = ""
                    ObjData.GetReceiptPaymentVoucherData(dset, _ID, pCONN, pathfile)
                    Dim RecPayvhDset As New DataSet("RECPAYVOHER")
                    If Me._LAYOUT.Trim.Length > 0 Then _recvoucher.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Receipts\" & Me._LAYOUT)
                    If Me._PrinterName.Trim.Length > 0 Then _recvoucher.PrinterName = Me._PrinterName
                    RecPayvhDset = FinalizeRecPayVoucher(_comon.SetHorizVoucher(dset.Tables(0), pCONN, False), pCONN)
                    If Me._LAYOUT.Trim.Length = 0 Then VoucherBands(_recvoucher, RecPayvhDset.Tables(0))
                    ' Goes to the Receipts subfolder under pathfile, which the data call supplies.
                    RecPayvhDset.WriteXml(pathfile & "Receipts\Voucher.xml", CType(-1, XmlWriteMode))
                    _recvoucher.DataSource = RecPayvhDset
                    pCtrl.PrintingSystem = _recvoucher.PrintingSystem
                    _recvoucher.CreateDocument(True)
                    PrintReceipts = True
                    If Me._SHOWPREVIEW Then
                        Me.MdiParent = Parant
                        Me.Show()
                    Else
                        PrintDocument(_recvoucher)
                    End If
            End Select
        Catch ex As Exception
            PrintReceipts = False
            MessageBox.Show("[PrintReceipts]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dset.Dispose()
            ObjData.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Sums recdtrn amounts for one slip number, menu type and company. Grouping by slip number
    ''' yields at most one row, and no matching rows leaves the result at 0.
    ''' </summary>
    Private Function GetTotalReceipt(ByVal SlipNo As String, ByVal pMenuType As Integer, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As Double
        GetTotalReceipt = 0.0
        Dim sqlstr As String = ""
        Dim Tbl As New DataTable
        Try
            ' The slip number is escaped with MySqlHelper.EscapeString before it is placed inside
            ' the quoted literal; the numeric values are concatenated directly.
            sqlstr = "select sum(recdtrn.amount) as amt from recdtrn " & _
                     "left join recdtrn_trans on (recdtrn_trans.slipid=recdtrn.trnasid and recdtrn_trans.srno=1 and recdtrn_trans.typeid=0) " & _
                     "where(recdtrn.slipno ='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(SlipNo) & "') and (recdtrn.mnutype=" & pMenuType & ") and (recdtrn.companyid=" & Me._COMPANYID & ") group by recdtrn.slipno;"
            Tbl = _comon.GetData(sqlstr, pCONN, False)
            If Tbl.Rows.Count > 0 Then
                GetTotalReceipt = Tbl.Rows(0)("amt")
            End If
        Catch ex As Exception
            MessageBox.Show("[GetTotalReceipt]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Tbl is replaced by the table that _comon.GetData returns, so it is checked for
            ' Nothing before disposal.
            If IsNothing(Tbl) = False Then Tbl.Dispose()
        End Try
    End Function

End Class
