' Keeps a payment voucher's three grids in step with its in-memory tables: the cheque grid
' flx_main, the bills grid flx_bills_entries and the payment-entry grid flx_pay_entry.
' GetChequeBalance walks the bills grid to compute a running cheque balance. SetPaymentAmt writes
' a paid amount into the current bill, checks that balance, asks whether the bill is fully paid
' and then calls SaveInDataTables, which replaces the DTABLE_BILLS and DTBLE_PAYMENTS rows for the
' current rowid with the grid contents. SaveDTbleBills and SaveDTblePayment map database rows into
' those same tables, and GetPayChequeAmt sums the payment rows marked alid -2 to give the cheque
' amount when CAL_CHQ_AMT_FRM_PAY is set. Most methods catch their own exceptions, report them
' through Exceptions and fall back to zero or empty results.
Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the current cheque's balance minus the bill balance carried into the current
    ''' payment-entry row, formatted with COMPANY_DESIMALS_FORMAT. For example, a cheque balance of
    ''' 500 against a carried balance of 300 gives 200. Calling GetChequeBalance here also rewrites
    ''' the chqbal column of every bill row.
    ''' </summary>
    Private Function GetBillAdjValue() As String
        Dim billamt, chqbal, bbal As Double
        Dim retval As String
        retval = 0.ToString(COMPANY_DESIMALS_FORMAT)

        billamt = Val(flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.bal))
        chqbal = GetChequeBalance(flx_main.Row)
        bbal = 0
        Try
            ' Grid row 1 is the first entry row and has no earlier row to carry a balance from, so
            ' the current bill row's bal stands in for it.
            If flx_pay_entry.Row > 1 Then
                bbal = Val(flx_pay_entry.GetDataDisplay(flx_pay_entry.Row - 1, fcolentry.bbal))
            Else
                bbal = billamt
            End If
            retval = (chqbal - bbal).ToString(COMPANY_DESIMALS_FORMAT)
        Catch ex As Exception
            retval = 0.ToString(COMPANY_DESIMALS_FORMAT)
            Exceptions(ex.Message, "GetBillAdjValue")
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Compares the trimmed, upper-cased types cell of mrow with every other data row. It warns and
    ''' returns True on the first match. Two blank type cells also count as a match.
    ''' </summary>
    Private Function CheckDuplicateALTypes(ByVal mrow As Integer) As Boolean
        Dim retVal As Boolean
        retVal = False
        Try
            With flx_pay_entry
                For i As Integer = 1 To .Rows.Count - 1
                    If i <> mrow Then
                        If .GetDataDisplay(mrow, fcolentry.types).Trim.ToUpper = .GetDataDisplay(i, fcolentry.types).Trim.ToUpper Then
                            MessageBox.Show("Referred type, " & .GetDataDisplay(mrow, fcolentry.types) & " already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            retVal = True
                            Exit For
                        End If
                    End If

                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALTypes")
        End Try
        Return retVal
    End Function
    ''' <summary>
    ''' Gives the opening balance for entry row mrow: the bill balance for the first row, otherwise
    ''' the bbal left by the row above. A cell that cannot convert to Double is reported and the
    ''' method returns 0.
    ''' </summary>
    Private Function GetBalace(ByVal mrow As Integer) As Double
        Dim retamt As Double = 0
        Try
            If mrow = 1 Then
                retamt = GetBillBalanceAmt()
            Else
                retamt = flx_pay_entry.GetDataDisplay(mrow - 1, fcolentry.bbal)

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBalace")
        End Try
        Return retamt
    End Function
#Region "Set Payment Amt"
    ''' <summary>
    ''' Writes the paid and remaining amounts into the selected bill row and recomputes the cheque
    ''' balance, rolling back if that balance goes negative. It then records the user's full-paid
    ''' choice and saves through SaveInDataTables, optionally setting up the next bill.
    ''' </summary>
    Private Sub SetPaymentAmt(ByVal recatm As Double, ByVal billbal As Double, ByVal mrowid As Integer)
        Dim billTranID As Integer
        Dim totchqbal As Double = 0

        Try

            With flx_bills_entries
                billTranID = .Row
                ' A negative Row means no bill row is selected, so nothing is written.
                If billTranID < 0 Then
                    MessageBox.Show("Row not found")
                    Exit Sub
                End If
                .Item(billTranID, fcolbills.recamt) = recatm
                .Item(billTranID, fcolbills.bal) = billbal
                totchqbal = GetChequeBalance(flx_main.Row)

                ' A negative total means the bills now take more than the cheque holds. For
                ' example, a cheque of 1000 with 800 already paid and 300 entered gives -100. The
                ' bill's paid amount is reset to 0, its balance is restored, and the payment entry
                ' takes the remaining 200.
                If totchqbal < 0 Then

                    MessageBox.Show("Current payment amount can not be adjusted. Please check the Cheque balance amount." & vbCrLf & "Now, " & My.Application.Info.Title & " will reset the payment amount as Cheque balance.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    .Item(billTranID, fcolbills.recamt) = 0
                    .Item(billTranID, fcolbills.bal) = GetBillBalanceAmt()
                    totchqbal = GetChequeBalance(flx_main.Row)
                    flx_pay_entry.Item(flx_pay_entry.Row, fcolentry.amt) = totchqbal
                    totchqbal = GetChequeBalance(flx_main.Row)
                    Exit Sub

                End If
                .Item(billTranID, fcolbills.chqbal) = totchqbal

                ' The full-paid checkbox follows the user's answer, not the balance. Only the
                ' default button differs: Yes when the bill has cleared, No when it has not.
                If billbal = 0 Then
                    If MessageBox.Show("BILL HAS CLEARED." & vbCrLf & "Do you want to paid this bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        .SetCellCheck(billTranID, fcolbills.fullpaid, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(billTranID, fcolbills.fullpaid, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If

                Else
                    If MessageBox.Show("BILL NOT CLEAR." & vbCrLf & "Do you want to paid this bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        .SetCellCheck(billTranID, fcolbills.fullpaid, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(billTranID, fcolbills.fullpaid, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                End If
                ' Cancel leaves without saving. Both Yes and No save first. Yes, once the save
                ' succeeds, also clears the old receipt and payment grids down to their header
                ' rows, then moves to the last bill row or adds a new one.
                If totchqbal > 0 Then

                    ' This question is asked only while some cheque balance remains. With nothing
                    ' left, the code skips it and saves straight away.
                    Select Case MessageBox.Show("Do you want to add more Bills to pay?", My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        Case Windows.Forms.DialogResult.No
                            SaveInDataTables()
                            btn_Save.Focus()
                        Case Windows.Forms.DialogResult.Yes
                            If Not SaveInDataTables() Then
                                Exit Sub
                            End If
                            flx_old_recipts.Rows.Count = 1
                            flx_pay_entry.Rows.Count = 1
                            ' When the selected bill is already the last grid row, a new row is
                            ' appended under the current cheque's rowid. Otherwise the cursor
                            ' moves to the bill-number cell of the last row.
                            If flx_bills_entries.Row = flx_bills_entries.Rows.Count - 1 Then
                                InsertNewRowAtLast(flx_bills_entries, Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.rowid)))
                            Else
                                flx_bills_entries.Row = flx_bills_entries.Rows.Count - 1
                                flx_bills_entries.Col = fcolbills.bno
                                flx_bills_entries.Focus()
                            End If
                        Case Else
                            Exit Sub
                    End Select
                Else
                    ' A failed save here shows only SaveInDataTables' own message, and focus still
                    ' moves to the Save button.
                    SaveInDataTables()
                    btn_Save.Focus()
                End If

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetPaymentAmt")
        End Try

    End Sub
    ''' <summary>
    ''' Copies the grids into DTABLE_BILLS and DTBLE_PAYMENTS. Each cell is stored under the column
    ''' of the same name, so the table columns must match the grid column names. Only rows whose
    ''' Billid is above 0 are copied. Returns True on success.
    ''' </summary>
    Private Function SaveInDataTables() As Boolean
        Dim result As Boolean = False
        Dim dr As DataRow
        Dim TDTABLE As DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            TDTABLE = DTABLE_BILLS
            ' billid is ignored when removefrombill is False, so every bill row under this rowid
            ' is dropped before the grid's rows are written back.
            RemoveBillTableRows(0, flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.rowid), False, False)
            For i As Integer = 1 To flx_bills_entries.Rows.Count - 1
                If Val(flx_bills_entries.GetDataDisplay(i, fcolbills.Billid)) > 0 Then
                    dr = TDTABLE.NewRow
                    For t As Integer = 0 To flx_bills_entries.Cols.Count - 1
                        ' This column is stored as "1" for a YES display value and as "0" for
                        ' anything else.
                        If t = fcolbills.bill_AL_Post_JV Then
                            If flx_bills_entries.GetDataDisplay(i, t).Trim.ToUpper = "YES" Then
                                dr(flx_bills_entries.Cols(t).Name) = "1"
                            Else
                                dr(flx_bills_entries.Cols(t).Name) = "0"
                            End If
                        Else
                            dr(flx_bills_entries.Cols(t).Name) = flx_bills_entries.GetDataDisplay(i, t)
                        End If
                    Next
                    TDTABLE.Rows.Add(dr)
                End If
            Next
            TDTABLE = Nothing

            ' With no entry rows in the grid but rows already in the table, those rows are kept as
            ' they are and the save still counts as successful.
            If flx_pay_entry.Rows.Count > 1 Then
                TDTABLE = DTBLE_PAYMENTS
                ' removefrombill True means only rows matching both the entry's Billid and rowid
                ' are removed. Rows for other bills under the same rowid stay.
                RemoveRecTableRows(flx_pay_entry.GetDataDisplay(flx_pay_entry.Row, fcolentry.Billid), flx_pay_entry.GetDataDisplay(flx_pay_entry.Row, fcolentry.rowid), True)
                For i As Integer = 1 To flx_pay_entry.Rows.Count - 1
                    If Val(flx_pay_entry.GetDataDisplay(i, fcolentry.Billid)) > 0 Then
                        dr = TDTABLE.NewRow
                        For t As Integer = 0 To flx_pay_entry.Cols.Count - 1
                            dr(flx_pay_entry.Cols(t).Name) = flx_pay_entry.GetDataDisplay(i, t)
                        Next
                        TDTABLE.Rows.Add(dr)
                    End If
                Next
                TDTABLE = Nothing
            ElseIf DTBLE_PAYMENTS.Rows.Count > 0 Then

            Else
                ' Both the grid and the table are empty. Leaving the Try here skips setting
                ' result, so the method returns False without a message.
                Exit Try
            End If
            result = True
            ' The cheque amount is rebuilt from the saved payment rows only after a successful
            ' copy.
            If CAL_CHQ_AMT_FRM_PAY Then
                flx_main.Item(flx_main.Row, fcolMain.amt) = GetPayChequeAmt()
            End If

        Catch ex As Exception
            result = False
            MessageBox.Show("Could not save this payment voucher. Check the payment entries.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return result
    End Function
#End Region
    ''' <summary>
    ''' Sums amt over the payment rows of the current cheque's rowid whose alid is -2, the marker
    ''' SaveDTblePayment gives payment rows. It returns the absolute value, so rows of -300 and -200
    ''' give 500.
    ''' </summary>
    Private Function GetPayChequeAmt() As Double
        Dim retamt As Double = 0
        Dim tempKey As Integer
        ' The conversion and the Select below sit outside the Try, so their exceptions reach the
        ' caller.
        tempKey = flx_main.GetDataDisplay(flx_main.Row, fcolMain.rowid)
        Dim dr As DataRow() = DTBLE_PAYMENTS.Select("rowid='" & tempKey & "' AND alid='-2'")
        Try
            If dr.Length > 0 Then
                For i As Integer = 0 To dr.Length - 1
                    retamt = retamt + Val(dr(i).Item("amt"))
                Next
            End If
        Catch ex As Exception
            retamt = 0
            Exceptions(ex.Message, "GetPayChequeAmt")
        End Try

        Return Math.Abs(retamt)
    End Function
    ''' <summary>
    ''' Suggests the next cheque number for the account held in txt_mainac.Tag. It takes the latest
    ''' matching record of menu types 301 to 399 and adds one, so "123" gives "124". It returns ""
    ''' when no row is found or the number is not positive.
    ''' </summary>
    Private Function GetLastChequeNo() As String
        Dim RET_CHQNO As String = ""
        Dim SQLQUERY As String = ""
        Dim TEMP_TABLE As New DataTable
        Try
            Using FET As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                ' With the option at "0", the query filters on this company and orders by
                ' transaction id. Otherwise it searches across companies and orders by the
                ' space-padded cheque number, so plain digit strings sort numerically.
                If FET.CO_PAY_COWISE_CHQ = "0" Then
                    SQLQUERY = "SELECT IFNULL(LPAD(`recdtrn`.CHQ_NO,15,' '),SPACE(1)) as CHQE_NO FROM `recdtrn` WHERE (`recdtrn`.mnuAcTransID = " & Val(txt_mainac.Tag) & ") AND (CompanyID=" & _coid.ToString & ") AND (recdtrn.mnuType BETWEEN 301 AND 399) ORDER BY TrnasID DESC LIMIT 1;"
                Else
                    SQLQUERY = "SELECT IFNULL(LPAD(`recdtrn`.CHQ_NO,15,' '),SPACE(1)) as CHQE_NO FROM `recdtrn` WHERE (`recdtrn`.mnuAcTransID = " & Val(txt_mainac.Tag) & ") AND  (recdtrn.mnuType BETWEEN 301 AND 399) ORDER BY CHQE_NO DESC LIMIT 1;"
                End If
            End Using
            Using SQLDA As New MySql.Data.MySqlClient.MySqlDataAdapter(SQLQUERY, conn)
                SQLDA.Fill(TEMP_TABLE)
            End Using

            For Each TBLE_ROW As DataRow In TEMP_TABLE.Rows
                ' Val reads only the leading numeric part, so "12A" counts as 12.
                If Val(TBLE_ROW.Item("CHQE_NO")) > 0 Then
                    RET_CHQNO = (Val(TBLE_ROW.Item("CHQE_NO")) + 1).ToString
                End If
            Next
        Catch ex As Exception
            RET_CHQNO = ""
            Exceptions(ex.Message, "GetLastChequeNo")
        Finally
            TEMP_TABLE.Dispose()
        End Try
        Return RET_CHQNO
    End Function
    ''' <summary>
    ''' Builds a DTABLE_BILLS row from a database row. Several columns carry other meanings:
    ''' comision feeds chqbal, ALBehavior feeds fullpaid, ALKind feeds billchanged and OldSlipNo
    ''' feeds rowid. Each loaded BillID is also added to ALIST_BILLS.
    ''' </summary>
    Private Sub SaveDTbleBills(ByVal drow As DataRow)
        Dim TR As DataRow
        Dim BillAmount As Double
        ' Read before the Try, so a failing value here reaches the caller. It is the fallback bill
        ' amount when BAMT is 0.
        BillAmount = Val(drow.Item("BAMT_1"))
        Try
            Dim DTBLE_BILLS As DataTable = DTABLE_BILLS
            TR = DTBLE_BILLS.NewRow
            TR.Item("bal") = drow.Item("BALANCE1")
            If Not Val(drow.Item("BAMT")) = 0 Then
                TR.Item("bamt") = drow.Item("BAMT")
            Else
                TR.Item("bamt") = BillAmount
            End If
            TR.Item("billchanged") = drow.Item("ALKind")
            TR.Item("Billid") = drow.Item("BillID")
            TR.Item("bno") = drow.Item("BNO")
            TR.Item("chqbal") = drow.Item("comision")
            TR.Item("eptid") = drow.Item("EPTID")
            TR.Item("fullpaid") = drow.Item("ALBehavior")
            TR.Item("menutype") = drow.Item("MENUTYPE")
            TR.Item("oldrec") = drow.Item("TOT_PAY_AMT")
            TR.Item("party") = drow.Item("PARTY")
            TR.Item("partyid") = drow.Item("ALAccID")
            TR.Item("recamt") = drow.Item("PAY_AMT")
            TR.Item("rowid") = drow.Item("OldSlipNo")
            ' A numeric serial of 7 is stored as "007".
            TR.Item("srno") = Format(drow.Item("SRNO"), "000")
            TR.Item("tds") = drow.Item("TDS")
            TR.Item("dcnote") = drow.Item("dcnote")
            TR.Item("trid") = drow.Item("SlipID")
            TR.Item("voucher") = 0
            TR.Item("pcs") = drow.Item("TotalPcs")
            TR.Item("qty") = drow.Item("TotalQty")
            TR.Item("days") = drow.Item("TotalDays")
            TR.Item("tot_al") = drow.Item("IntDisAmount")
            TR.Item("rg") = drow.Item("IntPerOrOnAmt")
            TR.Item("bcd") = drow.Item("bcd")
            DTBLE_BILLS.Rows.Add(TR)
            ALIST_BILLS.Add(drow.Item("BillID"))
            DTBLE_BILLS = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "SaveDTbleBills")
        Finally
            TR = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Builds a DTBLE_PAYMENTS row from a database row. Despite its name, the local table variable
    ''' points at DTBLE_PAYMENTS.
    ''' </summary>
    Private Sub SaveDTblePayment(ByVal drow As DataRow, ByVal PAYMENT_ROW As Boolean)
        Dim TR As DataRow
        Try
            Dim DTBLE_BILLS As DataTable = DTBLE_PAYMENTS
            TR = DTBLE_BILLS.NewRow
            TR.Item("srno") = Format(drow.Item("SRNO"), "000")
            TR.Item("types") = drow.Item("TypeItem")
            TR.Item("remarks") = drow.Item("Remarks")
            TR.Item("Rateamount") = drow.Item("SDorRateAmt")
            ' The on-amount is stored unsigned whatever the sign of ALAmount.
            TR.Item("onamount") = Math.Abs(drow.Item("ALAmount"))
            TR.Item("amt") = drow.Item("DrAmount")
            TR.Item("bbal") = drow.Item("Balance1")
            TR.Item("Billid") = drow.Item("BillID")
            TR.Item("rowid") = drow.Item("oldslipno")
            ' Payment rows get alid -2 so GetPayChequeAmt can pick them out. Other rows keep their
            ' ALTRANSID.
            If PAYMENT_ROW Then
            TR.Item("alid") = -2
            Else
                TR.Item("alid") = Val(drow.Item("ALTRANSID"))
            End If
            TR.Item("alacid") = Val(drow.Item("AL_AC_ID"))
            TR.Item("alacpost") = drow.Item("comision")
            TR.Item("alformula") = drow.Item("ALExpression")
            TR.Item("alcalwithbill") = "1"
            TR.Item("alBehavior") = drow.Item("ALBehavior")
            TR.Item("alout_kind") = drow.Item("ALKind")

            DTBLE_BILLS.Rows.Add(TR)
            DTBLE_BILLS = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "SaveDTblePayment")
        Finally
            TR = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Removes bill rows by rowid, or by billid and rowid together when removefrombill is set. With
    ''' vhdelete, GetBillPayDetals is called for each bill first. It has no handler, so errors go to
    ''' the caller.
    ''' </summary>
    Private Sub RemoveBillTableRows(ByVal billid As Integer, ByVal rowid As Integer, Optional ByVal vhdelete As Boolean = False, Optional ByVal removefrombill As Boolean = False)
        Dim dr() As DataRow
        If removefrombill Then
            dr = DTABLE_BILLS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
        Else
            dr = DTABLE_BILLS.Select("rowid='" & rowid & "'")
        End If

        ' Select returns a separate array, so removing rows while walking it skips none.
        If dr.Length > 0 Then
            For i As Integer = 0 To dr.Length - 1
                If vhdelete Then
                    GetBillPayDetals(dr(i).Item("BillID"), "0")
                End If
                DTABLE_BILLS.Rows.Remove(dr(i))
            Next
        End If
        dr = Nothing
    End Sub

    ''' <summary>
    ''' Returns T_RECD_AMT from the last row GetBillDetails yields. It returns 0 when there is no
    ''' row or on error.
    ''' </summary>
    Private Function GetBillTotalRec(ByVal billid As Integer) As Double
        Dim billrecamt As Double = 0
        Dim dr As DataRow
        Try
            For Each dr In Services.GetBillDetails(billid, conn).Rows
                billrecamt = Val(dr.Item("T_RECD_AMT"))
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillTotalRec")
        End Try
        Return billrecamt
    End Function

    ''' <summary>
    ''' Mirrors RemoveBillTableRows for DTBLE_PAYMENTS, without the per-bill callback.
    ''' </summary>
    Private Sub RemoveRecTableRows(ByVal billid As Integer, ByVal rowid As Integer, Optional ByVal removefrombill As Boolean = False)
        Dim dr() As DataRow
        If removefrombill Then
            dr = DTBLE_PAYMENTS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
        Else
            dr = DTBLE_PAYMENTS.Select("rowid='" & rowid & "'")
        End If

        If dr.Length > 0 Then
            For i As Integer = 0 To dr.Length - 1
                DTBLE_PAYMENTS.Rows.Remove(dr(i))
            Next
        End If
        dr = Nothing
    End Sub
    ''' <summary>
    ''' Subtracts each bill row's paid amount from GetChequeAmount in grid order and writes the
    ''' running balance, rounded to two places, into that row's chqbal. For example, a cheque of
    ''' 1000 with rows paying 300 and 500 gives 700 and then 200, and returns 200. With no bill rows
    ''' the loop never runs, so it returns 0, not the cheque amount.
    ''' </summary>
    Private Function GetChequeBalance(ByVal rowIndex As Integer) As Double
        Dim retamt As Double = 0
        Dim retchqamt As Double = GetChequeAmount(rowIndex)
        Try
            With flx_bills_entries

                For i As Integer = 1 To .Rows.Count - 1
                    If i = 1 Then
                        retamt = retchqamt - (Val(.GetDataDisplay(i, fcolbills.recamt)))
                    Else
                        retamt = retamt - (Val(.GetDataDisplay(i, fcolbills.recamt)))
                    End If
                    ' AwayFromZero rounds 0.125 to 0.13 rather than the default 0.12.
                    .Item(i, fcolbills.chqbal) = Math.Round(retamt, 2, MidpointRounding.AwayFromZero)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetChequeBalance")
        End Try
        ' In this mode the result is unsigned and unrounded, so callers never see a negative
        ' balance.
        If CAL_CHQ_AMT_FRM_PAY Then
            Return Math.Abs(retamt)
        Else
        Return Math.Round(retamt, 2, MidpointRounding.AwayFromZero)
        End If
    End Function
End Class
