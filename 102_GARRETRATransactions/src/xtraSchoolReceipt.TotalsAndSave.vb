' Totals the fee-receipt grid, checks the form, and saves a student fee receipt with its ledger
' postings, then updates the student's fee dates. Pressing save runs BTN_SVAE_Click, which calls
' SaveData. SaveData runs ValidateData, stores the receipt header, then stores each paid FLX_ENTRY
' row and posts it by the book's account type. Only after a successful save do UpdateClearing and
' UpdateMasterDates run; UpdateMasterDates ends with UpdateSlipDate, which reads
' GetTuitionFeeDate. VoucherNumberEdit.Tag holds the saved receipt id, and the save, duplicate
' check and tuition lookup all read it; grid data rows start at index 1.
Imports DevExpress.XtraEditors

Partial Public Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sums the ALOutPut column over every data row and writes the result to both the total row and
    ''' TXT_AMT. ValidateData rejects a zero TXT_AMT, and SaveData sends it as the receipt amount.
    ''' Val turns blank or non-numeric cells into 0, so rows 1200.5 and 300 plus an empty row give
    ''' "1500.50".
    ''' </summary>
    Private Sub SetTotal()
        Dim TotAmt As Double = 0
        Try
            With FLX_ENTRY
                For iRow As Integer = 1 To .Rows.Count - 1
                    TotAmt += Val(.GetDataDisplay(iRow, _fcolEntry.ALOutPut))
                Next iRow
            End With
            FLX_TOTAL(0, _fcolEntry.ALOutPut) = TotAmt.ToString("0.00")
            TXT_AMT.Text = TotAmt.ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[GetFeeMonth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same summing pattern as SetTotal, but over the amt column of FLX_PRE_FEES, writing only into
    ''' row 0 of PreFeesTotalGrid.
    ''' </summary>
    Private Sub SetPreFeeDataTotal()
        Dim TotAmt As Double = 0
        Try
            With FLX_PRE_FEES
                For iRow As Integer = 1 To .Rows.Count - 1
                    TotAmt += Val(.GetDataDisplay(iRow, _fcolprefees.amt))
                Next iRow
            End With
            PreFeesTotalGrid(0, _fcolprefees.amt) = TotAmt.ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[SetPreFeeDataTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether another data row has the same TypeItem as row iRow, comparing trimmed,
    ''' upper-cased text, so " tuition fees" matches "TUITION FEES ". Two blank items also count as
    ''' duplicates. On an exception the message is shown and False is returned.
    ''' </summary>
    Private Function IsDuplicateAddLess(ByVal iRow As Integer) As Boolean
        Dim bytDupe As Boolean = False
        Dim alStr As String = ""
        Try
            With FLX_ENTRY
                alStr = .GetDataDisplay(iRow, _fcolEntry.TypeItem).Trim.ToUpper
                For i As Integer = 1 To .Rows.Count - 1
                    ' The row being checked is skipped so it is not matched against itself.
                    If i = iRow Then
                    Else
                        If alStr = .GetDataDisplay(i, _fcolEntry.TypeItem).Trim.ToUpper Then
                            bytDupe = True
                            Exit For
                        End If
                    End If
                Next i
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsDuplicateAddLess]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bytDupe
    End Function

    Private Sub FLX_ENTRY_Enter(sender As Object, e As EventArgs) Handles FLX_ENTRY.Enter
        ' A count of 1 means the grid holds no data row yet, so one is inserted; otherwise the
        ' cursor goes to the item column of the first data row.
        If FLX_ENTRY.Rows.Count = 1 Then
            InsertNewRow(0)
        Else
            FLX_ENTRY.Row = 1
            FLX_ENTRY.Col = _fcolEntry.TypeItem
        End If
    End Sub

    ''' <summary>
    ''' Action buttons are disabled for the whole save so they cannot start a second save, delete or
    ''' print while this one runs. BTN_DEL is not turned back on at the end of this handler.
    ''' </summary>
    Private Sub BTN_SVAE_Click(sender As Object, e As EventArgs) Handles BTN_SVAE.Click
        BTN_SVAE.Enabled = False
        BTN_DEL.Enabled = False
        BTN_PRINT.Enabled = False
        BTN_PREVIEW.Enabled = False
        BTN_VHENTRY.Enabled = False
        TXT_REMARK.Focus()
        Me.Refresh()
        ' UpdateClearing and UpdateMasterDates run only after SaveData reports success. The print
        ' prompt, clearing and next-voucher setup run only if the master-date update also
        ' succeeds.
        If SaveData() Then
            UpdateClearing()
            If UpdateMasterDates() Then
                If XtraMessageBox.Show("Do you want to print this voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    GeneratePreview(True)
                End If
                ' The form is cleared before GenerateVoucher so the next receipt starts empty,
                ' with a fresh number.
                ClearCtrls()
                GenerateVoucher()
                ' Yes to 'make more receipt vouchers' clicks BTN_VHENTRY, which a disabled button ignores.
                BTN_VHENTRY.Enabled = True
                SetNextStudent(True)
            End If
        End If
        BTN_PRINT.Enabled = True
        BTN_PREVIEW.Enabled = True
        BTN_VHENTRY.Enabled = True
        BTN_SVAE.Enabled = True
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Returns True only when validation passes, the header saves with an id above zero, and every
    ''' qualifying line and its posting saves. A failed line or posting jumps to Xit with False;
    ''' lines saved before it are not undone here. The Finally block still resets the cursor.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim result As Boolean = False
        ' A Tag of 0 means the receipt has not been saved yet, so the header save creates it
        ' rather than updating it.
        Dim _voucherid As Integer = Val(VoucherNumberEdit.Tag)
        Dim slipid As Integer = 0
        Dim istudentrcpt As Boolean = False
        Dim studboid As Integer = Val(TXT_STUDNT.Tag)
        Dim studbookid As Integer = Val(TXT_BOOK.Tag)
        Dim studAcId As Integer = _COMMN.GetStudentAccountID(studboid, _CONN)

        Dim _ATrnsID As Integer = 0
        Dim _AlId As Integer = 0
        Dim slipamt As Double = 0
        Dim addlessamt As Double = 0
        Dim totaldays As Integer = 0
        Dim _VCH_ID As Integer = 0
        Dim VCHDT As Date
        Dim Narration As String = TXT_REMARK.Text.Trim
        Try
            Me.Cursor = Cursors.WaitCursor
            If ValidateData() Then
                VCHDT = Date.Parse(TXT_VHDATE.Text)
                If _voucherid = 0 Then
                    GenerateVoucher()
                End If
                _VCH_ID = Val(VoucherNumberEdit.Text)
                ' The default narration built here is used only for the ledger postings. The
                ' header save still receives the raw remark text.
                If Narration.Length = 0 Then
                    Narration = TXT_STUDNT.Text & " GR NO." & TXT_GRNO.Text.ToUpper
                End If
                _voucherid = _DATASAVE.SaveStudentFeesReceipt(_voucherid, CInt(VoucherNumberEdit.Text), _MENUTYPE, studbookid, studboid, _COMPANYID, TXT_VHDATE.Text, _USERID, Now.Date.ToString, Val(TXT_AMT.Text), TXT_REMARK.Text.Trim, CMB_BANK.Text.Trim.ToUpper, TXT_CHQNO.Text.Trim, TXT_CHDT.Text, TXT_FEES_FRM.Text, TXT_FEES_TO.Text, QuarterComboBox.Text, TXT_STD.Text, studAcId, _CONN)
                If _voucherid > 0 Then
                    ' The returned id goes back into the Tag. A later save of the same form then
                    ' updates this receipt, and ValidateData's duplicate check excludes it.
                    VoucherNumberEdit.Tag = _voucherid
                    With FLX_ENTRY
                        For iRow As Integer = 1 To .Rows.Count - 1
                            _ATrnsID = Val(.GetDataDisplay(iRow, _fcolEntry.ALTransID))
                            _AlId = Val(.GetDataDisplay(iRow, _fcolEntry.ALAccID))
                            totaldays = Val(.GetDataDisplay(iRow, _fcolEntry.TotalDays))
                            slipamt = Val(.GetDataDisplay(iRow, _fcolEntry.ALAmount))
                            addlessamt = Val(.GetDataDisplay(iRow, _fcolEntry.ALOutPut))
                            ' A row is saved only if it has a transaction id, an account id and a
                            ' positive output amount. Other rows are skipped and do not use up a
                            ' slip number.
                            If _ATrnsID > 0 Then
                                If _AlId > 0 Then
                                    If addlessamt > 0 Then
                                        ' Slip numbers count only the saved rows. For outputs 0,
                                        ' 500 and 200, the 500 row becomes slip 1, flagged as the
                                        ' student receipt line, and the 200 row becomes slip 2.
                                        slipid += 1
                                        If slipid = 1 Then
                                            istudentrcpt = True
                                        Else
                                            istudentrcpt = False
                                        End If
                                        If _DATASAVE.SaveStudentFeesReceiptTransaction(_voucherid, slipid, .GetDataDisplay(iRow, _fcolEntry.BillOrChqDate), .GetDataDisplay(iRow, _fcolEntry.TypeItem), _ATrnsID, slipamt, addlessamt, .GetDataDisplay(iRow, _fcolEntry.ALBehavior), _AlId, totaldays, _CONN, istudentrcpt) Then
                                            ' The book's account type decides the posting. Bank
                                            ' and cash books write a ledger entry for this line:
                                            ' the book Dr and the fee head Cr (LOOPCOUNT 2).
                                            ' Any other book type instead deletes all garretra rows
                                            ' with this voucher number, company and menu type.
                                            Select Case _Services.GetAccountTransactionType(studbookid, _CONN)
                                                Case RaldaDor.Services.ACCOUNTTRTYPES.BANK, _
                                                     RaldaDor.Services.ACCOUNTTRTYPES.CASH
                                                    If _DATASAVE.SaveGARRETRA(_voucherid, True, _MENUTYPE, _VCH_ID, "", TXT_CHQNO.Text, studbookid, _AlId, _ATrnsID, totaldays, slipamt, addlessamt, _COMPANYID, VCHDT, 0, 0, Narration, Narration, _USERID, _ACYEAR, _VCH_ID, "1", _CONN, istudentrcpt, True, "", 2, "", studboid, False) = False Then
                                                        GoTo Xit
                                                    End If
                                                Case Else
                                                    Dim query As String = "delete from garretra where (VoucherNo=" & _VCH_ID & ") and (CompanyID=" & _COMPANYID & ") and (MenuType=" & _MENUTYPE & "); commit;"
                                                    If _Services.ExecuteQuery(query, True, _CONN) = False Then
                                                        GoTo Xit
                                                    End If
                                            End Select
                                        Else
                                            GoTo Xit
                                        End If
                                    End If
                                End If
                            End If
                        Next iRow
                    End With
                    result = True
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
Xit:
        Return result
    End Function

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure. It shows the message,
    ''' focuses the offending control and leaves through Exit Try, so the result stays False.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim result As Boolean = False
        Try
            If Val(VoucherNumberEdit.Text) = 0 Then
                XtraMessageBox.Show("Invalid receipt voucher number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                VoucherNumberEdit.SelectAll()
                VoucherNumberEdit.Focus()
                Exit Try
            End If
            ' Rejects the number if any other recdtrn row for this menu type and company already
            ' uses it. The row whose id equals the Tag is excluded, so re-saving an existing
            ' receipt passes.
            If _COMMN.IsEntryExist("recdtrn", "TrnasID", "VoucherNo=" & Val(VoucherNumberEdit.Text) & " and mnuType=" & _MENUTYPE & " and CompanyID=" & _COMPANYID & " and TrnasID<>" & Val(VoucherNumberEdit.Tag), _CONN) > 0 Then
                XtraMessageBox.Show("Receipt voucher number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                VoucherNumberEdit.SelectAll()
                VoucherNumberEdit.Focus()
                Exit Try
            End If
            If IsDate(TXT_VHDATE.Text) = False Then
                XtraMessageBox.Show("Invalid receipt voucher date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_VHDATE.SelectAll()
                TXT_VHDATE.Focus()
                Exit Try
            End If
            ' ValidateTrasactionDate handles the focus here, but no message is shown from this
            ' method for this check.
            If _VERIFY.ValidateTrasactionDate(TXT_VHDATE.Text, _COMPANYID, _CONN, _MENUTYPE, True, False, True) = False Then
                TXT_VHDATE.SelectAll()
                TXT_VHDATE.Focus()
                Exit Try
            End If
            If Val(TXT_BOOK.Tag) = 0 Then
                XtraMessageBox.Show("Invalid bank/cash reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_BOOK.SelectAll()
                TXT_BOOK.Focus()
                Exit Try
            End If
            If Val(TXT_STUDNT.Tag) = 0 Then
                XtraMessageBox.Show("Invalid student reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_STUDNT.SelectAll()
                TXT_STUDNT.Focus()
                Exit Try
            End If
            If Val(TXT_AMT.Text) = 0 Then
                XtraMessageBox.Show("Invalid receipt amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                FLX_ENTRY.Focus()
                If FLX_ENTRY.Rows.Count > 1 Then
                    FLX_ENTRY.Row = 1
                    FLX_ENTRY.Col = _fcolEntry.TypeItem
                End If
                Exit Try
            End If
            result = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
Xit:
        Return result
    End Function

    ''' <summary>
    ''' Builds one batch of statements: the student's fees_date from TXT_FEES_TO, then a com_date or
    ''' van_date for each COM or VAN row. If two rows share a behaviour, the later row's statement
    ''' runs last and its date is the one that stays.
    ''' </summary>
    Private Function UpdateMasterDates() As Boolean
        Dim result As Boolean = False
        Dim Query As String = ""
        Dim updDate As String = ""
        Dim student As Integer = Val(TXT_STUDNT.Tag)

        Try
            Query = "update student set fees_date='" & Date.Parse(TXT_FEES_TO.Text).ToString("yyyy/MM/dd") & "' where (trnasid=" & student & "); commit;"
            With FLX_ENTRY
                For iRow As Integer = 1 To .Rows.Count - 1
                    ' Each row's bill date is parsed before its behaviour is checked. An
                    ' unparsable date in any row throws before anything is executed, and the
                    ' method returns False.
                    updDate = Date.Parse(.GetDataDisplay(iRow, _fcolEntry.BillOrChqDate)).ToString("yyyy/MM/dd")
                    Select Case .GetDataDisplay(iRow, _fcolEntry.ALBehavior).ToUpper
                        Case "COM"
                            Query &= "update student set com_date='" & updDate & "' where (trnasid=" & student & "); commit;"
                        Case "VAN"
                            Query &= "update student set van_date='" & updDate & "' where (trnasid=" & student & "); commit;"
                    End Select
                Next iRow
            End With
            If Query.Trim.Length > 0 Then
                ' The ExecuteQuery result is not checked, so result stays True whenever no
                ' exception is thrown.
                _Services.ExecuteQuery(Query, True, _CONN)
            End If
            UpdateSlipDate(student)
            result = True
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[UpdateMasterDates]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Sets lst_slp_dt only when the saved receipt has a tuition-fee line. When GetTuitionFeeDate
    ''' returns empty, nothing is updated.
    ''' </summary>
    Private Sub UpdateSlipDate(ByVal studentid As Integer)
        Dim Query As String = ""
        Dim upddt As String = ""
        Try
            upddt = GetTuitionFeeDate()
            If upddt.Trim.Length > 0 Then
                ' GetTuitionFeeDate returns dd/MM/yyyy text, which is parsed again here and
                ' rewritten as yyyy/MM/dd for the query.
                Query = "update student set lst_slp_dt='" & Date.Parse(upddt).ToString("yyyy/MM/dd") & "' where (trnasid=" & studentid & "); commit;"
                _COMMN.ExecuteQry(Query, _CONN)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateSlipDate]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the receipt header's fees_to, as dd/MM/yyyy text, when the saved receipt has a line
    ''' whose typeitem matches 'TUITION FEES'. It returns empty when there is no saved id, no such
    ''' line, or a null date.
    ''' </summary>
    Private Function GetTuitionFeeDate() As String
        Dim Result As String = ""
        Dim Query As String = ""
        Dim dt As New DataTable
        Dim voucherid As Integer = Val(VoucherNumberEdit.Tag)
        Try
            If voucherid > 0 Then
                ' The WHERE filter on recdtrn_trans removes the header when no line matches, even
                ' though the join is LEFT JOIN. The LIKE pattern has no wildcard, so only an exact
                ' item text matches.
                Query = "select recdtrn.fees_to as slpdt from recdtrn left join recdtrn_trans on (recdtrn_trans.slipid=recdtrn.trnasid) where (recdtrn.trnasid=" & voucherid & ") and (recdtrn_trans.typeitem like 'TUITION FEES') group by recdtrn.trnasid;"
                dt = _COMMN.GetData(Query, _CONN, False)
                If dt.Rows.Count > 0 Then
                    If Not IsDBNull(dt.Rows(0).Item("slpdt")) Then
                        Result = Date.Parse(dt.Rows(0).Item("slpdt")).ToString("dd/MM/yyyy")
                    End If
                End If
            Else
                Result = ""
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetTuitionFeeDate]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
        End Try
        Return Result
    End Function

    Private Sub FLX_ENTRY_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX_ENTRY.KeyDown
        ' Only Shift+Delete, with Ctrl and Alt not held, removes a row.
        If e.Control = False And e.Shift = True And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.Delete
                    RemoveFlxRow()
            End Select
        End If
    End Sub

    Private Sub RemoveFlxRow()
        Dim RowId As Integer = FLX_ENTRY.Row
        Try
            ' Only rows after the first data row can be removed here; row 1 always stays. After a
            ' removal the totals are recomputed.
            If RowId > 1 Then
                If XtraMessageBox.Show("Are you sure you want to remove the selected entry?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    FLX_ENTRY.Rows.Remove(RowId)
                    SetTotal()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveFlxRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TXT_VHNO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles VoucherNumberEdit.KeyPress
        ' Character code 13 is Enter. When the typed voucher loads, focus moves on to the book
        ' field.
        If Asc(e.KeyChar) = 13 Then
            If LoadVoucher() Then
                TXT_BOOK.SelectAll()
                TXT_BOOK.Focus()
            End If
        End If
    End Sub

End Class
