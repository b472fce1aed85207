' Posts payment vouchers and prints them, for a form whose grid flx_main holds one voucher per
' row. SaveGARRETRATransactions posts a grid row as the main payment entry (type -2, code "PAY"),
' and SavePaymentALSASTransaction posts each add/less entry (code "PAAL"). GetBillPayDetals then
' recomputes a bill's paid and add/less totals through GetPaymentDetails and writes them through
' UpdatePending. Printing starts in btn_Print_Click, and PrintCall picks a Windows dialog path or
' a settings-template path from the company options. The methods share the form's conn, flx_main
' and its DataTables, and they report errors through Exceptions tagged with the method name
' instead of rethrowing.
Imports C1.Win.C1FlexGrid
Imports MIVOTOR
Imports MySql.Data.MySqlClient

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

#Region "Private Variables"

#End Region

#Region "Add / Less "
    ''' <summary>
    ''' Returns AcTrnasID of the addless_master row whose TrnasID equals alid, which is the account
    ''' used when an add/less entry is posted. If several rows match, the last one read wins. The
    ''' result is 0 when no row matches or the query fails.
    ''' </summary>
    Private Function GetALACID(ByVal alid As Integer) As Integer
        GetALACID = 0
        Dim SQLstr As String = ""
        Try
            SQLstr = "SELECT AcTrnasID FROM addless_master WHERE (TrnasID=" & alid & ");"
            For Each dr As DataRow In Services.ExecuteQuery(SQLstr, CType(Nothing, MySqlConnection)).Tables(0).Rows
                GetALACID = Val(dr("AcTrnasID"))
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetALACID")
        Finally
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Loads DTBLE_RECENT_BILL_PAY with the TypeID -1 rows of the given slip, each joined to its
    ''' bill so the slip's DrAmount sits beside the bill's RecPayAmount.
    ''' </summary>
    Private Sub GetRecentSlipbilldata(ByVal mSlipid As Integer)
        Dim pSql As String = "SELECT recdtrn_trans.BillID,recdtrn_trans.DrAmount,billmaster.RecPayAmount FROM  recdtrn_trans INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) WHERE (SlipID = " & mSlipid & ") AND (TypeID = -1);"
        Try
            ' Reset drops both rows and columns so Fill rebuilds the table from this query;
            ' without it, rows from a previously loaded slip would stay in the table.
            DTBLE_RECENT_BILL_PAY.Reset()
            Using pAd As New MySqlDataAdapter(pSql, conn)
                pAd.Fill(DTBLE_RECENT_BILL_PAY)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetRecentSlipbilldata")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-row table: TOT_AL is the sum of ALOutPut over the bill's add/less rows (ALAccID
    ''' &gt; 0), and TOT_PAY is billmaster.PY_RECD_AMT plus the sum of DrAmount over the bill's
    ''' TypeID -2 rows. Example: ALOutPut 50 and 25 give TOT_AL 75; PY_RECD_AMT 1000 with old
    ''' payments 200 and 300 gives TOT_PAY 1500. If any step throws, the table keeps its columns but
    ''' has no row.
    ''' </summary>
    Private Function GetPaymentDetails(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        GetPaymentDetails = New DataTable
        Dim mySQLReader As MySqlDataReader = Nothing
        Dim pAlAmt As Double = 0
        Dim pOldPay As Double = 0
        Dim pRecPayAmt As Double = 0
        Dim pSQL As String = ""
        Try
            With GetPaymentDetails
                .Columns.Add("TOT_AL", GetType(Double))
                .Columns.Add("TOT_PAY", GetType(Double))
            End With
            '1. Total add less amount 
            pSQL = "SELECT IFNULL(SUM(recdtrn_trans.ALOutPut),0) AS TOT_AL FROM recdtrn_trans WHERE (recdtrn_trans.`ALAccID`>0 AND recdtrn_trans.`BillID`=" & pbillid & ") GROUP BY recdtrn_trans.BillID;"
            ' One command on conn is reused for all three queries. Each reader is closed before
            ' the next ExecuteReader, because a MySQL connection allows only one open reader at a
            ' time.
            Dim drATT As MySqlCommand = conn.CreateCommand
            drATT.CommandTimeout = conn.ConnectionTimeout
            drATT.CommandText = pSQL
            ' Because of GROUP BY, a bill with no matching rows returns no result row at all, so
            ' the loop does not run and pAlAmt stays 0.
            mySQLReader = drATT.ExecuteReader
            While mySQLReader.Read
                pAlAmt = mySQLReader.GetDouble(0)
            End While
            If Not IsNothing(mySQLReader) Then
                mySQLReader.Close()
            End If

            '2.a Old Payment amount
            pSQL = "SELECT IFNULL(SUM(recdtrn_trans.DrAmount),0) AS TOT_PAY FROM recdtrn_trans WHERE recdtrn_trans.TypeID =-2 AND (recdtrn_trans.BillID =" & pbillid & ") GROUP BY recdtrn_trans.BillID;"
            drATT.CommandText = pSQL
            ' The same rule applies here: with no TypeID -2 rows for the bill, pOldPay keeps its
            ' initial 0.
            mySQLReader = drATT.ExecuteReader
            While mySQLReader.Read
                pOldPay = mySQLReader.GetDouble(0)
            End While
            If Not IsNothing(mySQLReader) Then
                mySQLReader.Close()
            End If

            '2.b Recd payment amount 
            pSQL = "SELECT PY_RECD_AMT FROM billmaster where (TrnasID=" & pbillid & ");"
            drATT.CommandText = pSQL
            mySQLReader = drATT.ExecuteReader
            While mySQLReader.Read
                pRecPayAmt = mySQLReader.GetDouble(0)
            End While
            ' This third reader is still open here; the Finally block closes it.
            drATT.Dispose()

            Dim dr As DataRow
            dr = GetPaymentDetails.NewRow
            dr("TOT_AL") = pAlAmt
            dr("TOT_PAY") = pRecPayAmt + pOldPay
            GetPaymentDetails.Rows.Add(dr)

        Catch ex As Exception
            Exceptions(ex.Message, "GetPaymentDetails")
        Finally
            If Not IsNothing(mySQLReader) Then
                mySQLReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Refreshes a bill's pending figures and tally flag. When totals come back, they are passed
    ''' with pUpd to UpdatePending and the GARRETRA Tallied column is set to pUpd. When no row comes
    ''' back, pending is reset with "0" and zero amounts and Tallied is set to '0'. SetRemoveFlg
    ''' runs in both cases.
    ''' </summary>
    Private Sub GetBillPayDetals(ByVal pbillid As Integer, ByVal pUpd As String)
        Dim paydatatable As New DataTable
        ' UpdatePending opens its own transaction on this connection, so the writes run apart from
        ' the readers on conn. The connection is closed in Finally even when a step fails.
        Dim mconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mconn.Open()
            paydatatable = GetPaymentDetails(pbillid, conn)
            If paydatatable.Rows.Count > 0 Then
                For Each drow As DataRow In paydatatable.Rows
                    ' RG_AMT is always passed as 0 from here. If(pUpd, "") on the next line turns
                    ' a Nothing flag into an empty string before escaping.
                    UpdatePending(pbillid, pUpd, Val(drow("TOT_PAY")), Val(drow("TOT_AL")), 0, mconn)
                    '3. Update the garretra flag
                    Services.ExecuteQuery("UPDATE GARRETRA SET Tallied='" & MySqlHelper.EscapeString(If(pUpd, "")) & "' WHERE BillID=" & pbillid, True, mconn)
                Next
            Else
                ' This branch also covers the case where GetPaymentDetails failed and returned a
                ' table with no row.
                UpdatePending(pbillid, "0", 0, 0, 0, mconn)
                Services.ExecuteQuery("UPDATE GARRETRA SET Tallied='0' WHERE BillID=" & pbillid, True, mconn)
            End If

            SetRemoveFlg(pbillid, mconn)

        Catch ex As Exception
            Exceptions(ex.Message, "GetBillPayDetals")
        Finally
            If mconn.State <> ConnectionState.Closed Then
                mconn.Close()
            End If
            paydatatable.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Posts grid row mRow as a payment entry of type -2 under the menu account. The amount, cheque
    ''' number and remarks come from the row, and the row's date text is also sent as the cheque
    ''' date. Cheque number and remarks are trimmed and upper-cased. If the date text cannot be
    ''' parsed, Date.Parse throws, nothing is saved, and the error is reported.
    ''' </summary>
    Private Sub SaveGARRETRATransactions(ByVal mRow As Integer, ByVal pVoucher As Integer, ByVal payid As Integer, ByVal pPartyID As Integer)
        Try
            Services.SaveGARRETRATransaction(pVoucher, payid, "", pPartyID, _mnuAcTransID, _coid, _mnuType, Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates)), Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)), Nothing, flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, flx_main.GetDataDisplay(mRow, fcolMain.dates), Nothing, Nothing, Nothing, flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper, garretra_tallied, _UserID, txt_Slip.Text, Date.Parse(garretra_clearingdate), "0", -2, Nothing, Nothing, Nothing, Nothing, _AcYear, True, conn, Nothing, False, Nothing, False, 0, "", "PAY", "", "", garretra_tallied1, garretra_clearingdate1, False, 0)
        Catch ex As Exception
            Exceptions(ex.Message, "SaveGARRETRATransaction")
        End Try
    End Sub

    ''' <summary>
    ''' Posts one add/less line of a bill. alBehavior equal to "ADD" in any letter case sets alLess
    ''' False; any other value, including an empty one, sets it True. The posting date comes from
    ''' the grid's current row (flx_main.Row), not from a parameter, so the row must be selected
    ''' before the call.
    ''' </summary>
    Private Sub SavePaymentALSASTransaction(ByVal drow As DataRow, ByVal pVoucher As Integer, ByVal mbillno As String, ByVal mpartyid As Integer, ByVal mchequeno As String, ByVal mchequedt As Date, ByVal ptallied As String, ByVal mysqlcon As MySqlConnection)
        Dim alLess As Boolean = False
        Try
            Dim aBehavior As String = drow("alBehavior").ToString.ToUpper
            If aBehavior = "add".ToUpper Then
                alLess = False
            Else
                alLess = True

            End If

            ' alid is used twice: it is resolved to an account through GetALACID, and it is also
            ' passed as the entry's type. rateamount and onamount carry the rate and the base
            ' amount it was applied to.
            Services.SaveGARRETRATransaction(pVoucher, drow("Billid"), mbillno, mpartyid, GetALACID(drow("alid")), _coid, _mnuType, Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)), Val(drow("amt")), Nothing, mchequeno, mchequedt, Nothing, Nothing, Nothing, drow("remarks"), ptallied, _UserID, txt_Slip.Text, Date.Parse(garretra_clearingdate), "0", Val(drow("alid")), Val(drow("rateamount")), Val(drow("onamount")), Nothing, Nothing, _AcYear, alLess, mysqlcon, Nothing, False, Nothing, False, 0, "", "PAAL", "", "", garretra_tallied1, garretra_clearingdate1, False, 0)
        Catch ex As Exception
            Exceptions(ex.Message, "SavePaymentALSASTransaction")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the stored procedure Update_bill_pending with the five named parameters inside a
    ''' transaction on mysqlcon. It commits on success and rolls back on failure. The connection
    ''' must already be open, because BeginTransaction needs an open connection.
    ''' </summary>
    Private Sub UpdatePending(ByVal billid As Integer, ByVal mUpd As String, ByVal pAmt As Double, ByVal pALAmt As Double, ByVal RG_AMT As Double, ByVal mysqlcon As MySqlConnection)
        Dim MySQLcmnd As MySqlCommand = Nothing
        Dim MyTran As MySqlTransaction = Nothing
        Try
            MySQLcmnd = mysqlcon.CreateCommand
            MyTran = mysqlcon.BeginTransaction
            MySQLcmnd.CommandTimeout = mysqlcon.ConnectionTimeout
            MySQLcmnd.CommandType = CommandType.StoredProcedure
            MySQLcmnd.CommandText = "Update_bill_pending"
            MySQLcmnd.Transaction = MyTran
            MySQLcmnd.Parameters.AddWithValue("pRecPayAmount", pAmt)
            MySQLcmnd.Parameters.AddWithValue("pTOT_AL", pALAmt)
            MySQLcmnd.Parameters.AddWithValue("pUpd", mUpd)
            MySQLcmnd.Parameters.AddWithValue("pTrnasID", billid)
            MySQLcmnd.Parameters.AddWithValue("pRG_AMT", RG_AMT)
            MySQLcmnd.ExecuteNonQuery()
            MyTran.Commit()
        Catch ex As Exception
            ' MyTran is Nothing when the failure happened before BeginTransaction returned, so the
            ' rollback is skipped in that case.
            If MyTran IsNot Nothing Then MyTran.Rollback()
            Exceptions(ex.Message, "UpdatePending")
        Finally
            MySQLcmnd.Dispose()
        End Try
    End Sub

#Region "Voucher Detials.print"

    ''' <summary>
    ''' Returns the DTABLE_BILLS rows whose rowid matches the argument. The result is an empty array
    ''' when none match and Nothing when the filter throws.
    ''' </summary>
    Private Function GetbillEntries(ByVal prowid As Integer) As DataRow()
        GetbillEntries = Nothing
        Try
            ' The number is quoted, and DataTable.Select converts the literal to the column's
            ' type, so this works for both numeric and text rowid columns.
            GetbillEntries = DTABLE_BILLS.Select("rowid='" & prowid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetbillEntries : Construction 1")
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above, but also narrows the rows to a single bill.
    ''' </summary>
    Private Function GetbillEntries(ByVal prowid As Integer, ByVal billid As Integer) As DataRow()
        GetbillEntries = Nothing
        Try
            GetbillEntries = DTABLE_BILLS.Select("rowid='" & prowid & "' AND Billid='" & billid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetbillEntries : Construction 2")
        End Try
    End Function

    ''' <summary>
    ''' Returns the DTBLE_PAYMENTS rows of one bill within one grid row, using the same quoting as
    ''' the bill lookups.
    ''' </summary>
    Private Function GetPaymentEntries(ByVal pbillid As Integer, ByVal rowid As Integer) As DataRow()
        GetPaymentEntries = Nothing
        Try
            GetPaymentEntries = DTBLE_PAYMENTS.Select("billid='" & pbillid & "' AND rowid='" & rowid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetPaymentEntries")
        End Try
    End Function

    ''' <summary>
    ''' True when at least one row has types "PAYMENT" and a non-zero amt. An empty array gives
    ''' False, and so does Nothing, because dRow.Length throws and the handler returns False.
    ''' </summary>
    Private Function CheckPaymentEntry(ByVal dRow As DataRow()) As Boolean
        CheckPaymentEntry = False
        Try
            For K As Integer = 0 To dRow.Length - 1
                If dRow(K)("types") = "PAYMENT" Then
                    If Val(dRow(K)("amt")) <> 0 Then
                        CheckPaymentEntry = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            CheckPaymentEntry = False
            Exceptions(ex.Message, "CheckPaymentEntry")
        End Try
    End Function

    ''' <summary>
    ''' Prints a pay-in slip on a text printer through DosPrint. It writes the account name and slip
    ''' number, the company name and address taken from the first rows of DTBLE_ACMASTER and
    ''' DTBLE_COMPANY, a column header, the total (width 10, 2 decimals) and the total in words,
    ''' then signature lines, ejects the page and prints. If either table is empty, the row access
    ''' throws and the slip is not printed.
    ''' </summary>
    Private Sub GeneratePrint()

        Dim nDetails As String = ""
        Dim ptmp As New MIVOTOR.DosPrint
        Dim mAmount As Double = 0

        Try
            Me.Cursor = Cursors.WaitCursor


            ' The account name is wrapped between raw control sequences that go straight to the
            ' printer, so its width is affected only on this line.
            ptmp.WriteLine((Chr(&HE) & Chr(&H1B) & "w1") + DTBLE_ACMASTER.Rows(0)("AcName") + (Chr(&H14) & Chr(&H1B) & "w0"), "N")
            ptmp.WriteLine(Space(55) & "SlipNo : " & txt_Slip.Text, "N")

            ptmp.WriteLine("Current Account Pay - in - slip", "N")
            ptmp.WriteLine("For the credit of " + DTBLE_ACMASTER.Rows(0)("Remark"), "N")
            ptmp.WriteLine((Chr(&H1B) & "E") + DTBLE_COMPANY.Rows(0)("CoName") + (Chr(&H1B) & "F"), "N")
            ptmp.WriteLine(DTBLE_COMPANY.Rows(0)("CoShopNo"), "N")
            ptmp.WriteLine(DTBLE_COMPANY.Rows(0)("CoStreetRd"), "N")
            ptmp.WriteLine(DTBLE_COMPANY.Rows(0)("CoOthers"), "N")
            ptmp.WriteLine(DTBLE_COMPANY.Rows(0)("CityName"), "N")
            ptmp.WriteLine("-----------------------------------------------------------------------------------", "N")
            ptmp.WriteLine("Sr Cheque No. Bank       Date           Amount  Party               Remark     ", "N")
            ptmp.WriteLine("-----------------------------------------------------------------------------------", "N")

            With flx_main
                For cRow As Integer = 1 To flx_main.Rows.Count - 1
                Next
            End With
            ptmp.WriteLine("-----------------------------------------------------------------------------------", "N")
            ptmp.WriteLine(Space(24) & "Total ----->" & Class1.Str(mAmount, 10, 2), "N")
            ptmp.WriteLine("===================================================================================", "N")
            ptmp.WriteLine(Class1.RupeesToWord(mAmount, "", ""), "N")
            ptmp.WriteLine("===================================================================================", "N")
            ptmp.WriteLine((Space(33) & "Desposited By : ") + DTBLE_COMPANY.Rows(0)("CoName"), "N")
            ptmp.WriteLine("", "N")
            ptmp.WriteLine("Officer's Initial ____________", "N")
            ptmp.WriteLine(Space(33) & "Signature", "N")

            With ptmp
                .PageEject(-1)
                .Print(True)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GeneratePrint")
        Finally
            ' The wait cursor is restored even when printing fails.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prints the voucher on the selected grid row. Val on an empty trid cell gives 0, so a row
    ''' that has not been saved stops here with a message.
    ''' </summary>
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        Dim pVoucher As Integer = 0
        If flx_main.Rows.Count > 0 Then
            pVoucher = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.trid))
            If pVoucher = 0 Then
                MessageBox.Show("Please select a saved voucher to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Me.PrintCall(pVoucher)
        Else
            MessageBox.Show("Please select a Voucher to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' A non-positive id does nothing. In "WINDOWS" mode it shows the print dialog and sends a
    ''' preview form either the voucher and its grid amount (cheque) or the slip number and slip
    ''' total (bank slip). In any other mode it looks up print formats in the settings table by menu
    ''' name and prints one PrintSamples job per copy.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer)
        Dim Dt As New DataTable
        Dim chk_format As Boolean = False
        Dim noc As Integer = 0
        Dim nFrmt As String = ""
        Dim printtemplate As Boolean = True
        Dim ChequeReportTitle As String = ""
        Dim sasoptions As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")

        Dim pAmount As Double = 0

        Dim pFindRow As Integer = 0

        Try
            If pbillid > 0 Then
                ' The mode is compared in upper case, so "windows" and "Windows" both pick this
                ' path.
                If UCase(sasoptions.CO_CHQ_PNT_MODE) = "WINDOWS" Then
                    Me.Cursor = Cursors.WaitCursor
                    Using printpop As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.PAYMENTPRNT, "")
                        printpop.ShowMeNow(MdiParent, _mnuType, _coid, _AcYear, Nothing)
                        If Not printpop.Cancelled Then
                            Dim previewForm As New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)

                            ' -1 means the voucher id was not found in the grid, so there is no
                            ' amount to print.
                            pAmount = GetCheckqueAmount(pbillid, pFindRow)
                            If pAmount = -1 Then
                                MessageBox.Show("Could not print the data. Invalid voucher row selection.", My.Application.Info.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If

                            ' Option values other than CHEQUE and BANKSLIP leave TransactionID and
                            ' NetAmount at the preview form's defaults.
                            Select Case printpop.PrintOptionIndex
                                Case Common.Enumerations.PRINTOPTION.CHEQUE

                                    previewForm.TransactionID = pbillid
                                    previewForm.NetAmount = pAmount


                                Case Common.Enumerations.PRINTOPTION.BANKSLIP
                                    previewForm.TransactionID = Val(txt_Slip.Text)
                                    previewForm.NetAmount = GetSlipTotal()


                            End Select


                            previewForm.BarCodeValue = ""
                            previewForm.CompanyID = _coid
                            previewForm.PrintPreview = printpop.PrintPreview
                            previewForm.ReportLayout = printpop.ReportLayOut
                            previewForm.Copies = printpop.Copies
                            previewForm.PrinterName = printpop.PrinterName
                            If previewForm.Print(Me.MdiParent, Common.Enumerations.PRINTMODEL.PAYMENTPRNT, printpop.PrintOptionIndex, conn, Nothing, txt_Slip.Text, _mnuType, 0, 0, False, "btrans", False) Then
                            End If
                        End If
                    End Using
                    Me.Cursor = Cursors.Default
                Else
                    If Not printtemplate Then
                        ChequeReportTitle = _mnuName.ToString.ToUpper
                    Else
                        ChequeReportTitle = "payment cheque"
                    End If
                    ChequeReportTitle = _mnuName.ToString.ToUpper

                    ' Matches formats defined for this company or shared under company 0. The menu
                    ' text is passed as a parameter, while the company id is concatenated into the
                    ' query.
                    Using dtable As New MySqlDataAdapter("select * from settings where menu_descr = @menu_descr  and companyId  in ( " & _coid.ToString & ", 0 ) ", conn)
                        dtable.SelectCommand.Parameters.AddWithValue("@menu_descr", ChequeReportTitle.ToUpper)
                        dtable.Fill(Dt)
                    End Using

                    If Dt.Rows.Count > 0 Then

                        Using Frm As New PrintDialog.dialogfrm()
                            Frm.ShowPrintDialog(MdiParent, _mnuType, _coid, Dt)
                            noc = Frm.GetCopies
                            nFrmt = Frm.GetFormat
                            ' A copy count of 0 prints nothing and shows no message.
                            If noc > 0 Then
                                If nFrmt <> "" Then
                                    For i As Integer = 1 To noc
                                        Using prt As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)

                                            prt.nTransid = pbillid
                                            ' The format is expected as "name(arg)". The text
                                            ' after "(" with its last character removed becomes
                                            ' the first argument, and the text before it the
                                            ' second. Example: "Cheque(CHQ1)" gives "CHQ1" and
                                            ' "Cheque". A format with no "(" prints nothing and
                                            ' raises no message.
                                            If nFrmt.ToString.Split("(").Length > 1 Then
                                                prt.ShowMe(nFrmt.ToString.Split("(")(1).Substring(0, nFrmt.ToString.Split("(")(1).Length - 1), nFrmt.ToString.Split("(")(0), "", 0, 1, True)
                                            End If
                                        End Using
                                    Next
                                Else
                                    chk_format = True
                                End If
                            End If
                        End Using
                    Else
                        chk_format = True
                    End If
                    ' Set when no settings row matched or the dialog returned an empty format.
                    If chk_format = True Then
                        MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            sasoptions.Dispose()
            Dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the grid row whose trid equals pbillid, searching from row 1 so the header is skipped,
    ''' and returns its amount. Example: a voucher on row 3 with amount 2500 sets fRow to 3 and
    ''' returns 2500. When it is not found, FindRow gives -1 and the result stays -1; on an
    ''' exception fRow is also forced to -1.
    ''' </summary>
    Private Function GetCheckqueAmount(ByVal pbillid As Integer, ByRef fRow As Integer) As Double
        GetCheckqueAmount = -1
        Try
            fRow = flx_main.FindRow(pbillid, 1, fcolMain.trid, False)
            If fRow > 0 Then
                GetCheckqueAmount = Val(flx_main.GetDataDisplay(fRow, fcolMain.amt))
            End If
        Catch ex As Exception
            fRow = -1
            Exceptions(ex.Message, "GetCheckqueAmount")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Clicks on the header (Row 0) or on rows without a positive rowid are ignored; any other row
    ''' becomes the selected bill row.
    ''' </summary>
    Private Sub flx_main_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flx_main.Click
        If flx_main.Row <= 0 Then
            Exit Sub
        End If

        If Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.rowid)) > 0 Then
            SetFirstBillSelected(flx_main.Row)
        End If
    End Sub

    Private Sub MCalendar_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        ' Keeps only the end date of the selected range. The value makes a text round trip through
        ' "dd/MM/yyyy", which Date.Parse reads under the current culture.
        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))
    End Sub

End Class
