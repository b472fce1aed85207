' Supports the payment voucher form's posting, bill-total and printing work. Database helpers read
' bill totals and add/less account IDs with MySQL queries, run the Update_bill_pending stored
' procedure, and post GARRETRA ledger rows through Services.SaveGARRETRATransaction using values
' from flx_main rows. In-memory lookups filter DTABLE_BILLS and DTBLE_PAYMENTS by rowid and bill
' ID. Printing starts at btn_Print_Click and goes to PrintCall, which uses either a Windows dialog
' and preview or a settings-driven print, depending on the company's CO_CHQ_PNT_MODE option. Most
' methods pass errors to Exceptions with their own name and do not rethrow, so callers get default
' values such as 0, Nothing, an empty table or False.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Definitions
Imports GARRETRA.ConstantsFunctions.Startup

Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

#Region "DECLARED VARIABLES"

#End Region

#Region "FUNCTIONS"

    ''' <summary>
    ''' Returns the AcTrnasID of add/less master row alid, which SavePaymentALSASTransaction uses as
    ''' the posting account. It returns 0 when no row matches or the query fails. If several rows
    ''' match, the last one read wins.
    ''' </summary>
    Private Function GetALACID(ByVal alid As Integer) As Integer
        Dim RETURN_VALUE As Integer = 0
        Dim sSQLc As String = ""
        Try
            sSQLc = "SELECT AcTrnasID FROM addless_master WHERE (TrnasID=" & alid & ");"
            For Each drow As DataRow In Services.ExecuteQuery(sSQLc, CType(Nothing, MySqlConnection)).Tables(0).Rows
                ' Val turns a non-numeric or empty value into 0.
                RETURN_VALUE = Val(drow("AcTrnasID"))
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetALACID")
        End Try
        Return RETURN_VALUE
    End Function

    ''' <summary>
    ''' Reloads DTBLE_RECENT_BILL_PAY with the bill rows (TypeID -1) of slip mSlipid, each joined to
    ''' its bill's RecPayAmount from billmaster.
    ''' </summary>
    Private Sub GetRecentSlipbilldata(ByVal mSlipid As Integer)
        Dim sSQLc As String = "SELECT recdtrn_trans.BillID,recdtrn_trans.DrAmount,billmaster.RecPayAmount " &
                              "FROM  recdtrn_trans INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " &
                              "WHERE (SlipID = " & mSlipid & ") AND (TypeID = -1);"
        Try
            ' Reset clears both rows and columns, so the fill rebuilds the schema from this query
            ' and no rows from an earlier slip remain. On error the table stays empty.
            DTBLE_RECENT_BILL_PAY.Reset()
            Using da As New MySqlDataAdapter(sSQLc, conn)
                da.Fill(DTBLE_RECENT_BILL_PAY)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetRecentSlipbilldata")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a one-row table for bill pbillid. TOT_AL is the sum of ALOutPut over its add/less
    ''' rows (ALAccID &gt; 0). TOT_PAY is billmaster's PY_RECD_AMT plus the sum of DrAmount over its
    ''' payment rows (TypeID -2). For example, ALOutPut 50 and 25 give TOT_AL 75, and PY_RECD_AMT
    ''' 1000 with payments of 300 and 200 gives TOT_PAY 1500. All three queries run on the form's
    ''' conn through one command.
    ''' </summary>
    Private Function GetPaymentDetails(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim avQReader As MySqlDataReader = Nothing

        Dim TOT_AL As Double = 0
        Dim TOT_PAY As Double = 0
        Dim sPendingpayamount As Double = 0

        Dim sSQLc As String = ""
        Try
            With dt
                .Columns.Add("TOT_AL", GetType(Double))
                .Columns.Add("TOT_PAY", GetType(Double))
            End With

            ' With GROUP BY on a single bill there is at most one result row. When no row matches,
            ' no row comes back at all, so IFNULL does not apply and TOT_AL keeps its 0.
            sSQLc = "SELECT IFNULL(SUM(recdtrn_trans.ALOutPut),0) AS TOT_AL " &
                                "FROM recdtrn_trans " &
                                "WHERE (recdtrn_trans.`ALAccID`>0 AND recdtrn_trans.`BillID`=" & pbillid & ") " &
                                "GROUP BY recdtrn_trans.BillID;"

            Dim avQCmd = conn.CreateCommand
            avQCmd.CommandTimeout = conn.ConnectionTimeout
            avQCmd.CommandText = sSQLc
            avQReader = avQCmd.ExecuteReader
            ' At most one row is read, so the loop simply captures that value if it exists.
            While (avQReader.Read)
                TOT_AL = avQReader.GetDouble(0)
            End While
            ' The reader is closed before the same command runs again, because a MySqlConnection
            ' allows only one open reader at a time.
            If Not IsNothing(avQReader) Then
                avQReader.Close()
            End If

            sSQLc = "SELECT IFNULL(SUM(recdtrn_trans.DrAmount),0) AS TOT_PAY " &
                                "FROM recdtrn_trans " &
                                "WHERE recdtrn_trans.TypeID =-2 AND (recdtrn_trans.BillID =" & pbillid & ") " &
                                "GROUP BY recdtrn_trans.BillID;"
            avQCmd.CommandText = sSQLc
            avQReader = avQCmd.ExecuteReader
            While (avQReader.Read)
                TOT_PAY = avQReader.GetDouble(0)
            End While
            If Not IsNothing(avQReader) Then
                avQReader.Close()
            End If

            sSQLc = "SELECT PY_RECD_AMT FROM billmaster where (TrnasID=" & pbillid & ");"
            avQCmd.CommandText = sSQLc
            avQReader = avQCmd.ExecuteReader
            While (avQReader.Read)
                sPendingpayamount = avQReader.GetDouble(0)
            End While

            avQCmd.Dispose()
            ' The row is added only after all three queries succeed. On error the table has its
            ' columns but no rows, which GetBillPayDetals handles as the zero case.
            Dim adtrow As DataRow = dt.NewRow
            adtrow("TOT_AL") = TOT_AL
            adtrow("TOT_PAY") = sPendingpayamount + TOT_PAY
            dt.Rows.Add(adtrow)
            adtrow = Nothing

        Catch ex As Exception
            Exceptions(ex.Message, "GetPaymentDetails")
        Finally
            ' Closes whichever reader is still open, including the third one, which the Try block
            ' leaves open.
            If Not IsNothing(avQReader) Then
                avQReader.Close()
            End If
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Recomputes a bill's pending amounts and Tallied flag. Totals come from GetPaymentDetails.
    ''' UpdatePending, the GARRETRA update and SetRemoveFlg run on a separate connection opened
    ''' here.
    ''' </summary>
    Private Sub GetBillPayDetals(ByVal pbillid As Integer, ByVal pUpd As String)
        Dim dt As New DataTable
        Dim mysqlconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mysqlconn.Open()
            dt = GetPaymentDetails(pbillid, conn)
            ' GetPaymentDetails returns at most one row, so the loop body runs at most once.
            If dt.Rows.Count > 0 Then
                For Each mval As DataRow In dt.Rows
                    UpdatePending(pbillid, pUpd, Val(mval("TOT_PAY")), Val(mval("TOT_AL")), 0, mysqlconn)
                    'set tallied status
                    Services.ExecuteQuery("UPDATE GARRETRA SET Tallied='" & pUpd & "' WHERE BillID=" & pbillid, True, mysqlconn)
                Next
            Else
                ' An empty totals table, which GetPaymentDetails returns when it fails, resets the
                ' pending amounts to zero and Tallied to '0'.
                UpdatePending(pbillid, "0", 0, 0, 0, mysqlconn)
                Services.ExecuteQuery("UPDATE GARRETRA SET Tallied='0' WHERE BillID=" & pbillid, True, mysqlconn)
            End If

            SetRemoveFlg(pbillid, mysqlconn)
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillPayDetals")
        Finally
            ' State 0 is ConnectionState.Closed, so the connection is closed only if it was
            ' actually opened.
            If CInt(mysqlconn.State) <> 0 Then
                mysqlconn.Close()
            End If
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Posts flx_main row mRow as a "PAY" ledger entry for voucher pVoucher, taking the date,
    ''' amount, cheque number and remarks from the grid. Cheque number and remarks are trimmed and
    ''' upper-cased. A blank or unparsable date makes Date.Parse throw, so nothing is posted.
    ''' </summary>
    Private Sub SaveGARRETRATransactions(ByVal mRow As Integer, ByVal pVoucher As Integer, ByVal payid As Integer, ByVal pPartyID As Integer)
        Try
            Services.SaveGARRETRATransaction(pVoucher,
                         payid, "", pPartyID,
                         _mnuAcTransID, _coid, _mnuType,
                         Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)),
                         Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)),
                         0,
                         flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper,
                         CDate(flx_main.GetDataDisplay(mRow, fcolMain.dates)),
                         0,
                         0, 0, flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper,
                         garretra_tallied, _UserID, txt_Slip.Text, Date.Parse(garretra_clearingdate), "0", -2, 0, 0, 0, 0, _AcYear, True,
                         conn, 0, False, 0, False, 0, "", "PAY", "", "", garretra_tallied1, CDate(garretra_clearingdate1), False, 0)
        Catch ex As Exception
            ' Errors are reported under the name SaveGARRETRATransaction, not the method's own
            ' name.
            Exceptions(ex.Message, "SaveGARRETRATransaction")
        End Try
    End Sub

    ''' <summary>
    ''' Posts one add/less row drow as a "PAAL" ledger entry against the account that GetALACID
    ''' finds for drow("alid"). The entry date comes from the currently selected flx_main row, so
    ''' flx_main.Row must point at the voucher being saved when this is called.
    ''' </summary>
    Private Sub SavePaymentALSASTransaction(ByVal drow As DataRow, ByVal pVoucher As Integer,
                                            ByVal mbillno As String, ByVal mpartyid As Integer, ByVal mchequeno As String,
                                            ByVal mchequedt As Date, ByVal ptallied As String, ByVal mysqlcon As MySqlConnection)
        Dim hideAl As Boolean = False
        Try
            ' "add" in any case gives hideAl False. Any other behaviour, including empty, gives
            ' True. The value is passed in the call's hide flag position.
            Dim mBehavior = drow("alBehavior").ToString.ToUpper()
            If mBehavior = "add".ToUpper Then
                hideAl = False
            Else
                hideAl = True
            End If

            Services.SaveGARRETRATransaction(pVoucher,
                         drow("Billid"), mbillno, mpartyid,
                         GetALACID(drow("alid")), _coid, _mnuType,
                         Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)),
                         Val(drow("amt")),
                         0,
                         mchequeno,
                         mchequedt,
                         0,
                         0, 0, drow("remarks"),
                         ptallied, _UserID,
                         txt_Slip.Text,
                         Date.Parse(garretra_clearingdate),
                         "0",
                         Val(drow("alid")),
                         Val(drow("rateamount")),
                         Val(drow("onamount")), 0, 0,
                         _AcYear, hideAl, mysqlcon, 0, False, 0, False, 0, "", "PAAL", "", "", garretra_tallied1, CDate(garretra_clearingdate1), False, 0)

        Catch ex As Exception
            Exceptions(ex.Message, "SavePaymentALSASTransaction")
        End Try

    End Sub

    ''' <summary>
    ''' Runs stored procedure Update_bill_pending for one bill inside its own transaction on
    ''' mysqlcon. It commits on success and rolls back on failure, without rethrowing, so the caller
    ''' carries on either way. mysqlcon must already be open.
    ''' </summary>
    Private Sub UpdatePending(ByVal billid As Integer, ByVal mUpd As String, ByVal pAmt As Double, ByVal pALAmt As Double, ByVal RG_AMT As Double, ByVal mysqlcon As MySqlConnection)
        Dim sCmd As MySqlCommand = Nothing
        Dim sTrans As MySqlTransaction = Nothing
        Try
            sCmd = mysqlcon.CreateCommand
            sTrans = mysqlcon.BeginTransaction()
            sCmd.CommandTimeout = mysqlcon.ConnectionTimeout
            sCmd.CommandType = CommandType.StoredProcedure
            sCmd.CommandText = "Update_bill_pending"
            ' The command must be enlisted in the transaction begun above, or executing it on a
            ' connection with an active transaction fails.
            sCmd.Transaction = sTrans
            ' The parameter names must match those declared by Update_bill_pending.
            sCmd.Parameters.AddWithValue("pRecPayAmount", pAmt)
            sCmd.Parameters.AddWithValue("pTOT_AL", pALAmt)
            sCmd.Parameters.AddWithValue("pUpd", mUpd)
            sCmd.Parameters.AddWithValue("pTrnasID", billid)
            sCmd.Parameters.AddWithValue("pRG_AMT", RG_AMT)
            sCmd.ExecuteNonQuery()
            sTrans.Commit()
        Catch ex As Exception
            If sTrans IsNot Nothing Then sTrans.Rollback()
            Exceptions(ex.Message, "UpdatePending")
        Finally
            sCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the DTABLE_BILLS rows that belong to main-grid rowid prowid. DataTable.Select gives
    ''' an empty array when nothing matches. Nothing comes back only after an error.
    ''' </summary>
    Private Function GetbillEntries(ByVal prowid As Integer) As DataRow()
        Dim ReturnValue As DataRow() = Nothing
        Try
            ReturnValue = DTABLE_BILLS.Select("rowid='" & prowid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetbillEntries : Construction 1")
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same lookup, narrowed to one bill of that main row.
    ''' </summary>
    Private Function GetbillEntries(ByVal prowid As Integer, ByVal billid As Integer) As DataRow()
        Dim ReturnValue As DataRow() = Nothing
        Try
            ReturnValue = DTABLE_BILLS.Select("rowid='" & prowid & "' AND Billid='" & billid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetbillEntries : Construction 2")
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the DTBLE_PAYMENTS rows for bill pbillid under main row rowid. It returns an empty
    ''' array when none match and Nothing on error.
    ''' </summary>
    Private Function GetPaymentEntries(ByVal pbillid As Integer, ByVal rowid As Integer) As DataRow()
        Dim ReturnValue As DataRow() = Nothing
        Try
            ReturnValue = DTBLE_PAYMENTS.Select("billid='" & pbillid & "' AND rowid='" & rowid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetPaymentEntries")
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns True as soon as any row has types "PAYMENT" and a nonzero amt. For example, rows
    ''' (PAYMENT, 0) and (PAYMENT, 120) give True at the second row. An empty array gives False. A
    ''' Nothing array throws inside the Try, which also ends in False.
    ''' </summary>
    Private Function CheckPaymentEntry(ByVal dRow As DataRow()) As Boolean
        Dim retBool As Boolean = False
        Try
            For r As Integer = 0 To dRow.Length - 1
                If dRow(r)("types") = "PAYMENT" Then
                    If Val(dRow(r)("amt")) <> 0 Then
                        retBool = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            retBool = False
            Exceptions(ex.Message, "CheckPaymentEntry")
        End Try
        Return retBool
    End Function

#End Region

#Region "PRINT FUNCTIONS"

    ''' <summary>
    ''' Writes a text-mode pay-in slip through MIVOTOR.DosPrint: the account name, slip number,
    ''' account remark and company address, then a column header, the total and the total in words,
    ''' and signature lines, before ejecting the page and printing. It reads row 0 of DTBLE_ACMASTER
    ''' and DTBLE_COMPANY, so an empty table throws and nothing is printed.
    ''' </summary>
    Private Sub GeneratePrint()
        Dim Str1 As String = ""
        Dim DosPrint As New MIVOTOR.DosPrint

        Dim mtotal As Double = 0.0

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            DosPrint.WriteLine(ChrW(14) & Chr(27) & Chr(119) & Chr(49) & DTBLE_ACMASTER.Rows(0)("AcName") & ChrW(20) & Chr(27) & Chr(119) & Chr(48), "N")
            DosPrint.WriteLine(Space(55) & "SlipNo : " & txt_Slip.Text, "N")
            DosPrint.WriteLine("Current Account Pay - in - slip", "N")
            DosPrint.WriteLine("For the credit of " & DTBLE_ACMASTER.Rows(0)("Remark"), "N")
            DosPrint.WriteLine(Chr(27) & Chr(69) & DTBLE_COMPANY.Rows(0)("CoName") & Chr(27) & Chr(70), "N")
            DosPrint.WriteLine(DTBLE_COMPANY.Rows(0)("CoShopNo"), "N")
            DosPrint.WriteLine(DTBLE_COMPANY.Rows(0)("CoStreetRd"), "N")
            DosPrint.WriteLine(DTBLE_COMPANY.Rows(0)("CoOthers"), "N")
            DosPrint.WriteLine(DTBLE_COMPANY.Rows(0)("CityName"), "N")
            DosPrint.WriteLine("-----------------------------------------------------------------------------------", "N")
            DosPrint.WriteLine("Sr Cheque No. Bank       Date           Amount  Party               Remark     ", "N")
            DosPrint.WriteLine("-----------------------------------------------------------------------------------", "N")

            With flx_main
                For rl As Integer = 1 To .Rows.Count - 1

                Next
            End With
            DosPrint.WriteLine("-----------------------------------------------------------------------------------", "N")

            ' MIVOTOR.Class1.Str formats mtotal in a width of 10 with 2 decimals, matching the
            ' Amount column.
            DosPrint.WriteLine(Space(24) & "Total ----->" & MIVOTOR.Class1.Str(mtotal, 10, 2), "N")

            DosPrint.WriteLine("===================================================================================", "N")
            DosPrint.WriteLine(MIVOTOR.Class1.RupeesToWord(mtotal, "", ""), "N")
            DosPrint.WriteLine("===================================================================================", "N")
            DosPrint.WriteLine(Space(33) & "Desposited By : " & DTBLE_COMPANY.Rows(0)("CoName"), "N")
            DosPrint.WriteLine("", "N")
            DosPrint.WriteLine("Officer's Initial ____________", "N")
            DosPrint.WriteLine(Space(33) & "Signature", "N")
            DosPrint.PageEject(-1)
            DosPrint.Print(True)

        Catch ex As Exception
            Exceptions(ex.Message, "GeneratePrint")
        Finally
            ' The wait cursor is restored here, whether printing succeeded or failed.
            Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' A row whose trid is 0 has not been saved yet, so it cannot be printed.
    ''' </summary>
    Private Sub btn_Print_Click(sender As Object, e As EventArgs) Handles btn_Print.Click
        Dim pbillid As Integer = 0
        If flx_main.Rows.Count > 0 Then
            pbillid = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid))
            If pbillid = 0 Then
                MessageBox.Show("Please select a saved voucher to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                PrintCall(pbillid)
            End If
        Else
            MessageBox.Show("Please select a Voucher to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Prints voucher pbillid and does nothing when pbillid is not positive. When CO_CHQ_PNT_MODE
    ''' is "WINDOWS" in any case, it uses the print dialog and frmPreview. Any other mode loads
    ''' print formats for this menu from the settings table and prints through PrintSamples.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer)
        Dim MdbTempTable As New DataTable
        Dim PrintBlank As Boolean = False
        Dim NoCopies As Integer = 0
        Dim PrintFormName As String = ""
        Dim debugMode As Boolean = True
        Dim menuDescr As String = ""
        Dim getopt As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
        Dim CheckqueAmount As Double = 0
        Dim fRow As Integer = 0

        Try
            If pbillid > 0 Then

                If getopt.CO_CHQ_PNT_MODE.ToUpper = "WINDOWS" Then
                    Cursor = Cursors.WaitCursor

                    Dim printDlg As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.PAYMENTPRNT, "")
                    printDlg.ShowMeNow(MdiParent, _mnuType, _coid, _AcYear, Nothing)

                    If printDlg.Cancelled = False Then

                        Dim printFrm As New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                        ' GetCheckqueAmount returns -1 when no grid row carries this trid.
                        CheckqueAmount = GetCheckqueAmount(pbillid, fRow)
                        If CheckqueAmount = -1 Then
                            MessageBox.Show("Could not print the data. Invalid voucher row selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Cursor = Cursors.Default
                            Exit Sub
                        End If

                        ' The voucher option prints the single voucher with its own amount. Every
                        ' other option prints the whole slip, keyed by slip number and totalled by
                        ' GetSlipTotal.
                        Select Case printDlg.PrintOptionIndex
                            Case GARRETRA.Common.Enumerations.PRINTOPTION.VOUCHER
                                printFrm.TransactionID = pbillid
                                printFrm.NetAmount = CheckqueAmount
                            Case Else
                                printFrm.TransactionID = Val(txt_Slip.Text)
                                printFrm.NetAmount = GetSlipTotal()
                        End Select

                        printFrm.BarCodeValue = ""
                        printFrm.CompanyID = _coid
                        printFrm.PrintPreview = printDlg.PrintPreview
                        printFrm.ReportLayout = printDlg.ReportLayOut
                        printFrm.Copies = printDlg.Copies
                        printFrm.PrinterName = printDlg.PrinterName
                        If printFrm.Print(MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.PAYMENTPRNT,
                                            printDlg.PrintOption, conn, Nothing, txt_Slip.Text,
                                            _mnuType, 0, 0, False, "btrans", False) Then
                        End If
                    End If

                    Cursor = Cursors.Default
                Else   'Dosprinting

                    If debugMode = False Then
                        menuDescr = _mnuName.ToString.ToUpper
                    Else
                        menuDescr = "payment cheque"
                    End If

                    menuDescr = _mnuName.ToString.ToUpper
                    ' companyId IN (current company, 0) loads both company-specific settings rows
                    ' and the shared rows stored under company 0.
                    Using datadaptr As New MySqlDataAdapter("select * from settings where menu_descr = @menuDescr  and companyId  in ( " & _coid.ToString & ", 0 ) ", conn)
                        datadaptr.SelectCommand.Parameters.AddWithValue("@menuDescr", menuDescr.ToUpper)
                        datadaptr.Fill(MdbTempTable)
                    End Using

                    If MdbTempTable.Rows.Count > 0 Then
                        With New PrintDialog.dialogfrm
                            .ShowPrintDialog(MdiParent, _mnuType, _coid, MdbTempTable)
                            NoCopies = .GetCopies
                            PrintFormName = .GetFormat
                            ' A copy count of 0 prints nothing and shows no message. A positive
                            ' count with an empty format shows the invalid-format message.
                            If NoCopies > 0 Then
                                If PrintFormName <> "" Then
                                    For C As Integer = 1 To NoCopies
                                        Using Slip As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                            Slip.nTransid = pbillid 'filter record based
                                            ' The format is read as "Name(Value)". For example,
                                            ' "Cheque(CHQ1)" splits into "Cheque" and "CHQ1)", and
                                            ' cutting the last character passes "CHQ1" first and
                                            ' "Cheque" second. A format without "(" prints nothing
                                            ' and shows no message.
                                            If PrintFormName.ToString.Split("(").Length > 1 Then
                                                Slip.ShowMe(PrintFormName.ToString.Split("(")(1).Substring(0, PrintFormName.ToString.Split("(")(1).Length - 1), PrintFormName.ToString.Split("(")(0), "", 0, 1, True)
                                            End If

                                        End Using
                                    Next
                                Else
                                    PrintBlank = True
                                End If
                            End If
                        End With
                    Else
                        PrintBlank = True
                    End If
                    If PrintBlank Then
                        MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            ' Disposed here so the option object and settings table are released on every path,
            ' including early exits.
            getopt.Dispose()
            MdbTempTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the flx_main row, from row 1 down, whose trid equals pbillid, and returns that row
    ''' through fRow. The result is its amount, or -1 when the row is not found or an error occurs.
    ''' </summary>
    Private Function GetCheckqueAmount(ByVal pbillid As Integer, ByRef fRow As Integer) As Double
        Dim bcopies As Double = -1
        Try
            'get row based on billid
            fRow = flx_main.FindRow(pbillid, 1, fcolMain.trid, False)
            If fRow > 0 Then
                bcopies = Val(flx_main.GetDataDisplay(fRow, fcolMain.amt))
            End If
        Catch ex As Exception
            fRow = -1
            Exceptions(ex.Message, "GetCheckqueAmount")
        End Try
        Return bcopies
    End Function

#End Region

#Region "CONTROL EVENTS"

    Private Sub flx_main_Click(sender As Object, e As EventArgs) Handles flx_main.Click
        ' Row 0 is the header. Only data rows with a positive rowid select their first bill.
        If flx_main.Row > 0 Then
            Dim selBillid As Double = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.rowid))
            If selBillid > 0 Then
                SetFirstBillSelected(flx_main.Row)
            End If
        End If
    End Sub

    Private Sub MCalendar_DateChanged(sender As Object, e As DateRangeEventArgs)
        ' The end date is formatted as dd/MM/yyyy and parsed back with the current culture, so it
        ' keeps the same day and month only where that culture reads the day first.
        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))
    End Sub

#End Region

End Class
