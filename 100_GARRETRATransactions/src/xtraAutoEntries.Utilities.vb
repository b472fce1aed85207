Imports DevExpress.XtraEditors

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function SaveCoreTransactions(ByVal Execute As Boolean,
                                          ByVal partyid As Integer, _
                                          ByVal partycity As String,
                                          ByVal party As String, _
                                          ByVal SingleRow_New_Party As Boolean, _
                                          ByVal Row_Index As Integer) As Boolean
        Dim OK As Boolean = False
        Dim billid As Long = 0
        Dim billa As Integer = 0
        Dim billb As Integer = 0

        Try
            ' Lets pending UI events run before saving starts, including a click that sets
            ' _CANCEL.
            Application.DoEvents()

            Select Case imgListMenus.SelectedIndex
                Case 0
                    ' With SingleRow_New_Party set, only the row at Row_Index is saved. Otherwise
                    ' every row from 1 onward is saved, so row 0 is never read.
                    If SingleRow_New_Party Then
                        ' Exit Function leaves the result at its default of False, so a cancel
                        ' reports failure. This is the same for every helper that returns False.
                        If _CANCEL = True Then Exit Function

                        ' SaveBillMaster receives the row's amt twice and gamt once. The rest of
                        ' the chain runs only when it returns a positive bill id, so a row that
                        ' gets 0 or less is skipped without failing the save.
                        billid = SaveBillMaster(billa, billb, partyid, flxEntry.GetDataDisplay(Row_Index, "dat"), flxEntry.GetDataDisplay(Row_Index, "rem").Trim.ToUpper, Val(flxEntry.GetDataDisplay(Row_Index, "gamt")), Val(flxEntry.GetDataDisplay(Row_Index, "amt")), Val(flxEntry.GetDataDisplay(Row_Index, "amt")), partycity, Execute)
                        If billid > 0 Then
                            If SaveBillTransactions(cmbMenu.Tag, billid, Val(flxEntry.GetDataDisplay(Row_Index, "gamt")), flxEntry.GetDataDisplay(Row_Index, "dat"), billa, billb, partyid, party, Execute) = False Then Exit Function

                            ' Here the IIf flag is True because this is case 0; in case 1 the same
                            ' expression gives False. The steps run in a fixed order: bill
                            ' transactions, this posting, add/less, then receipt/payment, each
                            ' using the billid from the master.
                            If SaveGARRETRATransactions(cmbMenu.Tag, billa, billb, billid, Val(cmbMenuAc.Tag), partyid, IIf(imgListMenus.SelectedIndex = 0, True, False), Val(flxEntry.GetDataDisplay(Row_Index, "gamt")), Val(flxEntry.GetDataDisplay(Row_Index, "amt")), flxEntry.GetDataDisplay(Row_Index, "dat"), flxEntry.GetDataDisplay(Row_Index, "rem").ToUpper.Trim, 0, 0, 0, Execute) = False Then Exit Function

                            ' This flag is the inverse of the one passed to
                            ' SaveGARRETRATransactions: False in case 0 and True in case 1.
                            If SaveBillAddLess(cmbMenu.Tag, billid, flxEntry.GetDataDisplay(Row_Index, "dat"), billa, billb, partyid, Row_Index, IIf(imgListMenus.SelectedIndex = 0, False, True), Execute) = False Then Exit Function
                            If SaveReceiptPayment(billid, billb, partyid, flxEntry.GetDataDisplay(Row_Index, "dat"), Val(flxEntry.GetDataDisplay(Row_Index, "amt")), flxEntry.GetDataDisplay(Row_Index, "rem"), Execute) = False Then Exit Function
                        End If
                        Application.DoEvents()

                    Else
                        For v As Integer = 1 To flxEntry.Rows.Count - 1
                            If _CANCEL = True Then Exit Function

                            ' The rem cell is trimmed and upper-cased here. The gamt and amt cells
                            ' go through Val, so blank or non-numeric text becomes 0.
                            billid = SaveBillMaster(billa, billb, partyid, flxEntry.GetDataDisplay(v, "dat"), flxEntry.GetDataDisplay(v, "rem").Trim.ToUpper, Val(flxEntry.GetDataDisplay(v, "gamt")), Val(flxEntry.GetDataDisplay(v, "amt")), Val(flxEntry.GetDataDisplay(v, "amt")), partycity, Execute)
                            If billid > 0 Then
                                If SaveBillTransactions(cmbMenu.Tag, billid, Val(flxEntry.GetDataDisplay(v, "gamt")), flxEntry.GetDataDisplay(v, "dat"), billa, billb, partyid, party, Execute) = False Then Exit Function

                                If SaveGARRETRATransactions(cmbMenu.Tag, billa, billb, billid, Val(cmbMenuAc.Tag), partyid, IIf(imgListMenus.SelectedIndex = 0, True, False), Val(flxEntry.GetDataDisplay(v, "gamt")), Val(flxEntry.GetDataDisplay(v, "amt")), flxEntry.GetDataDisplay(v, "dat"), flxEntry.GetDataDisplay(v, "rem").ToUpper.Trim, 0, 0, 0, Execute) = False Then Exit Function

                                If SaveBillAddLess(cmbMenu.Tag, billid, flxEntry.GetDataDisplay(v, "dat"), billa, billb, partyid, v, IIf(imgListMenus.SelectedIndex = 0, False, True), Execute) = False Then Exit Function

                                If SaveReceiptPayment(billid, billb, partyid, flxEntry.GetDataDisplay(v, "dat"), Val(flxEntry.GetDataDisplay(v, "amt")), flxEntry.GetDataDisplay(v, "rem"), Execute) = False Then Exit Function
                            End If

                            Application.DoEvents()

                        Next
                    End If
                ' Uses the same per-row chain as the multi-row branch of case 0, except that both
                ' IIf flags take their case 1 values.
                Case 1
                    For v As Integer = 1 To flxEntry.Rows.Count - 1
                        If _CANCEL = True Then Exit Function

                        billid = SaveBillMaster(billa, billb, partyid, flxEntry.GetDataDisplay(v, "dat"), flxEntry.GetDataDisplay(v, "rem").Trim.ToUpper, Val(flxEntry.GetDataDisplay(v, "gamt")), Val(flxEntry.GetDataDisplay(v, "amt")), Val(flxEntry.GetDataDisplay(v, "amt")), partycity, Execute)
                        If billid > 0 Then
                            If SaveBillTransactions(cmbMenu.Tag, billid, Val(flxEntry.GetDataDisplay(v, "gamt")), flxEntry.GetDataDisplay(v, "dat"), billa, billb, partyid, party, Execute) = False Then Exit Function

                            If SaveGARRETRATransactions(cmbMenu.Tag, billa, billb, billid, Val(cmbMenuAc.Tag), partyid, IIf(imgListMenus.SelectedIndex = 0, True, False), Val(flxEntry.GetDataDisplay(v, "gamt")), Val(flxEntry.GetDataDisplay(v, "amt")), flxEntry.GetDataDisplay(v, "dat"), flxEntry.GetDataDisplay(v, "rem").ToUpper.Trim, 0, 0, 0, Execute) = False Then Exit Function

                            If SaveBillAddLess(cmbMenu.Tag, billid, flxEntry.GetDataDisplay(v, "dat"), billa, billb, partyid, v, IIf(imgListMenus.SelectedIndex = 0, False, True), Execute) = False Then Exit Function

                            If SaveReceiptPayment(billid, billb, partyid, flxEntry.GetDataDisplay(v, "dat"), Val(flxEntry.GetDataDisplay(v, "amt")), flxEntry.GetDataDisplay(v, "rem"), Execute) = False Then Exit Function
                        End If

                        Application.DoEvents()

                    Next
                Case 2, 3
                    '2 = CONTRA ACCOUNTS ( SELF & ACCOUNTS )
                    '3 = CONTRA (SELF A/C)

                    For v As Integer = 1 To flxEntry.Rows.Count - 1
                        If _CANCEL = True Then Exit Function

                        ' Contra rows go straight to SaveReceiptPayment with bill id 0, and an
                        ' empty string where bill entries pass billb. No bill master is created
                        ' for them.
                        If SaveReceiptPayment(0, "", partyid, flxEntry.GetDataDisplay(v, "dat"), Val(flxEntry.GetDataDisplay(v, "amt")), flxEntry.GetDataDisplay(v, "rem"), Execute) = False Then Exit Function

                        Application.DoEvents()
                    Next
                ' Any other menu index saves each row as a journal entry through
                ' SaveJournalTransaction.
                Case Else
                    For v As Integer = 1 To flxEntry.Rows.Count - 1
                        If _CANCEL = True Then Exit Function

                        If SaveJournalTransaction(partyid, flxEntry.GetDataDisplay(v, "dat"), Val(flxEntry.GetDataDisplay(v, "amt")), flxEntry.GetDataDisplay(v, "rem"), Execute) = False Then Exit Function

                        Application.DoEvents()
                    Next
            End Select

            ' Reached only when no row hit a cancel or a False result from a helper.
            OK = True

        Catch ex As Exception
            OK = False
            ' The error is shown to the user and the function returns False instead of rethrowing.
            XtraMessageBox.Show("[SaveCoreTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return OK

    End Function

    ''' <summary>
    ''' Counts the checked rows in flxAccount. When rbSetAmount is 1 or 2, a checked row counts only
    ''' if its amt is above zero: checked rows holding 10, 0 and 5 give 2, but 3 under any other
    ''' index.
    ''' </summary>
    Private Function GetSelectedItems() As Integer
        Dim count As Integer = 0

        Try
            With flxAccount

                Select Case rbSetAmount.SelectedIndex
                    Case 1, 2
                        For v As Integer = 1 To .Rows.Count - 1
                            If .GetCellCheck(v, acCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                If Val(.GetDataDisplay(v, acCol.amt)) > 0 Then count += 1
                            End If
                        Next

                    Case Else
                        For v As Integer = 1 To .Rows.Count - 1
                            If .GetCellCheck(v, acCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then count += 1
                        Next

                End Select

            End With

            ' Every successful count also refreshes the balance columns, so calling this
            ' recomputes the previous-year and current-period figures.
            SetAccountBalances()

        Catch ex As Exception
            ' On failure the count reported is 0, even if some rows were counted before the error.
            count = 0
            XtraMessageBox.Show("[GetSelectedItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return count

    End Function

    ''' <summary>
    ''' Fills the four balance columns of flxAccount. Checked rows are looked up only when
    ''' CHK_CMB_COMP_AC has text. Unchecked rows, and every row when it is empty, are reset to 0.00
    ''' and 0.0000.
    ''' </summary>
    Private Sub SetAccountBalances()

        Try
            If CHK_CMB_COMP_AC.Text.Trim.Length > 0 Then
                With flxAccount
                    For g As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(g, acCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            ' The grey "Reading" placeholder is set first, and DoEvents lets the
                            ' grid redraw it before the totals are fetched.
                            .GetCellRange(g, acCol.pyamt, g, acCol.cyperc).StyleNew.ForeColor = Color.Gray
                            .Item(g, acCol.pyamt) = "Reading"
                            .Item(g, acCol.pyperc) = "Reading"
                            .Item(g, acCol.cyamt) = "Reading"
                            .Item(g, acCol.cyperc) = "Reading"
                            Application.DoEvents()

                            .GetCellRange(g, acCol.pyamt, g, acCol.cyperc).StyleNew.ForeColor = Color.Black
                            ' The percentage below reads this value back from the text just
                            ' written, so it uses the amount rounded to two decimals.
                            .Item(g, acCol.pyamt) = GetPreYrTotal(Val(.GetDataDisplay(g, acCol.id))).ToString("0.00")
                            ' The percentage is the account's share of TXT_PREYR_TOTAL: 250.00
                            ' against a total of 1000 gives 25.0000. If the total or the amount is
                            ' zero, 0.0000 is written, so the division never runs with a zero
                            ' divisor.
                            If Val(TXT_PREYR_TOTAL.Text) <> 0 And Val(.GetDataDisplay(g, acCol.pyamt)) <> 0 Then
                                .Item(g, acCol.pyperc) = (Val(.GetDataDisplay(g, acCol.pyamt)) / Val(TXT_PREYR_TOTAL.Text) * 100).ToString("0.0000")
                            Else
                                .Item(g, acCol.pyperc) = "0.0000"
                            End If

                            .Item(g, acCol.cyamt) = GetPeriodTotal(Val(.GetDataDisplay(g, acCol.id))).ToString("0.00")
                            ' Same share calculation, using TXT_PROD_TOTAL and the current-period
                            ' amount.
                            If Val(TXT_PROD_TOTAL.Text) <> 0 And Val(.GetDataDisplay(g, acCol.cyamt)) <> 0 Then
                                .Item(g, acCol.cyperc) = (Val(.GetDataDisplay(g, acCol.cyamt)) / Val(TXT_PROD_TOTAL.Text) * 100).ToString("0.0000")
                            Else
                                .Item(g, acCol.cyperc) = "0.0000"
                            End If

                            Application.DoEvents()

                        Else
                            ' Unchecked rows get black text and zero values, which clears any
                            ' figures left from an earlier selection.
                            .GetCellRange(g, acCol.pyamt, g, acCol.cyperc).StyleNew.ForeColor = Color.Black
                            .Item(g, acCol.pyamt) = "0.00"
                            .Item(g, acCol.pyperc) = "0.0000"
                            .Item(g, acCol.cyamt) = "0.00"
                            .Item(g, acCol.cyperc) = "0.0000"

                            Application.DoEvents()
                        End If

                    Next
                End With

            Else
                ' With no company accounts chosen, every row is zeroed whether it is checked or
                ' not.
                With flxAccount
                    For g As Integer = 1 To .Rows.Count - 1
                        .GetCellRange(g, acCol.pyamt, g, acCol.cyperc).StyleNew.ForeColor = Color.Black
                        .Item(g, acCol.pyamt) = "0.00"
                        .Item(g, acCol.pyperc) = "0.0000"
                        .Item(g, acCol.cyamt) = "0.00"
                        .Item(g, acCol.cyperc) = "0.0000"
                        Application.DoEvents()
                    Next
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the amt of the first checked row whose amt is above zero, and makes that the grid's
    ''' current row. If no row qualifies, the current row stays as it was and the result is the last
    ''' checked row's amount (zero or less), or 0 when no row is checked.
    ''' </summary>
    Private Function GetFirstMasterAmount() As Double
        Dim amt As Double = 0

        Try
            With flxAccount
                For v As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(v, acCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        amt = Val(.GetDataDisplay(v, acCol.amt))
                        If amt > 0 Then
                            .Row = v
                            Exit For
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            amt = 0
            XtraMessageBox.Show("[GetFirstMasterAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return amt

    End Function

    ''' <summary>
    ''' Returns True only when rbReverse has an option past the first selected and cmbPayRecMenu.Tag
    ''' holds a positive number. On an exception the message is shown and False is returned.
    ''' </summary>
    Private Function IsReverseAcSelected() As Boolean
        Dim OK As Boolean = False
        Try
            If rbReverse.SelectedIndex > 0 Then
                If Val(cmbPayRecMenu.Tag) > 0 Then OK = True
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[IsReverseAcSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return OK

    End Function


End Class
