' Builds and saves batches of generated account transactions on an entry form. GetAcgroups fills
' the account grid from accountmaster for the chosen group, and the user ticks accounts and, in
' amount modes, edits their amounts. PrepareGenerate checks the date range and amount, then
' GenerateEntries fills flxEntry with one dated row per period, spreading the total with
' alternating offsets and shuffled remarks, and CalculateTotal shows the sums. SaveData walks
' either the generated rows or the ticked accounts and passes each to SaveCoreTransactions,
' regenerating entries per account when amounts come from the accounts.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators
Partial Public Class xtraAutoEntries
    Inherits XtraForm

    ''' <summary>
    ''' Loads every account whose AcTypeGrpID equals the numeric value of cmbAcGrup.Tag into
    ''' flxAccount, one grid row per account below the header row, all unticked, and clears the
    ''' select-all box.
    ''' </summary>
    Private Sub GetAcgroups()
        Dim tblAcgroup As New DataTable : Dim SQ As String = "" : Dim I As Integer = 0
        Try
            ' Val turns a missing or non-numeric Tag into 0, so the query then asks for group 0
            ' rather than failing on the SQL text.
            SQ = "select TrnasID,AcName as party,concat(AcName,' [',AcFlatNo,CityName,']') as ACCOUNT,CityName,amt from accountmaster where (AcTypeGrpID=" & Val(cmbAcGrup.Tag) & ") order by AcName;"
            Using da As New MySqlDataAdapter(SQ, CONN)
                da.Fill(tblAcgroup)
            End Using
            With flxAccount
                .BeginUpdate()
                ' One extra row for the fixed header, so data rows run from 1 to the table's row
                ' count.
                .Rows.Count = tblAcgroup.Rows.Count + 1
                For Each TR As DataRow In tblAcgroup.Rows : I += 1
                    ' The serial number is zero-padded to three digits, e.g. row 7 shows "007".
                    .Item(I, acCol.srno) = I.ToString("000")
                    .SetCellCheck(I, acCol.sel, CheckEnum.Unchecked)
                    .Item(I, acCol.accont) = TR("ACCOUNT")
                    .Item(I, acCol.id) = TR("TrnasID")
                    .Item(I, acCol.city) = TR("CityName")
                    .Item(I, acCol.party) = TR("party")
                    ' Amounts are stored as text with two decimals, e.g. 1500 becomes "1500.00";
                    ' later code reads them back through Val.
                    .Item(I, acCol.amt) = Val(TR("amt")).ToString("0.00")
                Next : chkSelAll.Checked = False
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetAcgroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally : flxAccount.EndUpdate() : tblAcgroup.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the groups, the add/less list and the accounts in that order.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        LoadGroups() : LoadAddLess() : GetAcgroups()
    End Sub

    ''' <summary>
    ''' Save stays enabled only while GetSelectedItems reports at least one ticked account after a
    ''' tick changes.
    ''' </summary>
    Private Sub flxAccount_AfterEdit(sender As Object, e As RowColEventArgs) Handles flxAccount.AfterEdit
        If e.Col = acCol.sel Then
            btnSave.Enabled = (GetSelectedItems() > 0)
        End If
    End Sub

    ''' <summary>
    ''' The tick column is always editable. Any other cell can be edited only when it is the amount
    ''' column, the amount mode (rbSetAmount) is not the first option, and that row is already
    ''' ticked; every other edit is cancelled.
    ''' </summary>
    Private Sub flxAccount_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flxAccount.BeforeEdit
        If e.Col = acCol.sel Then
        Else
            If rbSetAmount.SelectedIndex <> 0 Then
                If e.Col = acCol.amt Then
                    If flxAccount.GetCellCheck(e.Row, acCol.sel) <> CheckEnum.Checked Then e.Cancel = True
                Else
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub txtFrom_Enter(sender As Object, e As EventArgs) Handles txtFrom.Enter, txtTo.Enter
        ' Moves the caret to the start of the date text when either date box gets focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub txtFrom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFrom.KeyPress, txtTo.KeyPress
        ' Enter acts as Tab, so the user moves from the From date to the To date with the Enter
        ' key.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' For entry modes other than the first two, removes from flxEntry every column whose Name
    ''' reads as a positive number under Val (e.g. "12" is removed, "gamt" is kept) and unticks the
    ''' matching row in flx_AddLess, then resizes the grid. Column selection mode is needed only
    ''' while the columns are picked, so row selection is restored afterwards.
    ''' </summary>
    Private Sub CheckEntryModes()
        Try
            With flxEntry
                .SelectionMode = SelectionModeEnum.ColumnRange
                Select Case imgListMenus.SelectedIndex
                    Case 0
                    Case 1
                    Case Else
                        Dim RowIndx As Integer = 0
                        For c As Integer = 1 To .Cols.Count - 1
                            If Val(.Cols(c).Name) > 0 Then .Cols(c).Selected = True
                        Next
                        For Each col As Column In .Cols.Selected
                            RowIndx = GetALMasterRow(col.Caption)
                            flx_AddLess.SetCellCheck(RowIndx, flxALCols.sel, CheckEnum.Unchecked)
                            .Cols.Remove(col)
                        Next
                        SetWidthGrd()
                End Select
                .SelectionMode = SelectionModeEnum.Row
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsReverseAcSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        PrepareGenerate(False)
    End Sub
    ''' <summary>
    ''' Clears flxEntry to its header first, so any failed check leaves no stale rows. pSaveMode is
    ''' passed on to GenerateEntries, and btnSave is enabled only when generation finishes without
    ''' an exception.
    ''' </summary>
    Private Sub PrepareGenerate(pSaveMode As Boolean)
        Try
            flxEntry.Rows.Count = 1
            If Validator.ValidateTrasactionDate(txtFrom.Text, COMPANY_ID, CONN, 0, True, False, True) = False Then Return
            If Validator.ValidateTrasactionDate(txtTo.Text, COMPANY_ID, CONN, 0, True, False, True) = False Then Return
            'Check Amount here
            Select Case rbSetAmount.SelectedIndex
                ' In both amount modes the rate comes from GetFirstMasterAmount with quantity 1,
                ' so the amount equals the rate, e.g. 2500 gives rate 2500 and amount 2500.
                Case 1, 2
                    Dim getFirstAmount As Double = GetFirstMasterAmount()
                    If getFirstAmount <= 0 Then
                        txtRate.Text = 0 : txtAmount.Text = 0
                        XtraMessageBox.Show("There is no account selected or selected account(s) have no transaction amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        flxAccount.Focus()
                        Exit Sub
                    Else
                        txtQty.Text = 1 : txtRate.Text = getFirstAmount : txtAmount.Text = getFirstAmount * Val(txtQty.Text)
                    End If
            End Select
            'Validate amount txtAmount
            If Val(txtAmount.Text) <= 0 Then
                XtraMessageBox.Show("Invalid amount of transaction.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtAmount.Focus()
                Exit Sub
            End If
            '********************************Let's Generate*************************
            btnSave.Enabled = GenerateEntries(pSaveMode)
        Catch ex As Exception
            XtraMessageBox.Show("[PrepareGenerate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills flxEntry and returns True only if no exception occurs. With pSaveMode False it updates
    ''' the status text itself; with True the caller's "Saving in …" message is left in place.
    ''' </summary>
    Private Function GenerateEntries(ByVal pSaveMode As Boolean) As Boolean
        GenerateEntries = False
        Try
            Cursor = Cursors.WaitCursor
            If pSaveMode = False Then TXT_PRO_MSG.Text = "Generating entries. Wait.."
            pBarCtrl.EditValue = 0
            CheckEntryModes()
            Dim distributed_AMT As Double = 0
            Dim total_AMT As Double = Val(txtAmount.Text)
            Dim LoopCounter As Integer = 0
            ' LoopCounter, worked out from the period, omitted day, date range and entry count, is
            ' the number of rows generated in the period-based branch and the progress bar's
            ' maximum.
            LoopCounter = Validator.GetTransactionLoopCounter(Validator.GetInterval(cmbPerid.Text), cmbOmtDay.Text, CDate(txtFrom.Text), CDate(txtTo.Text), Val(TXT_ENTRY_CNT.Text), CONN)
            ' Math.Round uses banker's rounding to an integer share, e.g. 12500 over 12 periods
            ' gives 1041.67, rounded to 1042.
            distributed_AMT = Math.Round(total_AMT / LoopCounter)
            pBarCtrl.Properties.Maximum = LoopCounter
            With flxEntry
                Dim RowIndx As Integer = 0
                Dim CurDate As DateTime
                .Rows.Count = 1
                .BeginUpdate()
                Dim [rem] As String = ""
                Select Case imgListMenus.SelectedIndex
                    Case 0, 1
                        'Generate for double entry or triple entry
                        If txtRemarks.Text.Trim.Length = 0 Then txtRemarks.Text = Date.Parse(txtFrom.Text).ToString("MMMM") & " To " & Date.Parse(txtTo.Text).ToString("MMMM") & ", " & Date.Parse(txtTo.Text).ToString("yyyy")
                End Select
                Dim CHK_REMARKS() As String
                ' Remarks are separated by semicolons, and each part becomes one shuffled item per
                ' row.
                CHK_REMARKS = txtRemarks.Text.Split(";")
                Dim addLessC As Integer = 0 : Dim grossCol As Double = 0
                Dim netAmt As Double = 0 : Dim flg As Integer = 0

                CurDate = Date.Parse(txtFrom.Text)
                Select Case Validator.GetInterval(cmbPerid.Text)
                    Case verify.GARRETRA_DATEINTERVAL.MONTHLY
                        If rbDayFilters.SelectedIndex = 0 Then
                            'First date of month
                            CurDate = Validator.GetFirstDayOfMonth(CurDate)
                        ElseIf rbDayFilters.SelectedIndex = 1 Then
                            'Select last date of month()
                            CurDate = Validator.GetLastDayOfMonth(CurDate)
                        Else
                            'Select custom day of month()
                            CurDate = CustomDayOf(CurDate)
                        End If
                    Case Else
                        ' For non-monthly periods a custom day of 1 keeps the From date as it is;
                        ' any other value moves to that day of the From month.
                        If Val(spinCustDay.Text) = 1 Then
                            CurDate = Date.Parse(txtFrom.Text)
                        Else
                            CurDate = CustomDayOf(Date.Parse(txtFrom.Text))
                        End If
                End Select

                Dim alRndC As Integer = 0 : Dim alRndV As String = ""
                ' For the first entry mode with the second amount option, rows come from the
                ' ticked accounts instead of from LoopCounter. Each row takes the account's own
                ' amount, and the date only passes through GetNextWorkingDate, so it is not
                ' stepped by the period.
                If imgListMenus.SelectedIndex = 0 And rbSetAmount.SelectedIndex = 1 Then
                    'create entries for only selected accounts in Selected account
                    For tRow As Integer = 1 To flxAccount.Rows.Count - 1
                        If flxAccount.GetCellCheck(tRow, acCol.sel) = CheckEnum.Checked Then
                            RowIndx = .Rows.Add().Index
                            'Set Date
                            CurDate = Validator.GetNextWorkingDate(CurDate, cmbOmtDay.Text)
                            .Item(RowIndx, "dat") = CurDate.ToString("dd/MM/yyyy")
                            .Item(RowIndx, "party") = flxAccount.GetDataDisplay(tRow, acCol.party)
                            .Item(RowIndx, "partyid") = flxAccount.GetDataDisplay(tRow, acCol.id)
                            .Item(RowIndx, "partycity") = flxAccount.GetDataDisplay(tRow, acCol.city)
                            .Item(RowIndx, "gamt") = Val(flxAccount.GetDataDisplay(tRow, acCol.amt))
                            GenerateAddLess(RowIndx)
                        End If
                    Next
                Else
                    For I As Integer = 1 To LoopCounter
                        RowIndx = .Rows.Add().Index
                        'Set Date
                        CurDate = Validator.GetNextWorkingDate(CurDate, cmbOmtDay.Text)
                        .Item(RowIndx, "dat") = CurDate.ToString("dd/MM/yyyy")
                        'Shuffle Remarks
                        Validator.ShuffleArray(CHK_REMARKS)
                        [rem] = ""
                        For rRow As Integer = 0 To CHK_REMARKS.Length - 1
                            ' Each item is trimmed and put in proper case, e.g. "rent; water bill"
                            ' can give "Water Bill,Rent" after the trailing comma is cut.
                            [rem] = [rem] & StrConv(CHK_REMARKS(rRow).Trim, VbStrConv.ProperCase) & ","
                        Next
                        If [rem].Contains(",") Then [rem] = Mid([rem], 1, [rem].Length - 1)
                        .Item(RowIndx, "rem") = [rem]
                        'Set next date
                        Select Case Validator.GetInterval(cmbPerid.Text)
                            Case verify.GARRETRA_DATEINTERVAL.MONTHLY
                                'If Last Date of Month increments next month inc by one day
                                CurDate = CurDate.AddMonths(1)
                                If rbDayFilters.SelectedIndex = 0 Then
                                    'First date of month
                                    CurDate = Validator.GetNextWorkingDate(Validator.GetFirstDayOfMonth(CurDate), cmbOmtDay.Text)
                                ElseIf rbDayFilters.SelectedIndex = 1 Then
                                    'Select last date of month()
                                    CurDate = Validator.GetNextWorkingDate(Validator.GetLastDayOfMonth(CurDate), cmbOmtDay.Text)
                                Else
                                    'Select custom day of month()
                                    CurDate = CustomDayOf(CurDate)
                                End If
                            Case verify.GARRETRA_DATEINTERVAL.QUARTERLY
                                CurDate = CurDate.AddMonths(3)
                                CurDate = CustomDayOf(CurDate)
                            Case Else 'GARRETRA_DAILY
                                ' Other intervals step by the day count that GetDateIncrementValue
                                ' returns for the period.
                                CurDate = CurDate.AddDays(Validator.GetDateIncrementValue(Validator.GetInterval(cmbPerid.Text)))
                        End Select
                        'Gross Amount
                        If CHK_FIX_AMT.Checked = True Then
                            .Item(RowIndx, "gamt") = Val(txtAmount.Text)
                        Else
                            ' The offset size follows the share. Above 1000 it is the whole
                            ' current millisecond (0–999). Strictly between 100 and 1000 it is the
                            ' second and third digits of the millisecond text, e.g. 457 gives 57.
                            ' Otherwise it is the third digit, and a one-digit millisecond gives 0
                            ' because Mid returns "". A share of exactly 1000 falls into the last
                            ' branch. The short sleeps let the clock move on, so consecutive rows
                            ' get different offsets.
                            If distributed_AMT > 1000 Then 'For Big Amount
                                addLessC = Now.Millisecond
                                System.Threading.Thread.Sleep(1)
                            ElseIf distributed_AMT < 1000 And distributed_AMT > 100 Then
                                addLessC = Val(Mid(Now.Millisecond.ToString, 2, 2))
                                System.Threading.Thread.Sleep(5)
                            Else
                                addLessC = Val(Mid(Now.Millisecond.ToString, 3, 1))
                                System.Threading.Thread.Sleep(3)
                            End If
                            ' flg alternates rows: the first adds the offset, the next subtracts
                            ' it, so paired rows partly cancel around the share.
                            If flg = 0 Then
                                .Item(RowIndx, "gamt") = distributed_AMT + addLessC
                                alRndV = distributed_AMT + addLessC
                                ' alRndV takes the tens digit of the amount text (or its only
                                ' digit), which is then subtracted. For example 1042 + 457 = 1499;
                                ' the tens digit is 9, giving 1490.
                                If alRndV.Length = 1 Then
                                    alRndV = Mid(alRndV, alRndV.Length, 1)
                                Else
                                    alRndV = Mid(alRndV, alRndV.Length - 1, 1)
                                End If
                                .Item(RowIndx, "gamt") = Val(.Item(RowIndx, "gamt")) - Val(alRndV)
                                flg = 1
                            Else
                                .Item(RowIndx, "gamt") = distributed_AMT - addLessC
                                alRndV = distributed_AMT - addLessC
                                If alRndV.Length = 1 Then
                                    alRndV = Mid(alRndV, alRndV.Length, 1)
                                Else
                                    alRndV = Mid(alRndV, alRndV.Length - 1, 1)
                                End If
                                ' On the subtracting row the tens digit is added back instead,
                                ' e.g. 1042 − 461 = 581; the tens digit is 8, giving 589.
                                .Item(RowIndx, "gamt") = Val(.Item(RowIndx, "gamt")) + Val(alRndV)
                                flg = 0
                            End If
                        End If
                        grossCol = grossCol + Val(.Item(RowIndx, "gamt"))
                        ' GenerateAddLess runs after gamt is set, so it works from the gross
                        ' amount of that row.
                        GenerateAddLess(RowIndx)
                        'Set Proportion Net Amt
                        netAmt = netAmt + Val(.Item(RowIndx, "amt"))
                        pBarCtrl.PerformStep()
                        ' DoEvents lets the progress bar repaint during a long loop on the UI
                        ' thread.
                        Application.DoEvents()
                    Next
                End If
                Erase CHK_REMARKS
                ' The displayed totals are recomputed from the grid rather than from the running
                ' sums kept in the loop.
                CalculateTotal()
            End With
            pBarCtrl.EditValue = 0
            GenerateEntries = True
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            flxEntry.EndUpdate()
            If pSaveMode = False Then TXT_PRO_MSG.Text = "OK"
            pBarCtrl.EditValue = 0 : Cursor = Cursors.Default
        End Try
    End Function

    Private Function CustomDayOf(ByVal pDate As Date) As Date
        ' Clamps the custom day to the length of the month, e.g. a custom day of 31 in a 30-day
        ' month gives the 30th. A custom day of 0 or less makes the Date constructor throw;
        ' GenerateEntries then catches the error and shows a message.
        Return New Date(pDate.Year, pDate.Month, Math.Min(CInt(Val(spinCustDay.Text)), Date.DaysInMonth(pDate.Year, pDate.Month)))
    End Function

    ''' <summary>
    ''' Sums gamt and amt over every data row, reading displayed text through Val so empty cells
    ''' count as 0.
    ''' </summary>
    Private Sub CalculateTotal()
        Dim grossCol As Double : Dim netAmt As Double
        Try
            With flxEntry
                For rRow As Integer = 1 To .Rows.Count - 1
                    grossCol = grossCol + Val(.GetDataDisplay(rRow, "gamt")) : netAmt = netAmt + Val(.GetDataDisplay(rRow, "amt"))
                Next
                lbl_totAmt.Text = grossCol.ToString("0.00") : lbl_netAmt.Text = netAmt.ToString("0.00")
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every save call succeeds. An early Exit Function leaves it False, and
    ''' Finally still resets the status, progress bar and cursor. Execute is passed unchanged to
    ''' SaveCoreTransactions.
    ''' </summary>
    Private Function SaveData(ByVal Execute As Boolean) As Boolean
        SaveData = False : Dim acid As Integer = 0 : Dim acCity As String = "" : Dim acName As String = "" : Dim accAmt As Double = 0 : Dim ttlRecords As Integer = GetSelectedItems()
        Try
            _CANCEL = False : Cursor = Cursors.WaitCursor
            ' In amount modes only one account is saved per call, so the progress bar has a single
            ' step; otherwise it has one step per ticked account.
            If rbSetAmount.SelectedIndex > 0 Then
                'Generate progress bar based on the account selected.
                pBarCtrl.Properties.Maximum = 1
            Else
                pBarCtrl.Properties.Maximum = ttlRecords
            End If
            pBarCtrl.EditValue = 0
            ' This mode and option saves each generated flxEntry row under that row's own party,
            ' matching the branch in GenerateEntries that builds one row per ticked account.
            If imgListMenus.SelectedIndex = 0 And rbSetAmount.SelectedIndex = 1 Then
                'Save from flxEntry grid if Selected account radio button and PBBR is selected.
                With flxEntry
                    For tRow As Integer = 1 To .Rows.Count - 1
                        acid = Val(.GetDataDisplay(tRow, "partyid"))
                        acCity = .GetDataDisplay(tRow, "partycity")
                        acName = .GetDataDisplay(tRow, "party")
                        accAmt = Val(.GetDataDisplay(tRow, "gamt"))
                        If SaveCoreTransactions(Execute, acid, acCity, acName, True, tRow) = False Then Exit Function
                    Next
                End With
            Else
                'Save from flxAccount grid
                With flxAccount
                    For tRow As Integer = 1 To .Rows.Count - 1
                        ' Only ticked accounts are saved, and each is unticked after it is
                        ' handled, so a repeated call moves on to the remaining ticked accounts.
                        If .GetCellCheck(tRow, acCol.sel) = CheckEnum.Checked Then
                            'Save entry for all checked accounts
                            acid = Val(.GetDataDisplay(tRow, acCol.id))
                            acCity = .GetDataDisplay(tRow, acCol.city)
                            acName = .GetDataDisplay(tRow, acCol.party)
                            Select Case rbSetAmount.SelectedIndex
                                Case 1, 2
                                    accAmt = Val(.GetDataDisplay(tRow, acCol.amt))
                                    ' Accounts with no positive amount are skipped in amount modes
                                    ' but still unticked; for the others, entries are regenerated
                                    ' for the current account before saving.
                                    If accAmt > 0 Then
                                        ' Setting .Row moves the grid's current row to the account
                                        ' being saved.
                                        .Row = tRow : TXT_PRO_MSG.Text = "Saving in " & StrConv(acName, VbStrConv.ProperCase) & ". Wait.."
                                        If Val(txtQty.Text) = 0 Then txtQty.Text = 1
                                        accAmt = Val(.GetDataDisplay(tRow, acCol.amt))
                                        If GenerateEntries(True) = False Then Exit Function
                                        If SaveCoreTransactions(Execute, acid, acCity, acName, False, 0) = False Then Exit Function
                                        pBarCtrl.PerformStep() : Application.DoEvents()
                                    End If
                                Case Else
                                    TXT_PRO_MSG.Text = "Saving in " & StrConv(acName, VbStrConv.ProperCase) & ". Wait.."
                                    If SaveCoreTransactions(Execute, acid, acCity, acName, False, 0) = False Then Exit Function
                                    pBarCtrl.PerformStep()
                                    Application.DoEvents()
                            End Select
                            .SetCellCheck(tRow, acCol.sel, CheckEnum.Unchecked)
                            ' In amount modes the loop stops after the first ticked account,
                            ' matching the single-step progress bar.
                            If rbSetAmount.SelectedIndex > 0 Then Exit For
                        End If
                    Next
                End With
            End If : SaveData = True
        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            TXT_PRO_MSG.Text = "OK" : pBarCtrl.EditValue = 0 : Cursor = Cursors.Default
        End Try
    End Function
End Class
