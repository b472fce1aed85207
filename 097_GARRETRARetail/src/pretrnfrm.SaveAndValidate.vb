' Totals, grid layout, keyboard shortcuts, validation and the bill-master insert for a
' purchase-return bill entry form. The save button recomputes the net amount and runs
' ValidateEntries. It then inserts a new master row through SaveInBillMaster or updates the
' existing one, and passes the resulting transaction ID to the line and add-less saves in
' sequence. BillNoEdit.Tag carries the TrnasID of the bill being edited, with 0 meaning a new
' bill. ResizeColumns keeps the entry grid, its totals grid and the add-less grid aligned, and the
' totals helpers read only entry rows that have a description.
Imports DevExpress.XtraEditors
Imports RaldaDor.Services
Imports GARRETRA.Validators

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sums the pcs column over rows from 1 upward, counting only rows whose DESC1 text is
    ''' non-blank, so empty rows add nothing and Val turns non-numeric text into 0. Each addition is
    ''' done in Double and narrowed back to Integer, so fractional values are rounded at every step.
    ''' Returns 0 when the grid has no pcs column, and the total gathered so far if an exception is
    ''' shown.
    ''' </summary>
    Private Function GetTotalPcs() As Integer
        Dim total_pcs As Integer = 0
        Try
            If FindColumn("pcs") >= 0 Then
                With flx_Entry
                    For r As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(r, "DESC1").Trim.Length > 0 Then
                            total_pcs += Val(.GetDataDisplay(r, "pcs"))
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalPcs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return total_pcs
    End Function

    ''' <summary>
    ''' Same scan as GetTotalPcs over the qty column, but kept as Double so fractions survive; e.g.
    ''' described rows holding 2.5 and 1.25 give 3.75.
    ''' </summary>
    Private Function GetTotalQty() As Double
        Dim total_qty As Double = 0
        Try
            If FindColumn("qty") >= 0 Then
                With flx_Entry
                    For r As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(r, "DESC1").Trim.Length > 0 Then
                            total_qty += Val(.GetDataDisplay(r, "qty"))
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalQty]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return total_qty
    End Function

    ''' <summary>
    ''' Makes the description column absorb the leftover width in each grid. Entry-grid widths and
    ''' visibility are mirrored column by column onto flx_ETotals, so that grid needs at least as
    ''' many columns. Example: a grid 900 wide whose other visible columns total 600 gives desc1 900
    ''' - 600 - 20 = 280.
    ''' </summary>
    Private Sub ResizeColumns()
        Dim used_width As Integer = 0
        Try
            With flx_Entry
                ' Exit Sub leaves the whole method, so the add-less grid is not resized either
                ' when desc1 is not found.
                If Not SearchColumns("desc1") Then Exit Sub
                For c As Integer = 0 To .Cols.Count - 1
                    flx_ETotals.Cols(c).Width = .Cols(c).Width
                    CType(flx_ETotals.Cols(c), C1.Win.C1FlexGrid.RowCol).Visible = CType(.Cols(c), C1.Win.C1FlexGrid.RowCol).Visible
                    If CType(.Cols(c), C1.Win.C1FlexGrid.RowCol).Visible Then
                        If Not .Cols("desc1").Index = c Then
                            used_width += .Cols(c).Width
                        End If
                    End If
                Next
                .Cols("desc1").Width = .Width - used_width - 20
                flx_ETotals.Cols("desc1").Width = .Cols("desc1").Width
            End With
            ' Reset so the add-less sum starts fresh; that grid sizes its Description column the
            ' same way but copies nothing to another grid.
            used_width = 0
            With flx_AddLess
                For c As Integer = 0 To .Cols.Count - 1
                    If CType(.Cols(c), C1.Win.C1FlexGrid.RowCol).Visible Then
                        If Not .Cols("Description").Index = c Then
                            used_width += .Cols(c).Width
                        End If
                    End If
                Next
                .Cols("Description").Width = .Width - used_width - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ResizeColumns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' F9 closes, Ctrl+S saves, Ctrl+P prints, Ctrl+PageUp clicks btnNext, Ctrl+PageDown clicks
    ''' btnPrevious and Alt+Shift+Delete removes the bill. PerformClick runs the same Click handlers
    ''' as the buttons. The checks are separate Ifs, but no two of these key combinations match the
    ''' same keystroke, so at most one fires.
    ''' </summary>
    Private Sub Purchasefrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.S Then
            btnSave.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.P Then
            btnPrint.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.PageUp Then
            btnNext.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.PageDown Then
            btnPrevious.PerformClick()
        End If

        If e.Alt = True And e.Shift = True And e.KeyCode = Keys.Delete Then
            RemoveBill()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the description columns filling the grids whenever the form size changes.
    ''' </summary>
    Private Sub Purchasefrm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeColumns()
    End Sub

    Private Sub txtRemarks_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRemarks.KeyPress
        ' Enter in the remarks box only moves focus to the save button; saving still needs a click
        ' or Ctrl+S.
        If Asc(e.KeyChar) = 13 Then btnSave.Focus()
    End Sub

    Private Sub flx_AddLess_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            With flx_AddLess
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' Escape leaves the add-less grid for the remarks box only from an empty
                        ' Description cell, so Escape while filling a row stays in the grid.
                        If .Col = flxALCols.Description Then
                            If .Item(.Row, flxALCols.Description) = String.Empty Then
                                txtRemarks.Focus()
                            End If
                        End If
                    Case Keys.Insert
                        InsertNewRowAtLast(flx_AddLess)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_AddLess, 0)
                End Select
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the party and account lookups. When the typed text matches no list item, the value
    ''' becomes 0, which ValidateEntries then rejects as an invalid account or party.
    ''' </summary>
    Private Sub lueParty_LostFocus(sender As Object, e As EventArgs) Handles lueParty.LostFocus, lueAccount.LostFocus
        With CType(sender, DevExpress.XtraEditors.LookUpEdit)
            If Not .IsDisplayTextValid Then
                .ClosePopup() : .EditValue = 0
            End If
        End With
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim mno As Integer = 0
        Dim returned_value As String = ""
        ' Runs before validation, which reads NET_AMOUNT.
        Call CalculateNETAmount(True)

        If ValidateEntries() Then
            ' A Tag of 0 means a new bill. Each save step runs only if the one before succeeded,
            ' and the chain stops at the first failure.
            If Val(BillNoEdit.Tag) = 0 Then
                ' Returns the new TrnasID, or 0 on error, which ends the chain here.
                mno = SaveInBillMaster()
                If mno > 0 Then
                    If SaveBillTransactions(mno, 0, 0, 0) Then
                        If SaveBillAddLessTransactions(mno, 0) Then
                            If SaveGARRETRABillTransactions(mno, "@") Then
                                If SaveGARRETRAAddLessTransactions(mno) Then
                                    rbgrp_purchases.SelectedIndex = 0
                                    ' GetPReturnBill is called with today's date before the
                                    ' navigation buttons are refreshed.
                                    GetPReturnBill(Now.Date.ToString())
                                    ManagePreNextButns()
                                    ' Only a new bill clears the form afterwards; an edited bill
                                    ' stays loaded.
                                    PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' Editing reuses the existing TrnasID: the master row is updated instead of
                ' inserted, then the same detail saves follow.
                mno = Val(BillNoEdit.Tag)
                If UpdateBillMaster(mno) Then
                    If SaveBillTransactions(mno, 0, 0, 0) Then
                        If SaveBillAddLessTransactions(mno, 0) Then
                            If SaveGARRETRABillTransactions(mno, "@") Then
                                If SaveGARRETRAAddLessTransactions(mno) Then
                                    rbgrp_purchases.SelectedIndex = 0
                                    GetPReturnBill(Now.Date.ToString())
                                    ManagePreNextButns()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which warns and moves focus to
    ''' the offending control. Returns True only when every check passes; any exception returns
    ''' False.
    ''' </summary>
    Public Function ValidateEntries() As Boolean
        Dim rValue As Boolean = False
        Try
            ' The TrnasID<> clause excludes the bill being edited, so re-saving a bill does not
            ' clash with its own voucher number.
            If _Services.EntryExist("billmaster", "VoucherNo=" & Val(VoucherNoEdit.Text) & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE & " AND TrnasID<>" & Val(BillNoEdit.Tag), _CONN, False) > 0 Then
                XtraMessageBox.Show("Voucher number already exist.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                VoucherNoEdit.Focus()
            ElseIf _Services.EntryExist("billmaster", "Bill='" & BillNoEdit.Text.Replace("\", "\\").Replace("'", "''") & "' AND MENUTYPE=" & _MENU_TYPE & " AND CoID=" & _COMPANYID & " AND TrnasID<>" & Val(BillNoEdit.Tag), _CONN, False) > 0 Then
                XtraMessageBox.Show("Purchase Return Bill number already exist.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                BillNoEdit.Focus()
            ElseIf Not VALIDATOR.ValidateTrasactionDate(Me.BillDateBox.Text, _COMPANYID, _CONN, _MENU_TYPE, True, False, True) Then
                Me.BillDateBox.Select()
            ElseIf Val(lueAccount.EditValue) <= 0 Then
                XtraMessageBox.Show("Purchase Return Account not valid.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lueAccount.Focus()
            ElseIf Val(lueParty.EditValue) <= 0 Then
                XtraMessageBox.Show("Party Account not valid.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lueParty.Focus()
            ElseIf NET_AMOUNT = 0 Then
                XtraMessageBox.Show("Invalid Amount of Bill.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                flx_Entry.Focus()
            Else
                rValue = True
            End If
        Catch ex As Exception
            rValue = False
            XtraMessageBox.Show("[ValidateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return rValue
    End Function

    ''' <summary>
    ''' Keeps only the digits of the trimmed bill text, after a leading "0" so that an empty or
    ''' digit-free text gives 0; e.g. "PR-12/A3" becomes "0123", i.e. 123. Integer.Parse runs after
    ''' the Try, so a digit string too large for Integer throws to the caller.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim myno As String = "0"
        Dim c As Object
        Try
            For i As Integer = 1 To BillNoEdit.Text.Trim.Length
                c = Mid(BillNoEdit.Text.Trim, i, 1)
                If IsNumeric(c) Then
                    myno &= CStr(c)
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetNumeralBillNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            c = Nothing
        End Try
        Return Integer.Parse(myno)
    End Function

    ''' <summary>
    ''' Reads row 0 of the totals grid in the column whose name matches amount ignoring case;
    ''' returns 0 when no such column exists.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        Dim tGross As Double = 0
        For c As Integer = 0 To flx_ETotals.Cols.Count - 1
            If flx_ETotals.Cols(c).Name.ToUpper = "amount".ToUpper Then
                tGross = Val(flx_ETotals.Item(0, c))
                Exit For
            End If
        Next
        Return tGross
    End Function

    ''' <summary>
    ''' Inserts the bill master through the Insert_Bill_Master stored procedure and returns the
    ''' TrnasID used, or 0 if anything throws. Fields this form does not capture are sent as fixed
    ''' zeros, empty strings or today's date.
    ''' </summary>
    Private Function SaveInBillMaster() As Integer
        Dim InvNo As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            ' The ID comes from GetMaxNo before the insert and is passed in explicitly as
            ' pTrnasID.
            InvNo = _Services.GetMaxNo("billmaster", "TrnasID", "", _CONN)

            Call AutoGenerations()
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("Insert_Bill_Master", _CONN)
                cmd.CommandTimeout = _CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", InvNo)
                cmd.Parameters.AddWithValue("pVoucherNo", Val(VoucherNoEdit.Text))
                cmd.Parameters.AddWithValue("pCoID", _COMPANYID)
                cmd.Parameters.AddWithValue("pMenuType", _MENU_TYPE)
                cmd.Parameters.AddWithValue("pAcTrnasID", lueParty.EditValue)
                cmd.Parameters.AddWithValue("pGCODE", _Services.GetAccountPartyGroupID(CInt(lueParty.EditValue), _CONN))
                cmd.Parameters.AddWithValue("pmnuAcTransID", lueAccount.EditValue)
                cmd.Parameters.AddWithValue("pBill", BillNoEdit.Text)
                cmd.Parameters.AddWithValue("pChalln", BillNoEdit.Text)
                ' DateTime.Parse uses the current culture; text that cannot be parsed throws, and
                ' the method returns 0.
                cmd.Parameters.AddWithValue("pBillDate", DateTime.Parse(BillDateBox.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pBrokerCode", 0)
                cmd.Parameters.AddWithValue("pTranportrCode", 0)
                cmd.Parameters.AddWithValue("pHasteCode", 0)
                cmd.Parameters.AddWithValue("pLRNumber", "")
                cmd.Parameters.AddWithValue("pLRDate", DateTime.Parse(Now.Date).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pCaseNo", "")
                cmd.Parameters.AddWithValue("pNoOfCases", "")
                cmd.Parameters.AddWithValue("pWeight", "")
                cmd.Parameters.AddWithValue("pFreight", "")
                cmd.Parameters.AddWithValue("pDhara", "")
                cmd.Parameters.AddWithValue("pPayDays", 0)
                ' Remarks are trimmed, uppercased and cut to the first 100 characters.
                cmd.Parameters.AddWithValue("pRemarks", Mid(txtRemarks.Text.Trim.ToUpper, 1, 100).Trim)
                cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                cmd.Parameters.AddWithValue("pOrderNo", 0)
                cmd.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pRecPayAmount", 0)
                cmd.Parameters.AddWithValue("pUserID", _USERID)
                cmd.Parameters.AddWithValue("pUpdatedUser", _USERID)
                cmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pSlipVoucher", 0)
                cmd.Parameters.AddWithValue("pEPTID", _EPTID)
                cmd.Parameters.AddWithValue("pUpd", "0")
                ' The gross amount comes from the totals grid, while pNetAmount and pact_recamt
                ' both carry NET_AMOUNT.
                cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt())
                cmd.Parameters.AddWithValue("pDelivery", 0)
                cmd.Parameters.AddWithValue("pDestination", 0)
                cmd.Parameters.AddWithValue("pduedate", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo())

                cmd.Parameters.AddWithValue("pchecker", "")
                cmd.Parameters.AddWithValue("pchdt", DateTime.Parse(BillDateBox.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pcheckdt", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pgodown", "")
                cmd.Parameters.AddWithValue("plotno", "")
                cmd.Parameters.AddWithValue("pterms", "")

                ' Piece and quantity totals count only entry-grid rows with a description.
                cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty())
                cmd.Parameters.AddWithValue("pEXCNG_AMT", 0)
                cmd.Parameters.AddWithValue("pEXCNG_RATE", 0)
                cmd.Parameters.AddWithValue("pTAX_TYPE", "")
                cmd.Parameters.AddWithValue("pINV_TYPE", "")
                cmd.Parameters.AddWithValue("pact_recamt", NET_AMOUNT)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Resetting to 0 makes btnSave_Click stop before saving any lines.
            InvNo = 0
            XtraMessageBox.Show("[SaveBillTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Restored in Finally so the wait cursor clears whether or not the insert succeeded.
            Cursor = Cursors.Default
        End Try
        Return InvNo
    End Function

End Class
