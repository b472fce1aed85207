' Builds the flat DataTable a report binds to by copying the single company header row onto every
' output row and then reshaping the fetched rows for the current print model. Each Select Case
' branch copies the header columns, then the fetched or derived columns and any computed columns,
' and then walks the rows. Along the way it calls helper methods of the class for balances, tax,
' bill details and lookups. Several branches blank or zero the values repeated within a group so
' that only the group's first row carries them. Those branches expect rows of one bill, book,
' order or heading to sit next to each other. The shared progress bar and wait cursor are driven
' throughout and reset in Finally, and an exception is shown in a message box while the partly
' built table is still returned.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports DevExpress.Printing.Core
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.CommonConstants
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports System.ComponentModel
Imports GARRETRA.Common
Imports GARRETRA.Common.CommonSchema
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validator.Interface

Partial Public Class Printer
    ''' <summary>
    ''' The result's columns are the header table's columns followed by the model's data and
    ''' computed columns, always created before the first NewRow so every new row carries the full
    ''' schema. Because the Catch block only shows a message, a failure part-way still returns
    ''' finalDataTable with whatever columns and rows were added before it, never Nothing.
    ''' </summary>
    Private Function GetFinalReportData(fetchedData As DataTable, dTbleName As String) As DataTable
        Dim finalDataTable As New DataTable(dTbleName)
        Dim headerDataTable As DataTable = New DataTable()
        Dim row As DataRow
        ' Declared here rather than inside a branch so the Finally block can dispose it; the TDS
        ' register and receipt register branches reassign it on every row to hold that row's
        ' lookup result.
        Dim tdsDT As New DataTable
        ' Filled only by the add/less invoice branch and disposed in Finally whatever branch ran.
        Dim AddLessMaster As New DataTable
        ' Filled only by the journal register branch with the distinct voucher headings; disposed
        ' in Finally.
        Dim fetchedReportTitleData As New DataTable
        ' Read before the Try, so a failure here reaches the caller instead of the message box
        ' below. Only the service-tax purchase register branch uses the rate.
        Dim serviceTaxRate As Double = CDbl(_READER.GetTagValue(ConfigTags.SERVICE_TAX_PERC, _CONN, 0))
        ' prevBillId and prevCheqRowAmt carry state from one row to the next in the cheque-advice
        ' branch only.
        Dim prevBillId As Integer = 0
        Dim prevCheqRowAmt As Double = 0.0

        Try
            ' Restored to the default cursor in Finally, on success or failure.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            If Not IsNothing(_PROGRESSBAR) Then
                _PROGRESSBAR.Properties.Minimum = 0
                ' Maximum is the fetched row count, which suits the branches that step once per
                ' fetched row. The horizontal voucher and design menu branches step once per row
                ' of their derived tables, so their count can differ. The journal branch resets
                ' Maximum itself.
                _PROGRESSBAR.Properties.Maximum = fetchedData.Rows.Count
                _PROGRESSBAR.EditValue = 0
            End If


            ' PICK UP REPORT HEADER DETAILS
            headerDataTable = _Services.GetCompanyXReportHeader(_ReportParamSelectedCompanies, _CONN, _COMPANYID)
            ' When the selected-companies lookup yields no header row, the current company alone
            ' is tried. If that is empty too, the first Rows(0) read while building a row raises
            ' an exception, which the Catch block reports. That happens whenever there is a row to
            ' build and the header table has columns.
            If headerDataTable.Rows.Count = 0 Then
                headerDataTable = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            End If

            ' Header columns go in first. Every column added later must have a different name,
            ' since DataColumnCollection.Add raises DuplicateNameException on a repeat and the
            ' method would then return with only these columns.
            For Each col As DataColumn In headerDataTable.Columns
                finalDataTable.Columns.Add(col.ColumnName, col.DataType)
            Next

            ' Running row counter for the cheque-advice branch, used as the serial number when the
            ' data has none.
            Dim sn As Integer
            Select Case _PRINTMODEL
                ' One output row per fetched row, with two computed columns: a serial number and
                ' an excess amount carried only on the first row of each transaction.
                Case PRINTMODEL.CHEQUE_ADVICE_REPORT,
                     PRINTMODEL.PURCHASE_REGISTER_A4_SOLMETIX
                    sn = 0
                    For Each rowcols As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(rowcols.ColumnName, rowcols.DataType)
                    Next
                    ' DefaultValue 0 on both computed columns means a row gets 0 unless the loop
                    ' sets something else.
                    finalDataTable.Columns.Add("SERIAL_NO", GetType(Integer)).DefaultValue = 0
                    finalDataTable.Columns.Add("EXCESS_AMT_ROW", GetType(Double)).DefaultValue = 0
                    ' Header values come from header row 0 on every output row; the fetched values
                    ' are then copied column by column under the same names.
                    For Each windata As DataRow In fetchedData.Rows
                        sn += 1
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = windata.Item(dcol.ColumnName)
                        Next
                        'Excess Amount calculation
                        If prevBillId <> Val(windata("TRN_ID")) Then
                            prevBillId = Val(windata("TRN_ID"))
                            ' Runs of rows with the same TRN_ID form one transaction. Only the
                            ' first row of a run gets the excess amount from GetAgencyExcessAmt
                            ' and keeps BROK, TOTAL_BILL_AMT and BILLS, so a report summing those
                            ' columns counts each transaction once. The test only compares with
                            ' the previous row, so rows of one transaction must be adjacent; a
                            ' transaction that reappears later is treated as new and fetched and
                            ' counted again.
                            prevCheqRowAmt = GetAgencyExcessAmt(prevBillId)
                            row("BROK") = windata("BROK")
                            row("TOTAL_BILL_AMT") = windata("TOTAL_BILL_AMT")
                            row("BILLS") = windata("BILLS")
                        Else
                            ' Repeat rows of the same transaction get zero amounts and an empty
                            ' bills string, leaving those cells blank-looking in the report.
                            prevCheqRowAmt = 0.0
                            row("BROK") = 0
                            row("TOTAL_BILL_AMT") = 0
                            row("BILLS") = ""
                        End If
                        row("EXCESS_AMT_ROW") = prevCheqRowAmt
                        ' CHQ_SRNO wins when it reads non-zero; otherwise the running counter is
                        ' used. Example: the third row with CHQ_SRNO 0 gets 3, and a row with
                        ' CHQ_SRNO 12 gets 12. Val also turns empty or non-numeric text into 0, so
                        ' such rows fall back to the counter.
                        row("SERIAL_NO") = IIf(Val(windata.Item("CHQ_SRNO")) = 0, sn, windata.Item("CHQ_SRNO"))
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then _PROGRESSBAR.EditValue += 1
                        ' DoEvents lets the form repaint the progress bar and handle input while
                        ' the loop runs on the UI thread.
                        Application.DoEvents()
                    Next
                ' Collapses each bill's detail rows into one output row: the bill amount, one
                ' column per add/less master entry, the payment and a computed balance.
                Case PRINTMODEL.INVOICE_WISE_ORDER_AND_MATERIAL_DETAILS_WITH_BOOKING_AND_INVOICE_SYTAVIA
                    Dim billAmount As Double = 0
                    Dim lastBillId As Integer = 0
                    Dim addlessAmt As Double = 0
                    Dim payAmt As Double = 0

                    For Each rcol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(rcol.ColumnName, rcol.DataType)
                    Next
                    ' _BILAMT comes first, then one Double column per add/less master entry, then
                    ' _PAYMENT and _BALANCE. All default to 0, so entries a bill lacks show 0.
                    finalDataTable.Columns.Add("_BILAMT", GetType(Double)).DefaultValue = 0

                    AddLessMaster = GetAddLessMaster()
                    For Each dr As DataRow In AddLessMaster.Rows
                        ' Column names come from ALDESC. A repeated description, or one equal to a
                        ' fetched or header column name, raises DuplicateNameException. Every
                        ' TYPEITM value in the data must match one of these names, or row(TYPEITM)
                        ' below fails.
                        finalDataTable.Columns.Add(dr("ALDESC"), GetType(Double)).DefaultValue = 0
                    Next
                    finalDataTable.Columns.Add("_PAYMENT", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("_BALANCE", GetType(Double)).DefaultValue = 0

                    For Each winrow As DataRow In fetchedData.Rows
                        ' Only the first row of each consecutive BILLID run produces output. Later
                        ' rows of that bill only advance the progress bar, because the Select
                        ' below already collected all of the bill's rows. The running lastBillId
                        ' compares only with the previous row, so a bill whose rows are not
                        ' adjacent would produce a second output row.
                        If lastBillId <> Val(winrow("BILLID")) Then
                            lastBillId = Val(winrow("BILLID"))
                            billAmount = 0
                            row = finalDataTable.NewRow()
                            For Each rowhead As DataColumn In headerDataTable.Columns
                                row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                            Next
                            For Each dcol As DataColumn In fetchedData.Columns
                                row.Item(dcol.ColumnName) = winrow(dcol.ColumnName)
                            Next
                            Dim ioRows() As DataRow
                            ' Select searches the whole fetched table for the bill, so detail rows
                            ' are gathered wherever they sit; their order is Select's order.
                            ioRows = fetchedData.Select("BILLID=" & "'" & lastBillId & "'")
                            For i As Integer = 0 To ioRows.Length - 1
                                ' TYPEITMID 0 marks the bill amount, 1000 a payment, and any other
                                ' value an add/less entry whose target column is named by that
                                ' row's TYPEITM.
                                Select Case ioRows(i)("TYPEITMID")
                                    Case 0
                                        row("_BILAMT") = ioRows(i)("AMT")
                                        ' This case assigns billAmount rather than adding to it,
                                        ' so anything summed before it for the same bill is
                                        ' discarded. The balance is the full sum only when the
                                        ' bill-amount row comes first among ioRows.
                                        billAmount = Val(ioRows(i)("AMT"))
                                    Case 1000
                                        ' The payment amount is fetched by helper for the whole
                                        ' bill and added as is, so the balance falls only if the
                                        ' helper returns a negative value.
                                        payAmt = GetPaymentAmountOfBill(fetchedData, lastBillId, 1000)
                                        row("_PAYMENT") = payAmt
                                        billAmount += payAmt
                                    Case Else
                                        ' The add/less helper is called with the entry's TYPEITMID
                                        ' and its result added straight into the balance;
                                        ' deductions therefore have to arrive negative.
                                        addlessAmt = GetAddLessAmountOfBill(fetchedData, lastBillId, ioRows(i)("TYPEITMID"))
                                        row(ioRows(i)("TYPEITM")) = addlessAmt
                                        billAmount += addlessAmt
                                End Select
                            Next
                            ' Example: AMT 1000, an add/less entry of 50 and a payment of -400,
                            ' processed in that order, give _BALANCE 650.
                            row("_BALANCE") = billAmount
                            finalDataTable.Rows.Add(row)
                        End If
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                ' Straight copy of each fetched row plus AVG_PAY_DAYS, computed per row.
                Case PRINTMODEL.SUNDRY_CREDITOR_DEBTOR_OUTSTANDING_WITH_AVARAGE_DAYS
                    For Each dCol As DataColumn In fetchedData.Columns 'SUNDRY DATA
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    finalDataTable.Columns.Add("AVG_PAY_DAYS", GetType(Integer)).DefaultValue = 0
                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next
                        ' The average is computed separately for every row from its account id,
                        ' company id and the report's to-date. A long list therefore means as many
                        ' helper calls as rows.
                        row("AVG_PAY_DAYS") = _COMNFUNC.GetAveragePayDays(winrow("GARRETRA_AC_ID"), winrow("GARRETRA_COMP_ID"), _ReportParamToDate, _CONN)
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                ' Plain copy: header values followed by every fetched column unchanged.
                Case PRINTMODEL.PURCHASE_BILL_WITH_SHADE_CARD
                    For Each rcol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(rcol.ColumnName, rcol.DataType)
                    Next
                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                ' Ledger with per-row opening and running balances per book, whole-book actual
                ' totals, cumulative debit and credit totals, and company totals carried on the
                ' first row of each company run.
                Case PRINTMODEL.LEDGER_WITH_TOTAL_AND_BALANCE
                    ' All of these accumulators live for the whole branch and are reset
                    ' explicitly, some only when a new book starts.
                    Dim subTotalDr, subTotalCr, runningBAl, openingBal, comBalance, totaLDrAmt, totaLCrAmt, actualOpBal, actualBal, comDr, comCr, comBal As Double
                    Dim bookId As Integer = 0
                    Dim companyId As Integer = 0

                    companyId = 0
                    openingBal = 0
                    runningBAl = 0
                    actualOpBal = 0
                    actualBal = 0
                    subTotalDr = 0
                    subTotalCr = 0
                    comBalance = 0
                    comDr = 0
                    comCr = 0
                    comBal = 0
                    totaLDrAmt = 0
                    totaLCrAmt = 0

                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    ' ACTUAL_* hold whole-book figures repeated on every row of the book. OPBAL
                    ' and BALANCE hold the running figures per row. TOT_DR and TOT_CR are
                    ' cumulative. COM_* are filled only on the first row of a company run.
                    finalDataTable.Columns.Add("ACTUAL_OPBAL", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("OPBAL", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("BALANCE", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("BNO_INT", GetType(Long)).DefaultValue = 0
                    finalDataTable.Columns.Add("ACTUAL_BAL", GetType(Double)).DefaultValue = 0

                    finalDataTable.Columns.Add("TOT_DR", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("TOT_CR", GetType(Double)).DefaultValue = 0
                    ' company total
                    finalDataTable.Columns.Add("COM_OPBAL", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("COM_DR", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("COM_CR", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("COM_BAL", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("ACTUAL_DR", GetType(Double)).DefaultValue = 0
                    finalDataTable.Columns.Add("ACTUAL_CR", GetType(Double)).DefaultValue = 0

                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next

                        ' A change of BOOKID from the previous row starts a new book, so rows of
                        ' one book must be adjacent. The running and actual figures are reset and
                        ' recomputed from that book's opening balance.
                        If bookId <> Val(winrow.Item("BOOKID")) Then
                            openingBal = 0
                            runningBAl = 0
                            actualOpBal = 0
                            actualBal = 0
                            totaLDrAmt = 0
                            totaLCrAmt = 0
                            bookId = Val(winrow.Item("BOOKID"))
                            ' The opening balance is asked for the book across the selected
                            ' company list, or only the report's company id when that list is
                            ' blank after trimming.
                            openingBal = GetOpeningBalance(bookId, IIf(_ReportParamSelectedCompanies.Trim.Length = 0, _ReportParamCompanyID, _ReportParamSelectedCompanies))
                            actualOpBal = openingBal
                            ' The book's first row starts from the fetched opening balance.
                            ' Example: opening 500 with DR 200 and CR 0 gives OPBAL 500 and
                            ' BALANCE 700.
                            runningBAl = openingBal + Val(winrow.Item("DR")) - Val(winrow.Item("CR"))
                            ' Compute sums DR and CR over every fetched row of this book.
                            ' ACTUAL_BAL is therefore the closing balance of the whole book,
                            ' written unchanged on each of its rows. Val turns an empty sum
                            ' (DBNull) into 0.
                            actualBal = openingBal + Val(fetchedData.Compute("sum(dr)", "BOOKID=" & "'" & bookId & "'")) - Val(fetchedData.Compute("sum(cr)", "BOOKID=" & "'" & bookId & "'"))
                            ' actual dr cr totals of the book
                            totaLDrAmt = Val(fetchedData.Compute("sum(dr)", "BOOKID=" & "'" & bookId & "'"))
                            ' ACTUAL_DR and ACTUAL_CR repeat these whole-book totals on every row
                            ' of the book, since they are only recomputed when the book changes.
                            totaLCrAmt = Val(fetchedData.Compute("sum(Cr)", "BOOKID=" & "'" & bookId & "'"))

                            ' subTotalDr and subTotalCr are never reset, so TOT_DR and TOT_CR keep
                            ' accumulating across every book in the list rather than restarting
                            ' per book.
                            subTotalDr += Val(winrow.Item("DR"))
                            subTotalCr += Val(winrow.Item("CR"))
                            ' A new COM_ID fetches the company's opening balance for this book and
                            ' its debit, credit and balance totals. These land only on this row;
                            ' following rows of the same company get zeros, so summing COM_*
                            ' counts each company once. companyId is not cleared when the book
                            ' changes, so a new book that begins with the same company as the
                            ' previous row falls into the zero branch.
                            If companyId <> Val(winrow.Item("COM_ID")) Then
                                companyId = Val(winrow.Item("COM_ID"))
                                comBalance = GetOpeningBalance(bookId, companyId)
                                ' COM_DR, COM_CR and COM_BAL are written from whatever this call
                                ' leaves in comDr, comCr and comBal.
                                GetCompanyTotalDrCrBal(bookId, companyId, comDr, comCr, comBal)
                                ' COM_BAL adds the company's opening balance to the balance figure
                                ' returned by the helper.
                                row("COM_OPBAL") = comBalance : row("COM_DR") = comDr : row("COM_CR") = comCr : row("COM_BAL") = comBalance + comBal
                            Else
                                row("COM_OPBAL") = 0 : row("COM_DR") = 0 : row("COM_CR") = 0 : row("COM_BAL") = 0
                            End If
                        Else
                            openingBal = runningBAl '(remaining balance of prev row) as opening
                            ' Example continuing a book: the previous BALANCE 700 becomes OPBAL,
                            ' and a row with DR 0 and CR 300 gives BALANCE 400.
                            runningBAl = openingBal + Val(winrow.Item("DR")) - Val(winrow.Item("CR"))
                            subTotalDr += Val(winrow.Item("DR"))
                            subTotalCr += Val(winrow.Item("CR"))
                            If companyId <> Val(winrow.Item("COM_ID")) Then
                                companyId = Val(winrow.Item("COM_ID"))
                                comBalance = GetOpeningBalance(bookId, companyId)
                                GetCompanyTotalDrCrBal(bookId, companyId, comDr, comCr, comBal)
                                row("COM_OPBAL") = comBalance : row("COM_DR") = comDr : row("COM_CR") = comCr : row("COM_BAL") = comBalance + comBal
                            Else
                                row("COM_OPBAL") = 0 : row("COM_DR") = 0 : row("COM_CR") = 0 : row("COM_BAL") = 0
                            End If
                        End If

                        row("OPBAL") = openingBal
                        row("BALANCE") = runningBAl
                        ' Val reads leading digits only, so BNO "12A" gives 12 and "A12" gives 0.
                        row("BNO_INT") = Val(winrow("BNO"))
                        row("ACTUAL_OPBAL") = actualOpBal
                        row("ACTUAL_BAL") = actualBal
                        row("ACTUAL_DR") = totaLDrAmt
                        row("ACTUAL_CR") = totaLCrAmt

                        ' Written after the row's own DR and CR are added, so each row shows
                        ' totals up to and including itself.
                        row("TOT_DR") = subTotalDr
                        row("TOT_CR") = subTotalCr

                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next

                ' Plain copy: header values followed by every fetched column unchanged.
                Case PRINTMODEL.TIME_SHEET_REMARK_YARN_CYDAVIK
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next

                Case PRINTMODEL.SMLNEW_LEDGER_WITH_BILLWISE_AMT_DISTRIBUTION
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    ' SEL_BILLS stays an empty string unless the direct-paid report option is on.
                    finalDataTable.Columns.Add("SEL_BILLS", GetType(String)).DefaultValue = ""

                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next
                        If _ReportParam_AG_RG_Direct_paid Then
                            ' Looked up per row from RGID through a common helper; the result
                            ' string is stored as returned.
                            row("SEL_BILLS") = _COMNFUNC.GetRgPaidPurchaseBills(winrow("RGID"), _CONN)
                        End If
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next

                ' The output rows come from a table derived from the fetched data rather than from
                ' the fetched rows themselves.
                Case PRINTMODEL.HORIZONTAL_VOUCHER_REGISTER
                    Dim horizDataTable As New DataTable
                    ' Columns and rows are both taken from the first table of the DataSet that
                    ' SetHorizVoucher returns, so the output shape follows that table, not
                    ' fetchedData.
                    horizDataTable = _COMNFUNC.SetHorizVoucher(fetchedData, _CONN, True).Tables(0)
                    For Each dCol As DataColumn In horizDataTable.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    For Each horizRow As DataRow In horizDataTable.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In horizDataTable.Columns
                            row.Item(dcol.ColumnName) = horizRow.Item(dcol.ColumnName)
                        Next
                        finalDataTable.Rows.Add(row)
                        ' The bar steps once per derived row while Maximum was set from the
                        ' fetched row count, so the bar may stop short of or run past its end.
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                    ' Disposed here since it is local to this branch and the Finally block does
                    ' not know it.
                    horizDataTable.Dispose()

                ' The fetched rows only supply item codes; the printed rows come from
                ' GetDesignMenuReport for those codes.
                Case PRINTMODEL.DESIGN_MENU_REPORT
                    Dim icodes As String = ""
                    Dim designDataTable As New DataTable
                    For Each winrow As DataRow In fetchedData.Rows
                        ' Builds "a,b,c," from each row's icode, then the Mid below strips the
                        ' trailing comma. With no fetched rows the string is empty, Mid gets a
                        ' length of -1 and raises an exception that the Catch block reports.
                        icodes = icodes & winrow("icode").ToString & ","
                    Next
                    icodes = Mid(icodes, 1, icodes.Length - 1)
                    ' The joined codes are passed through GetComaSeperatedString before the
                    ' lookup, and that helper's output is what GetDesignMenuReport receives.
                    icodes = _COMNFUNC.GetComaSeperatedString(icodes)
                    designDataTable = GetDesignMenuReport(icodes)
                    For Each dCol As DataColumn In designDataTable.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    For Each designRow As DataRow In designDataTable.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In designDataTable.Columns
                            row.Item(dcol.ColumnName) = designRow.Item(dcol.ColumnName)
                        Next
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next

                ' Production rows grouped by consecutive PRO_HEADER, compared without regard to
                ' case. The first row of each group carries the computed balances, and later rows
                ' zero the weight and balance columns.
                Case PRINTMODEL.YARN_PRODUCTION_REPORT, PRINTMODEL.YARN_PROD_REPORT
                    Dim prevProHeader As String = ""
                    Dim headerRowNo As Integer = 0
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        ' A header change resets headerRowNo to 0, which marks the current row as
                        ' the group's first; the counter is incremented after each row is added.
                        If prevProHeader.ToUpper <> winrow("PRO_HEADER").ToString.ToUpper Then
                            prevProHeader = winrow("PRO_HEADER")
                            headerRowNo = 0
                        End If
                        For Each dcol As DataColumn In fetchedData.Columns
                            ' On the group's first row, BALANCE and CHEESE_BAL are replaced by
                            ' helper results for the row's TRNASID; every other column is copied.
                            If headerRowNo = 0 Then
                                Select Case dcol.ColumnName.ToUpper
                                    Case "BALANCE"
                                        row.Item(dcol.ColumnName) = GetYarnProductionBalance(CInt(Val(winrow("TRNASID"))))
                                    Case "CHEESE_BAL"
                                        row.Item(dcol.ColumnName) = GetYarnProductionCheeseBalance(CInt(Val(winrow("TRNASID"))))
                                    Case Else
                                        row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                End Select
                            Else
                                ' Later rows of the group show 0 for PRO_NETWT, BALANCE and
                                ' CHEESE_BAL, so column totals count each group's weight and
                                ' balances once.
                                Select Case dcol.ColumnName.ToUpper
                                    Case "PRO_NETWT", "BALANCE", "CHEESE_BAL"
                                        row.Item(dcol.ColumnName) = 0
                                    Case Else
                                        row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                End Select
                            End If
                        Next
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                        headerRowNo += 1
                    Next

                ' TDS register. With the include-without-TDS option on, each row's amount columns
                ' are rebuilt from a per-bill TDS lookup. With it off, rows are copied unchanged.
                Case PRINTMODEL.SEPARATE_TDS_REGISTAR
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    If _ReportParam_TDSREG_INCLUD_WITHOUT_TDS = True Then
                        Dim tdsAmt, tdsRate, tdsOnAmt, billAmount, tdsRoundOFF As Double

                        tdsAmt = 0 : tdsRate = 0 : tdsOnAmt = 0 : billAmount = 0 : tdsRoundOFF = 0

                        For Each winrow As DataRow In fetchedData.Rows
                            ' All TDS figures are zeroed per row, so a bill with no TDS record
                            ' shows 0 rate, 0 on-amount and 0 amount instead of the previous
                            ' bill's values.
                            row = finalDataTable.NewRow() : tdsAmt = 0 : tdsRate = 0 : tdsOnAmt = 0 : billAmount = 0 : tdsRoundOFF = 0
                            tdsDT.Reset()
                            tdsDT.Clear()
                            ' The lookup uses the row's BID, MNUTYPE and COMID. When it returns
                            ' several rows, only the first is read.
                            tdsDT = GetTDSData(winrow("BID"), winrow("MNUTYPE"), winrow("COMID"))
                            If tdsDT.Rows.Count > 0 Then
                                tdsAmt = tdsDT.Rows(0).Item("TDSAMT")
                                tdsRate = tdsDT.Rows(0).Item("TDSRATE")
                                tdsOnAmt = tdsDT.Rows(0).Item("TDSONAMT")
                                tdsRoundOFF = tdsAmt
                            Else
                                tdsRoundOFF = 0
                            End If
                            ' The source AMOUNT is captured before the column loop, because the
                            ' AMOUNT column itself is overwritten with the TDS amount below.
                            billAmount = Val(winrow("AMOUNT"))
                            For Each rowhead As DataColumn In headerDataTable.Columns
                                row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                            Next
                            For Each winCol As DataColumn In fetchedData.Columns

                                Select Case winCol.ColumnName.ToUpper

                                    ' Example: source AMOUNT 10000 with a TDS record of rate 2,
                                    ' on-amount 10000 and TDS 200 gives BILL_AMT 10000, RATE 2,
                                    ' ONAMT 10000 and AMOUNT 200.
                                    Case "BILL_AMT"
                                        row.Item(winCol.ColumnName) = billAmount

                                    ' COMPANY and NONCOMPANY act as markers. Whichever reads
                                    ' non-zero in the source receives the TDS amount and the other
                                    ' stays 0, placing the tax in the matching bucket.
                                    Case "COMPANY"
                                        If Val(winrow.Item("COMPANY")) = 0 Then
                                            row.Item(winCol.ColumnName) = 0
                                        Else
                                            row.Item(winCol.ColumnName) = tdsAmt
                                        End If
                                    Case "NONCOMPANY"
                                        If Val(winrow.Item("NONCOMPANY")) = 0 Then
                                            row.Item(winCol.ColumnName) = 0
                                        Else
                                            row.Item(winCol.ColumnName) = tdsAmt
                                        End If
                                    Case "AMOUNT"
                                        ' tdsRoundOFF equals the TDS amount when a record was
                                        ' found and 0 otherwise.
                                        row.Item(winCol.ColumnName) = tdsRoundOFF
                                    Case "RATE"
                                        row.Item(winCol.ColumnName) = tdsRate
                                    Case "ONAMT"
                                        row.Item(winCol.ColumnName) = tdsOnAmt
                                    Case Else
                                        row.Item(winCol.ColumnName) = winrow.Item(winCol.ColumnName)
                                End Select
                            Next
                            If Not IsNothing(_PROGRESSBAR) Then
                                _PROGRESSBAR.EditValue += 1
                            End If
                            Application.DoEvents()
                            finalDataTable.Rows.Add(row)
                        Next
                    Else
                        ' With the option off, rows are copied unchanged with no TDS lookup.
                        For Each winrow As DataRow In fetchedData.Rows
                            row = finalDataTable.NewRow()
                            For Each rowhead As DataColumn In headerDataTable.Columns
                                row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                            Next
                            For Each dcol As DataColumn In fetchedData.Columns
                                row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                            Next
                            If Not IsNothing(_PROGRESSBAR) Then
                                _PROGRESSBAR.EditValue += 1
                            End If
                            Application.DoEvents()
                            finalDataTable.Rows.Add(row)
                        Next
                    End If
                ' Purchase register with service tax. Each row with the enable flag set gets a tax
                ' label, a tax amount and a total, all stored as text; other rows get a single
                ' space in those columns.
                Case PRINTMODEL.SELLALIX_PURCHASE_REGISTER_WITH_SERVICE_TAX_AND_TOTAL
                    Dim tAxPters As String = ""
                    Dim totSTAX, totAmount As Double
                    totSTAX = 0 : totAmount = 0
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    ' These three are String columns defaulting to a single space, so the amounts
                    ' below are stored as text.
                    finalDataTable.Columns.Add("STAX_STRING", GetType(String)).DefaultValue = " "
                    finalDataTable.Columns.Add("SERVICETAX", GetType(String)).DefaultValue = " "
                    finalDataTable.Columns.Add("TOTAL_AMT", GetType(String)).DefaultValue = " "

                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            Select Case dcol.ColumnName.ToUpper
                                Case "SERVICE_TAX_ENBLED"
                                    ' The flag column itself is not copied into the output row, so
                                    ' it stays DBNull there; it only chooses the label text.
                                    If Val(winrow.Item(dcol.ColumnName)) = 1 Then
                                        tAxPters = "SERVICE-TAX " & "(" & serviceTaxRate.ToString("0.000") & "%)"
                                    Else
                                        tAxPters = " "
                                    End If
                                Case "CHLN_AMT"
                                    row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                    ' Tax is the challan amount times the configured rate over
                                    ' 100. Example: rate 12.36 and CHLN_AMT 1000 give 123.6, which
                                    ' Math.Round with 0 digits makes 124, so the total is 1124 and
                                    ' the label reads SERVICE-TAX (12.360%).
                                    totSTAX = Math.Round(Val(winrow.Item(dcol.ColumnName)) * serviceTaxRate / 100, 0)
                                    ' Math.Round with no mode uses banker's rounding, so a tax of
                                    ' exactly 122.5 becomes 122 and 123.5 becomes 124.
                                    totAmount = Math.Round(Val(winrow.Item(dcol.ColumnName)) + totSTAX, 0)
                                Case Else
                                    row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                            End Select
                        Next
                        ' Tax figures are computed for every row but only written when the flag
                        ' reads 1.
                        If Val(winrow.Item("SERVICE_TAX_ENBLED")) = 1 Then
                            row("STAX_STRING") = tAxPters.ToString()
                            row("SERVICETAX") = totSTAX.ToString
                            row("TOTAL_AMT") = totAmount.ToString
                        Else
                            row("STAX_STRING") = " "
                            row("SERVICETAX") = " "
                            row("TOTAL_AMT") = " "
                        End If
                        finalDataTable.Rows.Add(row)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next

                ' Plain copy: header values followed by every fetched column unchanged.
                Case PRINTMODEL.MivoNex_INVOICE_REPORT_WITHOLD_REMARK_NOCOING
                    For Each rcol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(rcol.ColumnName, rcol.DataType)
                    Next

                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                        finalDataTable.Rows.Add(row)
                    Next
                ' Order status. All rows of an order are emitted when its ORDR_ID is first met,
                ' grouped by item. The first row of each item carries the order, item and balance
                ' columns; the item's later rows leave them blank.
                Case PRINTMODEL.ORDER_STATUS_MULTIPLE_ITEM_ALROMEX
                    Dim prevOrdrNo As Integer = 0
                    Dim prevItemId As Integer = 0
                    Dim ordrRows() As DataRow
                    Dim itemRows() As DataRow
                    Dim firstRowBalData As Integer = 0
                    Dim itemFistrow As Integer = 0

                    For Each wColHead As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(wColHead.ColumnName, wColHead.DataType)
                    Next
                    For Each winRow As DataRow In fetchedData.Rows
                        ' Only a change from the previous ORDR_ID triggers output, so later
                        ' fetched rows of the same order just advance the bar. If an order's rows
                        ' are not adjacent, the whole order is emitted again when it reappears.
                        If prevOrdrNo <> Val(winRow("ORDR_ID")) Then
                            prevOrdrNo = Val(winRow("ORDR_ID"))
                            itemFistrow = 0
                            prevItemId = 0
                            ' Select returns every row of the order from the whole table; items
                            ' are taken in that order.
                            ordrRows = fetchedData.Select("ORDR_ID=" & "'" & prevOrdrNo & "'")

                            For j As Integer = 0 To ordrRows.Length - 1
                                If prevItemId <> Val(ordrRows(j)("ITEMID")) Then
                                    prevItemId = Val(ordrRows(j)("ITEMID"))

                                    firstRowBalData = 0
                                    ' Each new ITEMID within the order selects all of that item's
                                    ' rows for the order. An item whose rows are split by another
                                    ' item inside ordrRows is selected and emitted twice.
                                    itemRows = fetchedData.Select("ORDR_ID=" & "'" & prevOrdrNo & "' and ITEMID=" & "'" & prevItemId & "'")

                                    For k As Integer = 0 To itemRows.Length - 1
                                        row = finalDataTable.NewRow()
                                        'asign header datatable
                                        For Each rowhead As DataColumn In headerDataTable.Columns
                                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                                        Next
                                        ' firstRowBalData is 0 only for the item's first output
                                        ' row, which gets every fetched column.
                                        If firstRowBalData = 0 Then

                                            'Asign all fetchedData 
                                            For Each wRow As DataColumn In fetchedData.Columns
                                                row.Item(wRow.ColumnName) = itemRows(k)(wRow.ColumnName)
                                            Next
                                            itemFistrow = 1
                                        Else

                                            'duplicate rows leave order, item and balance columns blank
                                            For Each wRow As DataColumn In fetchedData.Columns
                                                ' On an item's later rows, any column whose
                                                ' upper-cased name contains ORDR_, ITEM_NAME, BALQTY
                                                ' or BALPCS is left DBNull. The match is on
                                                ' substrings, so a column such as ORDR_QTY is
                                                ' blanked too. Example: an item with three rows
                                                ' gives three output rows, and only the first shows
                                                ' the order and balances.
                                                If Not wRow.ColumnName.ToUpper.Contains("ORDR_") Then
                                                    If Not wRow.ColumnName.ToUpper.Contains("ITEM_NAME") Then
                                                        If Not wRow.ColumnName.ToUpper.Contains("BALQTY") Then
                                                            If Not wRow.ColumnName.ToUpper.Contains("BALPCS") Then
                                                                row.Item(wRow.ColumnName) = itemRows(k)(wRow.ColumnName)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                        finalDataTable.Rows.Add(row)
                                        firstRowBalData = 1
                                    Next
                                End If
                            Next
                        End If
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                    ordrRows = Nothing
                ' Same grouping and blanking as the order status branch above: all rows of each
                ' order are emitted when it is first met, grouped by item, and an item's later
                ' rows leave order, item-name and balance columns blank.
                Case PRINTMODEL.ORDER_STATUS_REPORT_MELDEREX
                    Dim prevOrdrNo As Integer = 0
                    Dim prevItemId As Integer = 0
                    Dim ordrRows() As DataRow
                    Dim itemRows() As DataRow
                    Dim firstRowBalData As Integer = 0
                    Dim itemFistrow As Integer = 0

                    For Each wColHead As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(wColHead.ColumnName, wColHead.DataType)
                    Next
                    For Each winRow As DataRow In fetchedData.Rows
                        If prevOrdrNo <> Val(winRow("ORDR_ID")) Then
                            prevOrdrNo = Val(winRow("ORDR_ID"))
                            itemFistrow = 0
                            prevItemId = 0
                            ordrRows = fetchedData.Select("ORDR_ID=" & "'" & prevOrdrNo & "'")

                            For j As Integer = 0 To ordrRows.Length - 1
                                If prevItemId <> Val(ordrRows(j)("ITEMID")) Then
                                    prevItemId = Val(ordrRows(j)("ITEMID"))

                                    firstRowBalData = 0
                                    itemRows = fetchedData.Select("ORDR_ID=" & "'" & prevOrdrNo & "' and ITEMID=" & "'" & prevItemId & "'")

                                    For k As Integer = 0 To itemRows.Length - 1
                                        row = finalDataTable.NewRow()
                                        'asign header datatable
                                        For Each rowhead As DataColumn In headerDataTable.Columns
                                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                                        Next
                                        If firstRowBalData = 0 Then

                                            'Asign all fetchedData 
                                            For Each wRow As DataColumn In fetchedData.Columns
                                                row.Item(wRow.ColumnName) = itemRows(k)(wRow.ColumnName)
                                            Next
                                            itemFistrow = 1
                                        Else

                                            'duplicate rows leave order, item and balance columns blank
                                            For Each wRow As DataColumn In fetchedData.Columns
                                                If Not wRow.ColumnName.ToUpper.Contains("ORDR_") Then
                                                    If Not wRow.ColumnName.ToUpper.Contains("ITEM_NAME") Then
                                                        If Not wRow.ColumnName.ToUpper.Contains("BALQTY") Then
                                                            If Not wRow.ColumnName.ToUpper.Contains("BALPCS") Then
                                                                row.Item(wRow.ColumnName) = itemRows(k)(wRow.ColumnName)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                        finalDataTable.Rows.Add(row)
                                        firstRowBalData = 1
                                    Next
                                End If
                            Next
                        End If
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                    ordrRows = Nothing
                    itemRows = Nothing
                ' Invoice-wise material details. All rows of an invoice are emitted when its
                ' OUT_ID is first met, grouped by item, with invoice and balance columns shown
                ' only where a first row calls for them.
                Case PRINTMODEL.INVOICE_WISE_ORDER_AND_MATERIAL_DETAILS_WITH_BALANCE,
                     PRINTMODEL.INVOICE_WISE_ORDER_AND_MATERIAL_DETAILS_WITH_BALANCE_WITH_PO_COL
                    Dim prevOutId As Integer = 0
                    Dim prevOutItemId As String = ""
                    Dim outRows() As DataRow
                    Dim outItemRows() As DataRow
                    Dim firstRwBalData As Integer = 0
                    Dim outItemFistrow As Integer = 0

                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    For Each winrow As DataRow In fetchedData.Rows
                        ' Output is triggered by a change from the previous OUT_ID, so rows of an
                        ' invoice must be adjacent or the invoice is emitted again.
                        If prevOutId <> Val(winrow("OUT_ID")) Then
                            prevOutId = Val(winrow("OUT_ID"))
                            outItemFistrow = 0
                            prevOutItemId = ""
                            outRows = fetchedData.Select("OUT_ID=" & "'" & prevOutId & "'")

                            For j As Integer = 0 To outRows.Length - 1
                                ' Item ids are compared as upper-cased text, so ids differing only
                                ' in case count as the same item here.
                                If prevOutItemId <> outRows(j)("ITEMID").ToString.ToUpper Then
                                    prevOutItemId = outRows(j)("ITEMID").ToString.ToUpper

                                    firstRwBalData = 0
                                    outItemRows = fetchedData.Select("OUT_ID=" & "'" & prevOutId & "' and ITEMID=" & "'" & prevOutItemId & "'")

                                    For k As Integer = 0 To outItemRows.Length - 1
                                        row = finalDataTable.NewRow()
                                        'asign header datatable
                                        For Each rowhead As DataColumn In headerDataTable.Columns
                                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                                        Next
                                        If firstRwBalData = 0 Then

                                            'Asign all fetchedData 
                                            For Each wRow As DataColumn In fetchedData.Columns
                                                ' The invoice's very first row gets every column.
                                                ' The first row of each later item omits columns
                                                ' containing OUT_VHNO, OUT_NO or OUT_DT, so the
                                                ' invoice number and date print once per invoice.
                                                If outItemFistrow = 0 Then
                                                    row.Item(wRow.ColumnName) = outItemRows(k)(wRow.ColumnName)
                                                Else
                                                    If Not wRow.ColumnName.ToUpper.Contains("OUT_VHNO") Then
                                                        If Not wRow.ColumnName.ToUpper.Contains("OUT_NO") Then
                                                            If Not wRow.ColumnName.ToUpper.Contains("OUT_DT") Then
                                                                row.Item(wRow.ColumnName) = outItemRows(k)(wRow.ColumnName)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next

                                            outItemFistrow = 1
                                        Else

                                            'duplicate rows leave invoice, item, balance and amount columns blank
                                            For Each wRow As DataColumn In fetchedData.Columns
                                                ' Later rows of an item also drop any column
                                                ' containing OUT_, ITEM_NAME, BALQTY, BALPCS,
                                                ' BAL_PCSQTY or AMOUNT, matched as substrings.
                                                ' Amounts and balances thus print once per item.
                                                If Not wRow.ColumnName.ToUpper.Contains("OUT_") Then
                                                    If Not wRow.ColumnName.ToUpper.Contains("ITEM_NAME") Then
                                                        If Not wRow.ColumnName.ToUpper.Contains("BALQTY") Then
                                                            If Not wRow.ColumnName.ToUpper.Contains("BALPCS") Then
                                                                If Not wRow.ColumnName.ToUpper.Contains("BAL_PCSQTY") Then
                                                                    If Not wRow.ColumnName.ToUpper.Contains("AMOUNT") Then
                                                                        row.Item(wRow.ColumnName) = outItemRows(k)(wRow.ColumnName)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                        finalDataTable.Rows.Add(row)
                                        firstRwBalData = 1
                                    Next
                                End If
                            Next
                        End If
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                    outRows = Nothing
                    outItemRows = Nothing

                ' Journal register. Rows are appended per distinct voucher heading by
                ' AddJournalRegisterData, and the progress bar counts headings.
                Case PRINTMODEL.JOURNAL_REGISTER_FORMAT_2
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    ' ToTable with distinct True keeps one row per VH_HEADER value, in order of
                    ' first appearance.
                    fetchedReportTitleData = fetchedData.DefaultView.ToTable(True, "VH_HEADER")

                    If Not IsNothing(_PROGRESSBAR) Then
                        ' Maximum is reset to the number of headings, because this loop steps once
                        ' per heading, not per fetched row.
                        _PROGRESSBAR.Properties.Maximum = fetchedReportTitleData.Rows.Count
                    End If
                    For Each vhRow As DataRow In fetchedReportTitleData.Rows
                        ' The helper receives the heading, the output table, the full fetched data
                        ' and the header table, and adds that heading's rows to finalDataTable
                        ' itself.
                        AddJournalRegisterData(vhRow("VH_HEADER"), finalDataTable, fetchedData, headerDataTable)
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next
                ' Student list. Each row gets a PHOTO byte array, and the three date columns are
                ' turned into formatted text.
                Case PRINTMODEL.ITRACK_STUDENT_LIST
                    ' PHOTO is added before the fetched columns and after the header columns; it
                    ' has no default, so it is set on every row below.
                    finalDataTable.Columns.Add("PHOTO", GetType(Byte()))
                    For Each col As DataColumn In fetchedData.Columns
                        Select Case col.ColumnName.ToUpper
                            Case "COM_DATE", "VAN_DATE", "FEES_DATE"
                                ' These date columns are retyped to String in the output so they
                                ' can hold formatted text or an empty string.
                                finalDataTable.Columns.Add(col.ColumnName, GetType(String))
                            Case Else
                                finalDataTable.Columns.Add(col.ColumnName, col.DataType)
                        End Select
                    Next
                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            Select Case dcol.ColumnName.ToUpper
                                Case "COM_DATE", "VAN_DATE", "FEES_DATE"
                                    ' Both the cell and the fixed literal are parsed with
                                    ' DateTime.Parse under the current culture. A cell equal to
                                    ' that literal prints empty; any other date prints as
                                    ' dd/MM/yyyy. A cell that cannot be parsed raises an exception
                                    ' reported by the Catch block.
                                    If DateTime.Parse(winrow(dcol.ColumnName)) = DateTime.Parse("26/05/1979") Then
                                        row.Item(dcol.ColumnName) = ""
                                    Else
                                        row.Item(dcol.ColumnName) = DateTime.Parse(winrow(dcol.ColumnName)).ToString("dd/MM/yyyy")
                                    End If
                                Case Else
                                    row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                            End Select
                        Next
                        ' The photo comes from the images\students folder under the application
                        ' directory, using img_name. The third argument is True only when GENDER
                        ' reads MALE, ignoring case.
                        If winrow("GENDER").ToString.ToUpper = "MALE" Then
                            row("PHOTO") = ImageToBytes(My.Application.Info.DirectoryPath & "\images\students\", winrow("img_name"), True, True)
                        Else
                            row("PHOTO") = ImageToBytes(My.Application.Info.DirectoryPath & "\images\students\", winrow("img_name"), False, True)
                        End If

                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                        finalDataTable.Rows.Add(row)

                    Next
                ' Balance-amount report. It copies rows, dropping some when the entry-date-wise
                ' option is on.
                Case PRINTMODEL.ALIKE_BALANCE_AMT_DESC_REPORT
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    For Each winrow As DataRow In fetchedData.Rows
                        If _ReportParamEntryDateWise = True Then
                            ' When entry-date-wise is on, rows whose BIL_GARRETRA reads as 0
                            ' (including empty or non-numeric values) are dropped. The progress
                            ' bar still advances for them.
                            If Not (Val(winrow("BIL_GARRETRA")) = 0) Then
                                row = finalDataTable.NewRow
                                For Each rowhead As DataColumn In headerDataTable.Columns
                                    row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                                Next
                                For Each dcol As DataColumn In fetchedData.Columns
                                    If _ReportParamEntryDateWise = False Then
                                        row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                    Else
                                        If Not (Val(winrow("BIL_GARRETRA")) = 0) Then
                                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                        End If
                                    End If
                                Next
                                finalDataTable.Rows.Add(row)
                            End If
                        Else
                            ' With the option off, every fetched row is copied unchanged.
                            row = finalDataTable.NewRow
                            For Each rowhead As DataColumn In headerDataTable.Columns
                                row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                            Next
                            For Each dcol As DataColumn In fetchedData.Columns
                                If _ReportParamEntryDateWise = False Then
                                    row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                Else
                                    If Not (Val(winrow("BIL_GARRETRA")) = 0) Then
                                        row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                    End If
                                End If
                            Next
                            finalDataTable.Rows.Add(row)
                        End If

                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()

                    Next

                ' Receipt register. When entry-date-wise is on, a receipt expands into one output
                ' row per bill detail. Otherwise it gets one row whose *_COMN columns repeat its
                ' own bill and receipt values.
                Case PRINTMODEL.RECEIPT_REGISTER_WITH_BILL_DETAILS
                    Dim billDetailNo As Integer = 0
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    ' The *_COMN columns give every output row, expanded or not, the same set of
                    ' bill fields to bind to; they have no defaults.
                    finalDataTable.Columns.Add("BNO_COMN", GetType(String))
                    finalDataTable.Columns.Add("BDT_COMN", GetType(DateTime))
                    finalDataTable.Columns.Add("BIL_AMT_COMN", GetType(Double))
                    finalDataTable.Columns.Add("RECDAMT_COMN", GetType(Double))
                    finalDataTable.Columns.Add("RECDDT_COMN", GetType(DateTime))
                    finalDataTable.Columns.Add("RGAMT_COMN", GetType(Double))
                    finalDataTable.Columns.Add("RGPAID_COMN", GetType(Double))
                    finalDataTable.Columns.Add("REMARKS_COMN", GetType(String))

                    For Each winrow As DataRow In fetchedData.Rows
                        ' Reset per receipt, so the first bill detail of each receipt fills the
                        ' row already holding the receipt's data.
                        billDetailNo = 0
                        row = finalDataTable.NewRow()
                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next
                        If _ReportParamEntryDateWise Then
                            tdsDT.Reset()
                            tdsDT.Clear()
                            ' Bill details are fetched per receipt from BIL_ID. The reassignment
                            ' replaces the table object, and Finally disposes whichever table
                            ' tdsDT holds last.
                            tdsDT = GetBillDetails(winrow("BIL_ID"))
                            If tdsDT.Rows.Count > 0 Then
                                For Each billRow As DataRow In tdsDT.Rows
                                    ' From the second detail on, a fresh row is made. Header
                                    ' columns are not copied onto it and stay DBNull.
                                    If billDetailNo > 0 Then
                                        row = finalDataTable.NewRow()
                                        For Each dcol As DataColumn In fetchedData.Columns
                                            ' Only String-typed fetched columns are copied to the
                                            ' extra rows, minus CO_SHRT and RECD_DT. Numeric and
                                            ' date columns stay DBNull, so receipt amounts are not
                                            ' repeated. Example: a receipt covering three bills
                                            ' gives three rows, and only the first carries its
                                            ' amounts and header values.
                                            If Mid(dcol.DataType.Name.ToUpper, 1, 3).ToUpper = "STR" Then
                                                Select Case dcol.ColumnName.ToUpper
                                                    Case "CO_SHRT", "RECD_DT"
                                                    Case Else
                                                        row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                                End Select
                                            End If
                                        Next
                                    End If
                                    ' Each detail row fills all eight *_COMN columns from the
                                    ' detail table's columns of the same names.
                                    row("BNO_COMN") = billRow("BNO_COMN")
                                    row("BDT_COMN") = billRow("BDT_COMN")
                                    row("BIL_AMT_COMN") = billRow("BIL_AMT_COMN")
                                    row("RECDAMT_COMN") = billRow("RECDAMT_COMN")
                                    row("RECDDT_COMN") = billRow("RECDDT_COMN")
                                    row("RGAMT_COMN") = billRow("RGAMT_COMN")
                                    row("RGPAID_COMN") = billRow("RGPAID_COMN")
                                    row("REMARKS_COMN") = billRow("REMARKS_COMN")
                                    If billDetailNo = 0 Then billDetailNo = 1
                                    finalDataTable.Rows.Add(row)
                                Next
                            Else
                                ' With no detail rows, the receipt's own bill number, date and
                                ' amounts fill the *_COMN columns, and the remarks get a single
                                ' space.
                                row("BNO_COMN") = winrow("BILNO")
                                row("BDT_COMN") = winrow("BILDATE")
                                row("BIL_AMT_COMN") = winrow("ACTUAL_RECAMT")
                                row("RECDAMT_COMN") = winrow("RECD_AMT")
                                row("RECDDT_COMN") = winrow("RECD_DT")
                                row("RGAMT_COMN") = winrow("RG_AMT")
                                row("RGPAID_COMN") = winrow("RG_PAID")
                                row("REMARKS_COMN") = " "
                                finalDataTable.Rows.Add(row)
                            End If
                        Else
                            row("BNO_COMN") = winrow("BILNO")
                            row("BDT_COMN") = winrow("BILDATE")
                            row("BIL_AMT_COMN") = winrow("ACTUAL_RECAMT")
                            row("RECDAMT_COMN") = winrow("RECD_AMT")
                            row("RECDDT_COMN") = winrow("RECD_DT")
                            row("RGAMT_COMN") = winrow("RG_AMT")
                            row("RGPAID_COMN") = winrow("RG_PAID")
                            row("REMARKS_COMN") = " "
                            finalDataTable.Rows.Add(row)
                        End If
                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                    Next

                ' GSTR-1 report. The tax and amount columns get their sign from the menu type
                ' range and the SHOW_IN_GSTR1 flag.
                Case PRINTMODEL.GSTR1_REPORT
                    For Each dCol As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(dCol.ColumnName, dCol.DataType)
                    Next
                    Dim taxmnuty As Object
                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow()

                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next
                        For Each dcol As DataColumn In fetchedData.Columns
                            Select Case dcol.ColumnName.ToUpper
                                Case "TAMT", "TOT_SGST",
                                     "TOT_CGST", "TOT_IGST",
                                     "TAXBLE_AMT", "IGST_AMT",
                                     "CGST_AMT", "SGST_AMT",
                                     "IG_5_TAMT", "IG_12_TAMT",
                                     "IG_18_TAMT", "IG_28_TAMT",
                                     "S_2_5_AMT", "S_6_AMT",
                                     "S_9_AMT", "S_14_AMT",
                                     "C_2_5_AMT", "C_6_AMT",
                                     "C_9_AMT", "C_14_AMT"

                                    ' MENU_TPE is kept as Object, and the ranges below compare it
                                    ' through late binding.
                                    taxmnuty = winrow("MENU_TPE")
                                    Select Case taxmnuty
                                        ' Types 601 to 799 always negate the listed amounts.
                                        ' Example: MENU_TPE 705 with TAMT 1180 gives -1180.
                                        Case 701 To 799, 601 To 699
                                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName) * (-1)
                                        Case 801 To 899
                                            ' Types 801 to 899 are negated when SHOW_IN_GSTR1
                                            ' reads 0 and kept positive otherwise.
                                            If Val(winrow("SHOW_IN_GSTR1")) = 0 Then
                                                row.Item(dcol.ColumnName) = (winrow.Item(dcol.ColumnName) * (-1))
                                            Else
                                                row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                            End If
                                        Case 901 To 999
                                            ' Types 901 to 999 work the other way round: kept when
                                            ' SHOW_IN_GSTR1 reads 0 and negated otherwise. Any
                                            ' other type keeps its sign.
                                            If Val(winrow("SHOW_IN_GSTR1")) = 0 Then
                                                row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                            Else
                                                row.Item(dcol.ColumnName) = (winrow.Item(dcol.ColumnName) * (-1))
                                            End If
                                        Case Else
                                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                                    End Select

                                Case Else
                                    row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                            End Select
                        Next

                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                        finalDataTable.Rows.Add(row)

                    Next
                ' Any model without its own branch gets header values followed by every fetched
                ' column unchanged.
                Case Else
                    For Each col As DataColumn In fetchedData.Columns
                        finalDataTable.Columns.Add(col.ColumnName, col.DataType)
                    Next

                    For Each winrow As DataRow In fetchedData.Rows
                        row = finalDataTable.NewRow

                        For Each rowhead As DataColumn In headerDataTable.Columns
                            row.Item(rowhead.ColumnName) = headerDataTable.Rows(0).Item(rowhead.ColumnName)
                        Next

                        For Each dcol As DataColumn In fetchedData.Columns
                            row.Item(dcol.ColumnName) = winrow.Item(dcol.ColumnName)
                        Next

                        If Not IsNothing(_PROGRESSBAR) Then
                            _PROGRESSBAR.EditValue += 1
                        End If
                        Application.DoEvents()
                        finalDataTable.Rows.Add(row)
                    Next
            End Select


        Catch ex As Exception
            ' The error is shown with the method name prefixed. No rethrow happens, so the caller
            ' still receives the partly built table from the Return below.
            XtraMessageBox.Show("[GetFinalReportData]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and on error: resets the bar, disposes the helper tables created at
            ' the top and restores the cursor. finalDataTable is not disposed because it is the
            ' return value.
            If Not IsNothing(_PROGRESSBAR) Then _PROGRESSBAR.EditValue = 0
            headerDataTable.Dispose()
            tdsDT.Dispose()
            AddLessMaster.Dispose()
            fetchedReportTitleData.Dispose()
            row = Nothing
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        ' Returns the table in whatever state it reached, including header-only or partly filled
        ' after a caught exception.
        Return finalDataTable
    End Function

End Class
