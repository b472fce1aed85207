' Loads a saved purchase bill into this form and deletes one, with the three loaders each reading
' the first table of a service DataSet. LoadBillMaster fills the header controls and totals.
' LoadBillTransactions and LoadBillAddLessTrasactions rebuild the item and add/less grids, placing
' each data column in the grid column of the same name found by CompareEPTColumns. txtBNO.Tag
' carries the bill's TrnasID key and _MENU_TYPE is reset from the loaded row, and RemoveBill and
' the voucher check later read both. RemoveBill deletes the bill's records in a fixed chain of
' service calls.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports ExpressionEv

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Copies each row of the master table into the header controls, with DBNull replaced by 0 or
    ''' an empty string. The service call sits outside the Try, so an exception it raises reaches
    ''' the caller rather than the message box.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        LoadBillMaster = False
        Dim ds As New DataSet
        ds = _Services.LoadBillMaster(BillTransID, _MENU_TYPE, _CONN)
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dr As DataRow

        Try
            For Each dr In dt.Rows
                Me.txtVHNO.Text = IIf(IsDBNull(dr("VoucherNo")), 0, dr("VoucherNo"))

                Me.lueAccount.EditValue = IIf(IsDBNull(dr("mnuAcTransID")), 0, dr("mnuAcTransID"))
                ' Overwritten from the bill itself, so later queries in this form (delete, voucher
                ' check) use the loaded bill's menu type.
                Me._MENU_TYPE = IIf(IsDBNull(dr("MenuType")), 0, dr("MenuType"))
                Me.lueParty.EditValue = IIf(IsDBNull(dr("AcTrnasID")), 0, dr("AcTrnasID"))

                Me.txtBNO.Text = IIf(IsDBNull(dr("Bill")), "", dr("Bill"))
                ' TrnasID kept in the Tag is the bill key; RemoveBill deletes by it and
                ' txtVHNO_Validating excludes it when looking for duplicate vouchers.
                Me.txtBNO.Tag = IIf(IsDBNull(dr("TrnasID")), 0, dr("TrnasID"))
                Me.txtBDT.Text = IIf(IsDBNull(dr("BillDate")), "", dr("BillDate"))
                Me.cmbTransport.Text = IIf(IsDBNull(dr("TrnsName")), "", dr("TrnsName"))
                Me.txtLRNO.Text = IIf(IsDBNull(dr("LRNumber")), 0, dr("LRNumber"))
                Me.txtLRDt.Text = IIf(IsDBNull(dr("LRDate")), "", dr("LRDate"))
                Me.txtRemarks.Text = IIf(IsDBNull(dr("Remarks")), "", dr("Remarks"))
                ' Rounds by formatting and reparsing: with a format of "0.00", 123.456 becomes
                ' "123.46" and then 123.46.
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr("NetAmount")), 0, dr("NetAmount"))), COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr("ActualNetAmount")), 0, dr("ActualNetAmount"))), COMPANY_DESIMALS_FORMAT))
                Me.lbl_NetAmt.Text = NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT)
                LoadBillMaster = True

                Me.Text = "Edit Purchase Bill " + Me.txtBNO.Text + " [Voucher " + Me.txtVHNO.Text + "]"

                ' Index 0 switches the form into edit mode, setting the edit date to CreatedOn (or
                ' today when null) and selecting index 1; when already in edit mode the date is
                ' only replaced if it differs from CreatedOn.
                If Me.rbgrp_purchases.SelectedIndex = 0 Then
                    Me.dtEdit.EditValue = DateTime.Parse(IIf(IsDBNull(dr("CreatedOn")), Now.Date, dr("CreatedOn"))).ToString("dd/MM/yyyy")
                    Me.rbgrp_purchases.SelectedIndex = 1
                Else
                    If DateTime.Parse(Me.dtEdit.EditValue) <> DateTime.Parse(IIf(IsDBNull(dr("CreatedOn")), Now.Date, dr("CreatedOn"))).ToString("dd/MM/yyyy") Then
                        Me.dtEdit.EditValue = DateTime.Parse(IIf(IsDBNull(dr("CreatedOn")), Now.Date, dr("CreatedOn"))).ToString("dd/MM/yyyy")
                        Me.rbgrp_purchases.SelectedIndex = 1
                    End If
                End If
            Next
            ' Set again after the loop, so a result with no rows still returns True; only an
            ' exception makes the result False.
            LoadBillMaster = True

        Catch ex As Exception
            LoadBillMaster = False
            XtraMessageBox.Show("[LoadBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            ds.Dispose()
            dt.Dispose()
            dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the item grid from the bill's transaction rows, then recalculates every row through
    ''' EvaluatateFormulaAndTotals. Returns True only when no exception occurs.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        LoadBillTransactions = False
        Dim ds As New DataSet
        ds = _Services.LoadBillTransactions(BillTransID, _CONN, "")
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dr As DataRow
        Dim dc As DataColumn
        Dim RowIndex As Integer = 0
        Dim ColIndex As Integer = 0
        Try
            With flx_Entry
                .Redraw = False
                ' Keeps only header row 0, so RowIndex, starting at 0 and incremented before each
                ' write, puts the first data row at grid row 1.
                .Rows.Count = 1
                For Each dr In dt.Rows
                    .Rows.Add()
                    RowIndex = RowIndex + 1
                    For Each dc In dt.Columns
                        ' Data columns with no grid column of the same name return -1 and are
                        ' skipped.
                        ColIndex = CompareEPTColumns(flx_Entry, dc.ColumnName)
                        If ColIndex >= 0 Then
                            ' A serial number of 3 shows as "03." and 12 as "12."; a null serial
                            ' shows 0.
                            If dc.ColumnName.ToUpper = "SrNo".ToUpper Then
                                'To dispaly 0 instead of . in sr no

                                .Item(RowIndex, ColIndex) = If(IsDBNull(dr(dc.ColumnName)), CObj(0), If(dr(dc.ColumnName) < 10, "0" & dr(dc.ColumnName) & ".", dr(dc.ColumnName) & "."))
                            Else

                                flx_Entry.Item(RowIndex, ColIndex) = IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName))
                            End If

                        End If
                    Next

                    ' Val gives 0 for empty or non-numeric text, so rows without a positive item
                    ' code are shown in red and the rest in black.
                    If Val(.GetDataDisplay(RowIndex, "ITEMCODE")) <= 0 Then

                        .GetCellRange(RowIndex, 0, RowIndex, .Cols.Count - 1).StyleNew.ForeColor = Color.Red

                    Else

                        .GetCellRange(RowIndex, 0, RowIndex, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                    End If

                Next

                .Redraw = True

                ' Recalculation runs only after all rows are loaded, covering every data row from
                ' 1 upward.
                For r As Integer = 1 To .Rows.Count - 1

                    Call EvaluatateFormulaAndTotals(r)
                Next

            End With

            LoadBillTransactions = True

        Catch ex As Exception
            XtraMessageBox.Show("[LoadBillTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Restores drawing even when an exception stopped the load partway, so the grid does
            ' not stay frozen.
            flx_Entry.Redraw = True
            ds.Dispose()
            dt.Dispose()
            dr = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Case-insensitive linear search over the grid's column names, returning the first matching
    ''' index, e.g. "itemcode" matches a column named "ITEMCODE"; -1 means no match.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1FlexGrid, ByVal ColumnName As String) As Integer
        CompareEPTColumns = -1

        Try
            With FlxGrd

                For c As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(c).Name.ToUpper Then
                        CompareEPTColumns = c
                        Exit For
                    End If
                Next

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[CompareEPTColumns]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the add/less grid with per-column handling for serial, posting flag, output amount,
    ''' behaviour and amount cells, shading fixed cells with _BCKCOLOR. An empty result just clears
    ''' the grid to its header row and returns True.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        LoadBillAddLessTrasactions = False
        Dim ds As New DataSet
        ds = _Services.LoadBillAddLessTransactions(BillTransID, _COMPANYID, _CONN)
        Dim dt As New DataTable
        dt = ds.Tables(0)
        Dim dr As DataRow
        Dim dc As DataColumn
        Dim RowIndex As Integer = 0
        Dim ColIndex As Integer = 0
        Try
            If dt.Rows.Count > 0 Then
                With flx_AddLess
                    .Redraw = False
                    .Rows.Count = 1
                    Dim savArray() As String
                    For Each dr In dt.Rows
                        ' The first ";"-separated part of Expression decides below whether the
                        ' OnAmount cell of this row is shaded.
                        savArray = dr("Expression").ToString.Split(";")
                        .Rows.Add()
                        RowIndex = RowIndex + 1
                        For Each dc In dt.Columns

                            ColIndex = CompareEPTColumns(flx_AddLess, dc.ColumnName)
                            If ColIndex >= 0 Then

                                If dc.ColumnName.ToUpper = "SrNo".ToUpper Then

                                    .Item(RowIndex, ColIndex) = If(IsDBNull(dr(dc.ColumnName)), CObj(0), If(dr(dc.ColumnName) < 10, "0" & dr(dc.ColumnName) & ".", dr(dc.ColumnName) & "."))
                                ElseIf dc.ColumnName.ToUpper = "PostInAccount".ToUpper Then

                                    ' "1" shows a checked box, "-1" removes the checkbox and
                                    ' shades the cell, and any other value shows it unchecked.
                                    If dr(dc.ColumnName) = "1" Then

                                        .SetCellCheck(RowIndex, ColIndex, CheckEnum.Checked)

                                    ElseIf dr(dc.ColumnName) = "-1" Then

                                        .SetCellCheck(RowIndex, ColIndex, CheckEnum.None)
                                        Dim CellRange As C1.Win.C1FlexGrid.CellRange = .GetCellRange(RowIndex, ColIndex)
                                        CellRange.StyleNew.BackColor = _BCKCOLOR

                                    Else
                                        .SetCellCheck(RowIndex, ColIndex, CheckEnum.Unchecked)

                                    End If

                                ElseIf dc.ColumnName.ToUpper = "OutPutAmount".ToUpper Then

                                    .Item(RowIndex, ColIndex) = IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName))
                                    Dim CellRange As C1.Win.C1FlexGrid.CellRange = .GetCellRange(RowIndex, ColIndex)
                                    CellRange.StyleNew.BackColor = _BCKCOLOR

                                ElseIf dc.ColumnName.ToUpper = "Behavior".ToUpper Then

                                    .Item(RowIndex, ColIndex) = IIf(IsDBNull(dr(dc.ColumnName)), "", dr(dc.ColumnName))

                                    ' Every behaviour whose expression does not start with
                                    ' OnAmount gets its OnAmount cell shaded.
                                    If savArray(0).ToUpper <> "OnAmount".ToUpper Then
                                        Dim CellRange As C1.Win.C1FlexGrid.CellRange = .GetCellRange(RowIndex, flxALCols.OnAmount)
                                        CellRange.StyleNew.BackColor = _BCKCOLOR
                                    End If

                                    ' A TDS behaviour also shades the row's PostInAC cell.
                                    If dr(dc.ColumnName).ToString.ToUpper = "tds".ToUpper Then
                                        Dim CellRange As C1.Win.C1FlexGrid.CellRange = .GetCellRange(RowIndex, flxALCols.PostInAC)
                                        CellRange.StyleNew.BackColor = _BCKCOLOR
                                    End If

                                ElseIf dc.ColumnName.ToUpper = "amount".ToUpper Then

                                    ' Stored as text with three decimals, e.g. 12.5 becomes
                                    ' "12.500".
                                    .Item(RowIndex, ColIndex) = Format(Val(IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName))), "0.000")
                                    Dim CellRange As C1.Win.C1FlexGrid.CellRange = .GetCellRange(RowIndex, ColIndex)
                                    CellRange.StyleNew.BackColor = _BCKCOLOR

                                Else

                                    .Item(RowIndex, ColIndex) = IIf(IsDBNull(dr(dc.ColumnName)), 0, dr(dc.ColumnName))
                                End If

                            End If
                        Next

                    Next
                    .Redraw = True
                    LoadBillAddLessTrasactions = True
                End With

            Else
                flx_AddLess.Rows.Count = 1
                LoadBillAddLessTrasactions = True
            End If
        Catch ex As Exception
            LoadBillAddLessTrasactions = False
            XtraMessageBox.Show("[LoadBillAddLessTrasactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            flx_AddLess.Redraw = True

            ds.Dispose()
            dt.Dispose()
            dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Deletes the bill named by txtBNO.Tag after confirmation, defaulting to No. The order is
    ''' master row, add/less descriptions, quality items, the RemoveFromGARRETRA purchase-bill
    ''' removal, then barcodes; each step runs only when the previous one returned True, and a False
    ''' skips the rest without a message. Returns True only when the whole chain succeeds.
    ''' </summary>
    Private Function RemoveBill() As Boolean
        Dim MsgReturn As DialogResult
        Dim Success As Boolean = False

        ' An empty or non-numeric Tag gives 0, which leads to the invalid-key warning.
        Dim unq As Integer = Val(Me.txtBNO.Tag)

        Try
            If unq > 0 Then


                MsgReturn = XtraMessageBox.Show("Are you sure you want to remove the Purchase Bill " + Me.txtBNO.Text + "?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If MsgReturn = Windows.Forms.DialogResult.Yes Then
                    If _Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & unq & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE, True, _CONN) = True Then
                        If _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, unq, _COMPANYID, _CONN, 0) = True Then

                            If _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, unq, _COMPANYID, _CONN, 0) = True Then
                                If _Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill, unq, _MENU_TYPE, _COMPANYID, 0, 0, _CONN) = True Then
                                    If _Services.ExecuteQuery("DELETE FROM barcodes WHERE BILLTRANSID=" & unq, True, _CONN) = True Then
                                        Success = True
                                        XtraMessageBox.Show("Purchase Bill [" & Me.txtBNO.Text & "] has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        ' After a full delete, the form is reset for a new bill,
                                        ' with REPEAT_PARTY_ACCOUNT passed through to
                                        ' PrepareToNewBill.
                                        Call PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                XtraMessageBox.Show("The Bill reference key is empty or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        RemoveBill = Success

    End Function


    Private Sub cmbTransport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTransport.SelectedIndexChanged
        Dim itm As ItemData2
        ' No selection (-1) leaves the Tag unchanged.
        If cmbTransport.SelectedIndex < 0 Then Exit Sub
        itm = cmbTransport.Properties.Items(cmbTransport.SelectedIndex)
        ' Stores the selected entry's b value in the combo's Tag.
        cmbTransport.Tag = itm.b
    End Sub

    Private Sub txtVHNO_EditValueChanged(sender As Object, e As EventArgs) Handles txtVHNO.EditValueChanged

    End Sub

    ''' <summary>
    ''' Checks for another bill in the same company and menu type using this voucher number,
    ''' excluding the current bill by its TrnasID. An empty or zero voucher number gets a warning,
    ''' but e.Cancel is not set, so focus still leaves the box.
    ''' </summary>
    Private Sub txtVHNO_Validating(sender As Object, e As CancelEventArgs) Handles txtVHNO.Validating
        ' Computed before the empty and zero checks; this result becomes the bill key if the user
        ' chooses to load the matching bill.
        Dim i = _Services.EntryExist("billmaster", "VoucherNo=" & Val(Me.txtVHNO.Text) & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE & " AND TrnasID<>" & Val(Me.txtBNO.Tag), _CONN, False)
        If txtVHNO.Text.Length = 0 Then
            XtraMessageBox.Show("Voucher Number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If Val(txtVHNO.Text) = 0 Then
            XtraMessageBox.Show("Voucher Number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If _Services.EntryExist("billmaster", "VoucherNo=" & Val(Me.txtVHNO.Text) & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE & " AND TrnasID<>" & Val(Me.txtBNO.Tag), _CONN, False) <> 0 Then

            If XtraMessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Loading swaps the form's key to the found bill's value before
                ' PrepareToLoadExistedBill runs.
                txtBNO.Tag = i
                PrepareToLoadExistedBill()
            Else
                XtraMessageBox.Show("Ambiguous Voucher Number detected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub
End Class
