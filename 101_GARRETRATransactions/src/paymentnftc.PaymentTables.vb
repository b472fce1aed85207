' Stages cheque payments from the bills grid and the payment-entry grid into two in-memory
' DataTables, DTABLE_BILLS and DTBLE_PAYMENTS, keyed by the main grid's rowid. SetPaymentAmt is
' the central step: it writes the paid amount and balance into the current bill row, lets
' GetChequeBalance recompute the running cheque balance down every bill row, asks whether the bill
' is fully paid and then calls SaveInDataTables. SaveInDataTables first removes the rows held for
' the current rowid through RemoveBillTableRows and RemoveRecTableRows, then re-adds every grid
' row with a positive Billid, so the tables are rebuilt from the grids. SaveDTbleBills and
' SaveDTblePayment fill the same tables from DataRow objects passed in. Rows marked with alid -2
' are the ones GetPayChequeAmt totals back into the main grid's amount when CAL_CHQ_AMT_FRM_PAY is
' set.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.Data
Imports GARRETRA.Common.AccountsCommonCode
Imports GARRETRA.Common.CommonFunction
Imports GARRETRA.Common

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

    'Records save globally in two tables. 
    'One For Bills Details for passing Entiries for bills.
    'and all passing entries details saves.
    'when Save then operating for voucher head and details saving
    'If Any passing entry found in details table then insert in voucher details other wise not.
    Private Function CheckDuplicateALTypes(ByVal mrow As Integer) As Boolean
        ' Scans every data row of flx_pay_entry except mrow (row 0 is the header) and compares the
        ' types cell trimmed and upper-cased, so " tds" and "TDS" count as duplicates, and two
        ' blank types cells also match. Only the first match is reported, and True tells the
        ' caller to reject the entry.
        Dim FLAG As Boolean = False
        Try
            With flx_pay_entry
                For ROWID As Integer = 1 To .Rows.Count - 1
                    If ROWID <> mrow Then
                        If .GetDataDisplay(mrow, fcolentry.types).Trim.ToUpper = .GetDataDisplay(ROWID, fcolentry.types).Trim.ToUpper Then
                            MessageBox.Show("Referred type, " & .GetDataDisplay(mrow, fcolentry.types) & " already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            FLAG = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALTypes")
        End Try
        Return FLAG
    End Function
    ''' <summary>
    ''' Running balance chain: the first pay-entry row starts from GetBillBalanceAmt(), and each
    ''' later row starts from the bbal already shown in the row above it. CDbl fails on a blank or
    ''' non-numeric cell, in which case the exception is reported through Exceptions and the result
    ''' stays 0.
    ''' </summary>
    Private Function GetBalace(ByVal mrow As Integer) As Double
        GetBalace = 0
        Try
            If mrow = 1 Then
                GetBalace = GetBillBalanceAmt()
            Else
                GetBalace = CDbl(flx_pay_entry.GetDataDisplay(mrow - 1, fcolentry.bbal))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBalace")
        End Try
    End Function
    ''' <summary>
    ''' Writes the paid amount and remaining balance into the selected row of flx_bills_entries,
    ''' then recomputes the cheque balance for the current flx_main row, which also rewrites the
    ''' chqbal column of every bill row. For example, a cheque of 1000 with bill rows paying 600 and
    ''' 500 gives running balances of 400 then -100, so the second row's payment is zeroed, the
    ''' balance returns to 400, and 400 is written as the pay-entry amount.
    ''' </summary>
    Private Sub SetPaymentAmt(ByVal recatm As Double, ByVal billbal As Double, ByVal mrowid As Integer)
        Dim intTmpRow As Integer
        Dim chqbal As Double = 0
        Try
            With flx_bills_entries
                intTmpRow = .Row
                If intTmpRow < 0 Then MessageBox.Show("Row not found") : Exit Sub
                .Item(intTmpRow, fcolbills.recamt) = recatm
                .Item(intTmpRow, fcolbills.bal) = billbal
                ' GetChequeBalance returns an absolute value when CAL_CHQ_AMT_FRM_PAY is set, so
                ' the negative-balance reset below can only run when that flag is off.
                chqbal = GetChequeBalance(flx_main.Row)
                'Cheque Balance amount allways greate than store paid amount.
                If chqbal < 0 Then
                    MessageBox.Show("Current payment amount can not be adjusted. " & _
                                    "Please check the Cheque balance amount." & vbCrLf & _
                                    "Now, " & My.Application.Info.Title & " will reset the payment amount as Cheque balance.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    .Item(intTmpRow, fcolbills.recamt) = 0
                    .Item(intTmpRow, fcolbills.bal) = GetBillBalanceAmt()
                    chqbal = GetChequeBalance(flx_main.Row)
                    flx_pay_entry.Item(flx_pay_entry.Row, fcolentry.amt) = chqbal
                    chqbal = GetChequeBalance(flx_main.Row)
                    Exit Sub
                End If
                .Item(intTmpRow, fcolbills.chqbal) = chqbal
                ' A zero balance defaults the fully-paid prompt to Yes, and any other balance
                ' defaults it to No (Button2); either answer sets the fullpaid check directly.
                If billbal = 0 Then
                    If MessageBox.Show("BILL HAS CLEARED." & vbCrLf & "Do you want to paid this bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        .SetCellCheck(intTmpRow, fcolbills.fullpaid, CheckEnum.Checked)
                    Else
                        .SetCellCheck(intTmpRow, fcolbills.fullpaid, CheckEnum.Unchecked)
                    End If
                Else
                    If MessageBox.Show("BILL NOT CLEAR." & vbCrLf & "Do you want to paid this bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        .SetCellCheck(intTmpRow, fcolbills.fullpaid, CheckEnum.Checked)
                    Else
                        .SetCellCheck(intTmpRow, fcolbills.fullpaid, CheckEnum.Unchecked)
                    End If
                End If
                ' Yes and No both stage the rows first; Yes goes on only when staging succeeds.
                ' Cancel leaves this row out of the memory tables until it is staged later. When
                ' nothing is left on the cheque, staging happens without asking.
                If chqbal > 0 Then
                    Select Case MessageBox.Show("Do you want to add more Bills to pay?", My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        Case Windows.Forms.DialogResult.No
                            SaveInDataTables()
                            btn_Save.Focus()
                        Case Windows.Forms.DialogResult.Yes
                            If Not SaveInDataTables() Then Exit Sub
                            ' Both detail grids are cut back to their header row so the next bill
                            ' starts with empty receipt and pay-entry grids; the staged copies
                            ' already sit in the memory tables.
                            flx_old_recipts.Rows.Count = 1 : flx_pay_entry.Rows.Count = 1
                            ' A new bill row, tagged with the main grid's rowid, is appended only
                            ' when the cursor is on the last row; otherwise focus moves to the
                            ' bill-number cell of the existing last row.
                            If .Row = .Rows.Count - 1 Then
                                InsertNewRowAtLast(flx_bills_entries, CInt(Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.rowid))))
                            Else
                                .Row = .Rows.Count - 1 : .Col = fcolbills.bno : .Focus()
                            End If
                        Case Else
                            Exit Sub
                    End Select
                Else
                    SaveInDataTables()
                    btn_Save.Focus()
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetPaymentAmt")
        End Try
    End Sub
    ''' <summary>
    ''' Assigning Nothing to the Boolean result makes it False, which the early exit and the Catch
    ''' rely on; only a full pass reaches the True assignment.
    ''' </summary>
    Private Function SaveInDataTables() As Boolean
        SaveInDataTables = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim drow As DataRow
            ' Rows for the current bill row's rowid are dropped first (billid is ignored because
            ' removefrombill is False), and then every bill row with a positive Billid is added
            ' back, so that rowid's staged rows are rebuilt from the grid.
            With DTABLE_BILLS
                'REMOVING OLD RECEIPTS FROM BILLS AND RECEIPT TABLE STARTS.
                RemoveBillTableRows(0, flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.rowid), False, False)

                'FOR CHEQUE PAYMENTS AGAINST BILLS
                For index As Integer = 1 To flx_bills_entries.Rows.Count - 1
                    If Val(flx_bills_entries.GetDataDisplay(index, fcolbills.Billid)) <= 0 Then Continue For
                    drow = .NewRow()
                    ' Each cell is copied into the DataTable column named like the grid column, so
                    ' the two must keep matching names; a missing column throws, and the Catch
                    ' reports the save as failed. bill_AL_Post_JV is stored as "1" only when its
                    ' display text is YES, otherwise as "0".
                    For col As Integer = 0 To flx_bills_entries.Cols.Count - 1
                        If col = fcolbills.bill_AL_Post_JV Then
                            If flx_bills_entries.GetDataDisplay(index, col).Trim.ToUpper = "YES" Then
                                drow(flx_bills_entries.Cols(col).Name) = "1"
                            Else
                                drow(flx_bills_entries.Cols(col).Name) = "0"
                            End If
                        Else
                            drow(flx_bills_entries.Cols(col).Name) = flx_bills_entries.GetDataDisplay(index, col)
                        End If
                    Next
                    .Rows.Add(drow)
                Next
            End With
            'End of cheque payment against bills
            'If transaction through payment voucher starts
            If flx_pay_entry.Rows.Count > 1 Then
                With DTBLE_PAYMENTS
                    ' Only rows matching both the Billid and rowid of the selected pay-entry row
                    ' are removed before all pay-entry rows with a positive Billid are added back.
                    RemoveRecTableRows(flx_pay_entry.GetDataDisplay(flx_pay_entry.Row, fcolentry.Billid), flx_pay_entry.GetDataDisplay(flx_pay_entry.Row, fcolentry.rowid), True)
                    For index As Integer = 1 To flx_pay_entry.Rows.Count - 1
                        If Val(flx_pay_entry.GetDataDisplay(index, fcolentry.Billid)) <= 0 Then Continue For
                        drow = .NewRow()
                        For col As Integer = 0 To flx_pay_entry.Cols.Count - 1
                            drow(flx_pay_entry.Cols(col).Name) = flx_pay_entry.GetDataDisplay(index, col)
                        Next
                        .Rows.Add(drow)
                    Next
                End With
                'end of if payment voucher 
            Else
                ' With no pay-entry rows and nothing staged in DTBLE_PAYMENTS, the function
                ' returns False even though the bill rows above were already written to
                ' DTABLE_BILLS.
                If DTBLE_PAYMENTS.Rows.Count <= 0 Then
                    Exit Function
                End If
            End If
            SaveInDataTables = True
            ' When CAL_CHQ_AMT_FRM_PAY is set, the main grid's cheque amount is derived from the
            ' staged payment rows instead of being typed in.
            If CAL_CHQ_AMT_FRM_PAY Then flx_main.Item(flx_main.Row, fcolMain.amt) = GetPayChequeAmt()
        Catch ex As Exception
            SaveInDataTables = Nothing
            MessageBox.Show("Could not save this payment voucher. Check the payment entries.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Sums amt over the staged payment rows of the current main rowid whose alid is -2, the marker
    ''' SaveDTblePayment sets for payment rows, and returns the absolute total; for example, -250
    ''' and -150 give 400. Val treats a blank amt as 0.
    ''' </summary>
    Private Function GetPayChequeAmt() As Double
        GetPayChequeAmt = 0
        Dim fmasterid As Integer = flx_main.GetDataDisplay(flx_main.Row, fcolMain.rowid)
        Dim ROWS() As DataRow = DTBLE_PAYMENTS.Select("rowid='" & fmasterid & "' AND " & _
                                                      "alid='-2'")
        Try
            If ROWS.Length > 0 Then
                For rowid As Integer = 0 To ROWS.Length - 1
                    GetPayChequeAmt += Val(ROWS(rowid).Item("amt"))
                Next
            End If
        Catch ex As Exception
            GetPayChequeAmt = 0
            Exceptions(ex.Message, "GetPayChequeAmt")
        End Try
        Return Math.Abs(GetPayChequeAmt)
    End Function
    'To get last cheque no and set to next record if options set by company wise
    'else last cheque no does not depent of company.
    Private Function GetLastChequeNo() As String
        ' When the CO_PAY_COWISE_CHQ option is "0", the query is limited to the current company
        ' and takes the latest transaction by TrnasID. Otherwise it searches all companies and
        ' takes the highest cheque number. Both queries look only at mnuType 301 to 399 for the
        ' account held in txt_mainac.Tag.
        GetLastChequeNo = ""
        Dim strSql As String = ""
        Dim dt As New DataTable
        Try
            Using RecO As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                If RecO.CO_PAY_COWISE_CHQ = "0" Then
                    strSql = "SELECT IFNULL(LPAD(`recdtrn`.CHQ_NO,15,' '),SPACE(1)) as CHQE_NO FROM `recdtrn` WHERE (`recdtrn`.mnuAcTransID = " & Val(txt_mainac.Tag) & ") AND (CompanyID=" & _coid.ToString & ") AND (recdtrn.mnuType BETWEEN 301 AND 399) ORDER BY TrnasID DESC LIMIT 1;"
                Else
                    ' Cheque numbers are left-padded with spaces to 15 characters, so sorting the
                    ' text by CHQE_NO puts digit-only numbers of up to 15 digits in numeric order.
                    strSql = "SELECT IFNULL(LPAD(`recdtrn`.CHQ_NO,15,' '),SPACE(1)) as CHQE_NO FROM `recdtrn` WHERE (`recdtrn`.mnuAcTransID = " & Val(txt_mainac.Tag) & ") AND  (recdtrn.mnuType BETWEEN 301 AND 399) ORDER BY CHQE_NO DESC LIMIT 1;"
                End If
            End Using
            Using InnerDa As New MySqlDataAdapter(strSql, conn)
                InnerDa.Fill(dt)
            End Using
            ' LIMIT 1 yields at most one row. Val skips the leading padding and stops at the first
            ' non-digit, so "   00123" becomes 123 and the result is "124" with the leading zeros
            ' lost; a zero, blank or non-numeric number leaves the result empty.
            For Each ROW As DataRow In dt.Rows
                If Val(ROW.Item("CHQE_NO")) > 0 Then
                    GetLastChequeNo = (Val(ROW.Item("CHQE_NO")) + 1).ToString
                End If
            Next
        Catch ex As Exception
            GetLastChequeNo = ""
            Exceptions(ex.Message, "GetLastChequeNo")
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Converts one DataRow into a DTABLE_BILLS row by a fixed column mapping in which several
    ''' targets take a differently named source, for example chqbal from comision, fullpaid from
    ''' ALBehavior, rowid from OldSlipNo and trid from SlipID. bamt falls back to BAMT_1 when BAMT
    ''' is zero, srno is zero-padded so 7 becomes "007", voucher is always 0, and the bill id is
    ''' also appended to ALIST_BILLS.
    ''' </summary>
    Private Sub SaveDTbleBills(ByVal drow As DataRow)
        Dim v_drow As DataRow, AMT As Double = Val(drow.Item("BAMT_1"))
        Try
            With DTABLE_BILLS
                v_drow = .NewRow()
                v_drow.Item("bal") = drow.Item("BALANCE1")
                If Val(drow.Item("BAMT")) <> 0 Then
                    v_drow.Item("bamt") = drow.Item("BAMT")
                Else
                    v_drow.Item("bamt") = AMT
                End If
                v_drow.Item("billchanged") = drow.Item("ALKind")
                v_drow.Item("Billid") = drow.Item("BillID")
                v_drow.Item("bno") = drow.Item("BNO")
                v_drow.Item("chqbal") = drow.Item("comision")
                v_drow.Item("eptid") = drow.Item("EPTID")
                v_drow.Item("fullpaid") = drow.Item("ALBehavior")
                v_drow.Item("menutype") = drow.Item("MENUTYPE")
                v_drow.Item("oldrec") = drow.Item("TOT_PAY_AMT")
                v_drow.Item("party") = drow.Item("PARTY")
                v_drow.Item("partyid") = drow.Item("ALAccID")
                v_drow.Item("recamt") = drow.Item("PAY_AMT")
                v_drow.Item("rowid") = drow.Item("OldSlipNo")
                v_drow.Item("srno") = Format(drow.Item("SRNO"), "000")
                v_drow.Item("tds") = drow.Item("TDS")
                v_drow.Item("dcnote") = drow.Item("dcnote")
                v_drow.Item("trid") = drow.Item("SlipID")
                v_drow.Item("voucher") = 0
                v_drow.Item("pcs") = drow.Item("TotalPcs")
                v_drow.Item("qty") = drow.Item("TotalQty")
                v_drow.Item("days") = drow.Item("TotalDays")
                v_drow.Item("tot_al") = drow.Item("IntDisAmount")
                v_drow.Item("rg") = drow.Item("IntPerOrOnAmt")
                v_drow.Item("bcd") = drow.Item("bcd")
                .Rows.Add(v_drow)
                ALIST_BILLS.Add(drow.Item("BillID"))
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SaveDTbleBills")
        Finally
            v_drow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DTBLE_PAYMENTS row from a DataRow. PAYMENT_ROW marks it with alid -2, which
    ''' GetPayChequeAmt totals, while other rows keep ALTRANSID as alid. onamount is stored as an
    ''' absolute value, and alcalwithbill is always "1".
    ''' </summary>
    Private Sub SaveDTblePayment(ByVal drow As DataRow, ByVal PAYMENT_ROW As Boolean)
        Dim v_drow As DataRow
        Try
            With DTBLE_PAYMENTS
                v_drow = .NewRow()
                v_drow.Item("srno") = Format(drow.Item("SRNO"), "000")
                v_drow.Item("types") = drow.Item("TypeItem")
                v_drow.Item("remarks") = drow.Item("Remarks")
                v_drow.Item("Rateamount") = drow.Item("SDorRateAmt")
                v_drow.Item("onamount") = Math.Abs(drow.Item("ALAmount"))
                v_drow.Item("amt") = drow.Item("DrAmount")
                v_drow.Item("bbal") = drow.Item("Balance1")
                v_drow.Item("Billid") = drow.Item("BillID")
                v_drow.Item("rowid") = drow.Item("oldslipno")
                If PAYMENT_ROW Then
                    v_drow.Item("alid") = -2
                Else
                    v_drow.Item("alid") = Val(drow.Item("ALTRANSID"))
                End If
                v_drow.Item("alacid") = Val(drow.Item("AL_AC_ID"))
                v_drow.Item("alacpost") = drow.Item("comision")
                v_drow.Item("alformula") = drow.Item("ALExpression")
                v_drow.Item("alcalwithbill") = "1"
                v_drow.Item("alBehavior") = drow.Item("ALBehavior")
                v_drow.Item("alout_kind") = drow.Item("ALKind")
                .Rows.Add(v_drow)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SaveDTblePayment")
        Finally
            v_drow = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Selects staged bill rows by rowid alone, or by billid and rowid when removefrombill is True.
    ''' With vhdelete set, GetBillPayDetals is called with each row's BillID and "0" before that row
    ''' is removed. Select returns an array, so removing rows while looping over it does not disturb
    ''' the loop.
    ''' </summary>
    Private Sub RemoveBillTableRows(ByVal billid As Integer, ByVal rowid As Integer, ByVal vhdelete As Boolean, ByVal removefrombill As Boolean)
        Dim ROWS() As DataRow
        If removefrombill = True Then
            ROWS = DTABLE_BILLS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
        Else
            ROWS = DTABLE_BILLS.Select("rowid='" & rowid & "'")
        End If
        If ROWS.Length > 0 Then
            For index As Integer = 0 To ROWS.Length - 1
                If vhdelete Then
                    GetBillPayDetals(ROWS(index).Item("BillID"), "0")
                End If
                DTABLE_BILLS.Rows.Remove(ROWS(index))
            Next
        End If
        ROWS = Nothing
    End Sub
    'Get Old receipts
    Private Function GetBillTotalRec(ByVal billid As Integer) As Double
        ' When GetBillDetails returns several rows, the loop keeps the T_RECD_AMT of the last one;
        ' with no rows, the result is 0.
        GetBillTotalRec = Nothing
        Try
            For Each dROW As DataRow In Services.GetBillDetails(billid, conn).Rows
                'Total receipt against the bill before new entry
                GetBillTotalRec = Val(dROW.Item("T_RECD_AMT"))
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillTotalRec")
        End Try
    End Function

    ''' <summary>
    ''' Uses the same selection rule as RemoveBillTableRows, applied to DTBLE_PAYMENTS, with no
    ''' extra call before removal.
    ''' </summary>
    Private Sub RemoveRecTableRows(ByVal billid As Integer, ByVal rowid As Integer, ByVal removefrombill As Boolean)
        Dim ROWS() As DataRow
        If removefrombill Then
            ROWS = DTBLE_PAYMENTS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
        Else
            ROWS = DTBLE_PAYMENTS.Select("rowid='" & rowid & "'")
        End If
        If ROWS.Length > 0 Then
            For index As Integer = 0 To ROWS.Length - 1
                DTBLE_PAYMENTS.Rows.Remove(ROWS(index))
            Next
        End If
        ROWS = Nothing
    End Sub
    'Main table will serach ROWID AND find out the cheque amount balance which one was non adjusted here
    Private Function GetChequeBalance(ByVal rowIndex As Integer) As Double
        ' Walks the bill rows down from the cheque amount, subtracting each recamt and writing the
        ' rounded running balance into that row's chqbal. For example, a cheque of 1000 with
        ' payments of 300 and 450 leaves 700 on row 1 and 250 on row 2, and 250 is returned. With
        ' no bill rows the loop never runs, so the result is 0, not the cheque amount.
        GetChequeBalance = 0
        Dim chqbal As Double = GetChequeAmount(rowIndex)
        Try
            With flx_bills_entries
                For index As Integer = 1 To .Rows.Count - 1
                    If index = 1 Then
                        GetChequeBalance = chqbal - Val(.GetDataDisplay(index, fcolbills.recamt))
                    Else
                        GetChequeBalance -= Val(.GetDataDisplay(index, fcolbills.recamt))
                    End If
                    .Item(index, fcolbills.chqbal) = Math.Round(GetChequeBalance, 2, MidpointRounding.AwayFromZero)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetChequeBalance")
        End Try
        ' With CAL_CHQ_AMT_FRM_PAY set, the sign is dropped, so callers testing for a negative
        ' balance never see one.
        If CAL_CHQ_AMT_FRM_PAY Then
            Return Math.Abs(GetChequeBalance)
        Else
            Return Math.Round(GetChequeBalance, 2, MidpointRounding.AwayFromZero)
        End If
    End Function

    'CALCULATION OF AL AMOUNT 
    Private Sub CalculateALAmount(ByVal mrow As Integer, ByVal mcol As Integer, ByVal mFormula As String)
        ' The amount is computed from the formula whenever it is still zero; once it holds a
        ' value, only edits to the rate or on-amount columns recompute it, so a hand-entered
        ' amount survives edits to other columns. Math.Round with two digits uses banker's
        ' rounding here, unlike the AwayFromZero rounding in GetChequeBalance.
        With flx_pay_entry
            If Val(.Item(mrow, fcolentry.amt)) = 0 Then
                .Item(mrow, fcolentry.amt) = Math.Round(EvaluatEv.EvaluateExpression(flx_pay_entry, mrow, mFormula, .GetDataDisplay(mrow, fcolentry.alout_kind), Val(.GetDataDisplay(mrow, fcolentry.onamt)), Val(.GetDataDisplay(mrow, fcolentry.rate)), True), 2)
            Else
                If mcol = fcolentry.rate Or mcol = fcolentry.onamt Then
                    .Item(mrow, fcolentry.amt) = Math.Round(EvaluatEv.EvaluateExpression(flx_pay_entry, mrow, mFormula, .GetDataDisplay(mrow, fcolentry.alout_kind), Val(.GetDataDisplay(mrow, fcolentry.onamt)), Val(.GetDataDisplay(mrow, fcolentry.rate)), True), 2)
                End If
            End If
        End With
    End Sub
End Class
