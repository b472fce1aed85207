' Handles the receipt voucher form's grid layout, row entry, shortcut keys and lister lookups, all
' on the shared grids FLX_BILLS, FLX_PAY and FLX_OPAY and the voucher controls. InsertNewRow
' checks the current row with ValidateBillEntry or ValidateAddLessEntry before it appends or moves
' down a row, so a blank row is added only after the row above it passes. The form's KeyDown
' handler maps keys to the close, save and print buttons and to voucher stepping and deletion.
' After a delete, the follow-up calls refresh numbering, add/less items and the controls in a
' fixed order.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Listers
Imports GARRETRA.Printing

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

#Region " INTERNAL VARIABLES "

#End Region

#Region " FUNCTIONS "

    ''' <summary>
    ''' Sets the width of one stretch column per grid. FLX_BILLS gets a fixed remark width, and
    ''' FLX_PAY and FLX_OPAY fill their leftover width. Resize calls this each time the form changes
    ''' size.
    ''' </summary>
    Private Sub SetFlxColWidth()
        Dim iWid As Integer = 0

        Try
            With FLX_BILLS
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        ' The remark column is left out of the sum because its own width is what
                        ' gets reset below.
                        If i = _fcBills.Remark Then
                            Continue For
                        End If
                        iWid = iWid + .Cols(i).Width

                        ' If the running sum turns negative, the method returns and leaves every
                        ' grid's widths as they were, the pay grids included.
                        If iWid < 0 Then
                            Return
                        End If
                    End If
                Next
                ' The bills remark is fixed at 200 rather than filling the space. The totals grid
                ' copies the width so the remark columns of both grids stay lined up.
                .Cols(_fcBills.Remark).Width = 200
                FLX_BIL_TOTAL.Cols(_fcBills.Remark).Width = .Cols(_fcBills.Remark).Width
            End With

            iWid = 0
            With FLX_PAY
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _fcPay.Remark Then
                            iWid = iWid + .Cols(i).Width
                        End If
                    End If
                Next
                ' Remark takes whatever the other visible columns leave, less a 20-pixel margin.
                ' With a grid 900 wide and 600 used elsewhere, remark becomes 280. If the other
                ' columns already exceed the grid width, the result is negative.
                .Cols(_fcPay.Remark).Width = (.Width - iWid) - 20
            End With

            iWid = 0
            With FLX_OPAY
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _fcOPay.PaymentChequeNo Then
                            iWid = iWid + .Cols(i).Width
                        End If
                    End If
                Next
                ' Same fill rule as the pay grid, but the cheque number column is the one that
                ' stretches.
                .Cols(_fcOPay.PaymentChequeNo).Width = (.Width - iWid) - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetFlxColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or moves to the next entry row in the bills grid or the pay grid. A negative
    ''' pCurrentRow appends a blank row without checks. Otherwise the current row must first pass
    ''' validation, and a new row is appended only when the current row is the last one.
    ''' </summary>
    Private Sub InsertNewRow(ByVal flxGrd As C1FlexGrid, ByVal pCurrentRow As Integer)
        Dim iRow As Integer = 0
        Try
            ' Matching is by control name, so any grid not named FLX_BILLS, whichever it is, is
            ' handled as FLX_PAY.
            Select Case flxGrd.Name.ToUpper
                Case "FLX_BILLS"
                    With FLX_BILLS
                        If pCurrentRow < 0 Then
                            iRow = .Rows.Add.Index
                            .Row = iRow
                            .Col = _fcBills.types
                            ' A first row starts as type BILL with id 0, zero payment and balance,
                            ' and paid unchecked.
                            .Item(iRow, _fcBills.types) = "BILL"
                            .Item(iRow, _fcBills.typeid) = 0
                            .Item(iRow, _fcBills.currentpay) = "0.00"
                            .Item(iRow, _fcBills.chqbal) = "0.00"
                            .SetCellCheck(iRow, _fcBills.paid, CheckEnum.Unchecked)
                        Else
                            If ValidateBillEntry(pCurrentRow) = True Then
                                If pCurrentRow = .Rows.Count - 1 Then
                                    iRow = .Rows.Add.Index
                                    .Row = iRow
                                    .Col = _fcBills.types
                                    ' Later rows inherit the type and type id shown in the row
                                    ' above, so a run of entries keeps the same type.
                                    .Item(iRow, _fcBills.types) = .GetDataDisplay(iRow - 1, _fcBills.types)
                                    .Item(iRow, _fcBills.typeid) = .GetDataDisplay(iRow - 1, _fcBills.typeid)
                                    .Item(iRow, _fcBills.currentpay) = "0.00"
                                    .Item(iRow, _fcBills.chqbal) = "0.00"
                                    .SetCellCheck(iRow, _fcBills.paid, CheckEnum.Unchecked)
                                Else
                                    ' When the row is not the last, no row is added; the cursor
                                    ' just moves down to the type column.
                                    .Row = pCurrentRow + 1
                                    .Col = _fcBills.types
                                End If
                            End If
                        End If
                    End With
                Case Else
                    With FLX_PAY
                        If pCurrentRow < 0 Then
                            iRow = .Rows.Add.Index
                            .Row = iRow
                            ' The three id columns start at 0, which ValidateAddLessEntry treats
                            ' as nothing selected for alid.
                            .Item(iRow, _fcPay.alacid) = 0
                            .Item(iRow, _fcPay.billid) = 0
                            .Item(iRow, _fcPay.alid) = 0
                            .Col = _fcPay.types
                        Else
                            If ValidateAddLessEntry(pCurrentRow) = True Then
                                If pCurrentRow = .Rows.Count - 1 Then
                                    iRow = .Rows.Add.Index
                                    .Row = iRow
                                    .Item(iRow, _fcPay.alacid) = 0
                                    .Item(iRow, _fcPay.billid) = 0
                                    .Item(iRow, _fcPay.alid) = 0
                                    .Col = _fcPay.types
                                Else
                                    .Row = pCurrentRow + 1
                                    .Col = _fcPay.types
                                End If
                            End If
                        End If
                    End With
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the row's bill id display text gives a nonzero value through Val.
    ''' Empty or non-numeric text evaluates to 0 and fails with a message.
    ''' </summary>
    Private Function ValidateBillEntry(ByVal pRow As Integer) As Boolean
        ValidateBillEntry = False
        Try
            With FLX_BILLS
                If Val(.GetDataDisplay(pRow, _fcBills.billid)) = 0 Then
                    XtraMessageBox.Show("Invalid selection of bill.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
            End With
            ValidateBillEntry = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateBillEntry]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' A row needs a nonzero alid. If onamt is 0, the row fails only when typeid is above 0. If
    ''' onamt is nonzero, Amount must be nonzero. For example, alid 5, onamt 0 and typeid 0 passes,
    ''' while alid 5, onamt 100 and Amount 0 fails.
    ''' </summary>
    Private Function ValidateAddLessEntry(ByVal pRow As Integer) As Boolean
        ValidateAddLessEntry = False
        Try
            With FLX_PAY
                If Val(.GetDataDisplay(pRow, _fcPay.alid)) = 0 Then
                    XtraMessageBox.Show("Invalid selection description.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                Else
                    If Val(.GetDataDisplay(pRow, _fcPay.onamt)) = 0 Then
                        If Val(.GetDataDisplay(pRow, _fcPay.typeid)) > 0 Then
                            XtraMessageBox.Show("Invalid value of on amount.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Function
                        End If
                    ElseIf Val(.GetDataDisplay(pRow, _fcPay.Amount)) = 0 Then
                        XtraMessageBox.Show("Invalid value of amount.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If
                End If
            End With
            ValidateAddLessEntry = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateAddLessEntry]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every close path runs CloseMe, including the close button, which only calls Me.Close.
    ''' </summary>
    Private Sub xtraReceiptDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xtraReceiptDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut checks all three modifier flags exactly, so extra modifiers held down stop
        ' it from firing.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = 120 Then
            BTN_CLOSE.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = 83 Then
            BTN_SAVE.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = 80 Then
            BTN_PRINT.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = 33 Then '33-PGUP
            ' Steps one voucher up, clamped at the spin editor's maximum. With max 10 and text 10,
            ' the value stays 10 and voucher 10 is reloaded.
            Dim xMax As Integer = Convert.ToInt32(TXT_VOUCHER.Properties.MaxValue)
            If xMax >= (Val(TXT_VOUCHER.Text) + 1) Then
                TXT_VOUCHER.Value = Val(TXT_VOUCHER.Text) + 1
            Else
                TXT_VOUCHER.Value = xMax
            End If
            LoadVoucher()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = 34 Then '34-PGDOWN
            Dim xMin As Integer = Convert.ToInt32(TXT_VOUCHER.Properties.MinValue)
            ' Steps one voucher down. When the step would fall below the minimum, the value is set
            ' to 1, not to MinValue.
            If xMin <= (Val(TXT_VOUCHER.Text) - 1) Then
                TXT_VOUCHER.Value = Val(TXT_VOUCHER.Text) - 1
            Else
                TXT_VOUCHER.Value = 1
            End If
            LoadVoucher()
        End If

        If e.Control = False And e.Shift = True And e.Alt = True And e.KeyCode = 46 Then
            ' A Tag of 0 means no saved voucher is loaded, so there is nothing to delete.
            If Val(TXT_VOUCHER.Tag) <> 0 Then
                If XtraMessageBox.Show("Are you sure you want to delete this voucher?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    Dim qry As String = ""
                    ' Val returns a Double, which is narrowed into the Long id used in every
                    ' delete statement.
                    Dim xTrnasID As Long = Val(TXT_VOUCHER.Tag)
                    ' The transaction id from the tag keys every linked table: recdtrn by trnasid,
                    ' recdtrn_trans by slipid, bill_add_less_trans by recpay_id (BILL rows only),
                    ' and garretra by BillID scoped to this menu type and company. Each statement
                    ' commits on its own, so a failure partway leaves earlier deletes applied.
                    qry = "delete from recdtrn where (trnasid=" & xTrnasID & "); commit;"
                    qry = qry & "delete from recdtrn_trans where (slipid=" & xTrnasID & "); commit;"
                    qry = qry & "delete from bill_add_less_trans where (recpay_id=" & xTrnasID & ") and (TTYPE='BILL'); commit;"
                    qry = qry & "delete from garretra where (BillID=" & xTrnasID & ") and (MenuType=" & _MENUTYPE & ") and (CompanyID=" & _COMPANYID & "); commit;"
                    'CHANGE DETAIL OF GARRETRA-BILL
                    _ComnFnc.ChangePreviousYearBillData(_ACYEAR, True, _COMPANYID, xTrnasID, _CONN, True)
                    ' Bill net amounts are updated only after the delete batch reports success.
                    ' The success message and refresh run only when both steps return True.
                    If _Services.ExecuteQuery(qry, True, _CONN) = True Then
                        If SetNetAmountUpdateBill(True, xTrnasID, 0) = True Then
                            XtraMessageBox.Show("Voucher has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' After a delete, numbering is regenerated, add/less items are
                            ' reloaded and the controls are cleared, leaving the form ready for a
                            ' new voucher.
                            AutoGenerations()
                            LoadAddLessItems()
                            SetClearCtrls()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub xtraReceiptDetail_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Column widths depend on the current grid widths, so they are recomputed on every resize.
        SetFlxColWidth()
    End Sub

    Private Sub TXT_BILLNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BILLNO.KeyPress
        ' On Enter, opens the bill lister filtered by the typed bill number for this company and
        ' BillSide.
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim lst As New xtraBillLister(_CONN)
            Dim dt As DataTable = lst.xShow(Me.MdiParent, _COMPANYID, BillSide, True, False, True, "", TXT_BILLNO.Text, 0, 0)
            ' Only the first returned row fills the party. If nothing matches, focus moves to the
            ' party box for manual entry.
            If dt.Rows.Count > 0 Then
                TXT_PARTY.Text = dt.Rows(0)("PARTY")
                ' The party id goes in Tag and the name in Text. SetAlearts(0) then runs before
                ' focus moves to the cheque number box.
                TXT_PARTY.Tag = Val(dt.Rows(0)("PARTY_ID"))
                SetAlearts(0)
                TXT_CHQNO.Select()
                TXT_CHQNO.Focus()
            Else
                TXT_PARTY.Select()
                TXT_PARTY.Focus()
            End If
        End If
    End Sub

End Class
