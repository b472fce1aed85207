' Loads a saved purchase return bill into the form and deletes one, with every query keyed by the
' bill's TrnasID in BillNoEdit.Tag, _COMPANYID, _MENU_TYPE and _CONN. LoadBillMaster fills the
' header controls and the net amounts. LoadBillTransactions fills flx_Entry and
' LoadBillAddLessTrasactions fills flx_AddLess; both copy each dataset column into the grid column
' whose name matches, as found by CompareEPTColumns. RemoveBill deletes the bill in a fixed chain
' of steps and resets the form. The voucher number Validating handler rejects empty or zero
' numbers and offers to load another bill that already uses the number.
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Validator.Validator
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Drawing
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports RaldaDor.Services
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Printing.Formats
Imports GARRETRA.Common
Imports DevExpress.XtraGrid.Views.Base
Imports System.Math
Imports System.ComponentModel


Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Copies every row of the first returned table into the header controls, so with several rows
    ''' the last one wins. It returns True even when the table is empty, because the flag is set
    ''' again after the loop.
    ''' </summary>
    Private Function LoadBillMaster(BillTransID As Integer) As Boolean
        LoadBillMaster = False

        Dim ds As New DataSet
        ds = _Services.LoadBillMaster(BillTransID, _MENU_TYPE, _CONN)
        Dim dt As New DataTable
        dt = ds.Tables(0)

        Dim row As DataRow

        Try
            For Each row In dt.Rows
                'Set the opening entries
                Me.VoucherNoEdit.Text = IIf(IsDBNull(row("VoucherNo")), 0, row("VoucherNo"))
                Me.lueAccount.EditValue = IIf(IsDBNull(row("mnuAcTransID")), 0, row("mnuAcTransID"))
                ' _MENU_TYPE is replaced by the bill's own menu type, so later deletes and voucher
                ' checks filter on that value.
                Me._MENU_TYPE = IIf(IsDBNull(row("MenuType")), 0, row("MenuType"))
                Me.lueParty.EditValue = IIf(IsDBNull(row("AcTrnasID")), 0, row("AcTrnasID"))
                Me.BillNoEdit.Text = IIf(IsDBNull(row("Bill")), "", row("Bill"))
                ' The Tag holds the bill's key. RemoveBill and the voucher check read it back with
                ' Val.
                Me.BillNoEdit.Tag = IIf(IsDBNull(row("TrnasID")), 0, row("TrnasID"))
                Me.BillDateBox.Text = IIf(IsDBNull(row("BillDate")), "", row("BillDate"))
                Me.txtRemarks.Text = IIf(IsDBNull(row("Remarks")), "", row("Remarks"))
                ' The amount is formatted with the company decimal format and read back with Val,
                ' which rounds it to that many places. If the format is "0.00", then 12.3456
                ' becomes "12.35" and then 12.35.
                Me.NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(row("NetAmount")), 0, row("NetAmount"))), Me.COMPANY_DESIMALS_FORMAT))
                Me.ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(row("ActualNetAmount")), 0, row("ActualNetAmount"))), Me.COMPANY_DESIMALS_FORMAT))
                Me.lbl_NetAmt.Text = Me.NET_AMOUNT.ToString(Me.COMPANY_DESIMALS_FORMAT)
                LoadBillMaster = True

                Me.Text = "Edit Purchase Return " + Me.BillNoEdit.Text + " [Voucher " + Me.VoucherNoEdit.Text + "]"

                ' At index 0 the edit date is always taken from the bill's CreatedOn (today if
                ' null) and the group moves to index 1. Otherwise both change only when the shown
                ' date differs from the bill's date.
                If Me.rbgrp_purchases.SelectedIndex = 0 Then
                    Me.dtEdit.EditValue = Date.Parse(IIf(IsDBNull(row.Item("CreatedOn")), Now.Date, row.Item("CreatedOn"))).ToString("dd/MM/yyyy")
                    Me.rbgrp_purchases.SelectedIndex = 1
                Else
                    If Date.Parse(Me.dtEdit.EditValue) <> Date.Parse(IIf(IsDBNull(row.Item("CreatedOn")), Now.Date, row.Item("CreatedOn"))).ToString("dd/MM/yyyy") Then
                        Me.dtEdit.EditValue = Date.Parse(IIf(IsDBNull(row.Item("CreatedOn")), Now.Date, row.Item("CreatedOn"))).ToString("dd/MM/yyyy")
                        Me.rbgrp_purchases.SelectedIndex = 1
                    End If
                End If


            Next
            ' This is also reached when no rows came back, so an empty result still counts as
            ' loaded.
            LoadBillMaster = True
        Catch ex As Exception
            LoadBillMaster = False
            XtraMessageBox.Show("[LoadBillMaster]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ds.Dispose()
            dt.Dispose()
            row = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds flx_Entry from the bill's item lines, then runs the formula and totals step for
    ''' each data row. It stays False if anything throws.
    ''' </summary>
    Private Function LoadBillTransactions(BillTransID As Integer) As Boolean
        LoadBillTransactions = False

        Dim ds As New DataSet
        ds = _Services.LoadBillTransactions(BillTransID, _CONN, "")
        Dim dt As New DataTable
        dt = ds.Tables(0)

        Dim row As DataRow
        Dim col As DataColumn
        Dim Quantity As Double = 0
        Dim rIndex As Integer = 0
        Dim ind As Integer = 0
        Dim ofg As C1FlexGrid

        Try
            ' Begin with Grid
            ofg = flx_Entry
            With ofg
                ' Redraw is off while cells are written one by one, and it is turned back on
                ' before the totals are worked out.
                .Redraw = False
                ' Only the header row 0 is kept. rIndex starts at 0, so the first item lands in
                ' row 1.
                .Rows.Count = 1
                'Set the opening entries
                For Each row In dt.Rows
                    .Rows.Add()
                    rIndex += 1
                    For Each col In dt.Columns
                        ' Dataset columns with no grid column of the same name return -1 and are
                        ' skipped.
                        ind = CompareEPTColumns(flx_Entry, col.ColumnName)
                        If ind >= 0 Then
                            If col.ColumnName.ToUpper = "SrNo".ToUpper Then
                                ' SrNo gets a zero pad and a dot: 7 gives "07.", 12 gives "12.",
                                ' and null gives 0.
                                .Item(rIndex, ind) = IIf(IsDBNull(row(col.ColumnName)), 0, IIf(row(col.ColumnName) < 10, "0" & row(col.ColumnName) & ".", row(col.ColumnName) & "."))
                            Else : .Item(rIndex, ind) = IIf(IsDBNull(row(col.ColumnName)), 0, row(col.ColumnName))
                            End If
                        End If
                    Next

                    ' The ITEMCODE display text is read with Val. Text that does not start with a
                    ' number gives 0, so that row turns red along with any value of zero or below.
                    Quantity = Val(.GetDataDisplay(rIndex, "ITEMCODE"))
                    If Quantity <= 0 Then
                        .GetCellRange(rIndex, 0, rIndex, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                    Else : .GetCellRange(rIndex, 0, rIndex, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                    End If

                Next

                .Redraw = True

                ' This runs only after every row is filled, so each row's formula sees complete
                ' data.
                For i As Integer = 1 To .Rows.Count - 1
                    EvaluatateFormulaAndTotals(i)
                Next

                LoadBillTransactions = True

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadBillTransactions]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ds.Dispose()
            dt.Dispose()
            row = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive linear search over the grid's column names. It returns the first match or
    ''' -1. For example, "srno" matches a column named "SrNo".
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1FlexGrid, ByVal ColumnName As String) As Integer
        CompareEPTColumns = -1

        Try
            With FlxGrd
                For i As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(i).Name.ToUpper Then
                        CompareEPTColumns = i
                        Exit For
                    End If
                Next

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CompareEPTColumns]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds flx_AddLess from the bill's add/less lines. With no lines, the grid is cut back to
    ''' its header row and the function still returns True.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(BillTransID As Integer) As Boolean
        LoadBillAddLessTrasactions = False

        Dim ds As New DataSet
        ds = _Services.LoadBillAddLessTransactions(BillTransID, _COMPANYID, _CONN)
        Dim dt As New DataTable
        dt = ds.Tables(0)

        Dim row As DataRow
        Dim col As DataColumn
        Dim rIndex As Integer = 0
        Dim ind As Integer = 0
        Dim cr As CellRange
        Dim strexp() As String
        Dim ofg As C1FlexGrid

        Try
            If dt.Rows.Count > 0 Then
                ' Begin with Grid
                ofg = flx_AddLess
                With ofg
                    .Redraw = False
                    .Rows.Count = 1
                    'Set the opening entries
                    For Each row In dt.Rows
                        ' The first ";"-separated part of Expression decides below whether the
                        ' OnAmount cell is shaded. For example, "OnAmount;5" leaves it unshaded.
                        strexp = row("Expression").ToString.Split(";")
                        .Rows.Add()
                        rIndex += 1
                        For Each col In dt.Columns
                            ind = CompareEPTColumns(flx_AddLess, col.ColumnName)
                            If ind >= 0 Then
                                If col.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    .Item(rIndex, ind) = IIf(IsDBNull(row(col.ColumnName)), 0, IIf(row(col.ColumnName) < 10, "0" & row(col.ColumnName) & ".", row(col.ColumnName) & "."))

                                ElseIf col.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' "1" gives a checked box and "-1" gives no box plus a shaded
                                    ' cell. Any other value gives an unchecked box.
                                    If row(col.ColumnName) = "1" Then
                                        ofg.SetCellCheck(rIndex, ind, CheckEnum.Checked)
                                    ElseIf row(col.ColumnName) = "-1" Then
                                        ofg.SetCellCheck(rIndex, ind, CheckEnum.None)
                                        cr = .GetCellRange(rIndex, ind)
                                        cr.StyleNew.BackColor = _BCKCOLOR
                                    Else : ofg.SetCellCheck(rIndex, ind, CheckEnum.Unchecked)

                                    End If

                                ElseIf col.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    ' OutPutAmount is copied as stored and its cell is shaded with
                                    ' _BCKCOLOR.
                                    .Item(rIndex, ind) = IIf(IsDBNull(row(col.ColumnName)), 0, row(col.ColumnName))
                                    cr = .GetCellRange(rIndex, ind)
                                    cr.StyleNew.BackColor = _BCKCOLOR
                                ElseIf col.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(rIndex, ind) = IIf(IsDBNull(row(col.ColumnName)), "", row(col.ColumnName))
                                    ' This test runs only when the Behavior column is reached, and
                                    ' it uses the Expression split made earlier for the same row.
                                    If strexp(0).ToUpper <> "OnAmount".ToUpper Then
                                        cr = .GetCellRange(rIndex, flxALCols.OnAmount)
                                        cr.StyleNew.BackColor = _BCKCOLOR
                                    End If
                                    ' A Behavior of "TDS" in any letter case also shades the
                                    ' PostInAC cell.
                                    If row(col.ColumnName).ToString.ToUpper = "tds".ToUpper Then
                                        cr = .GetCellRange(rIndex, flxALCols.PostInAC)
                                        cr.StyleNew.BackColor = _BCKCOLOR
                                    End If
                                ElseIf col.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' Amount is shown with three decimals: 12.5 becomes "12.500",
                                    ' and null becomes "0.000".
                                    .Item(rIndex, ind) = Format(Val(IIf(IsDBNull(row(col.ColumnName)), 0, row(col.ColumnName))), "0.000")
                                    cr = .GetCellRange(rIndex, ind)
                                    cr.StyleNew.BackColor = _BCKCOLOR
                                Else : .Item(rIndex, ind) = IIf(IsDBNull(row(col.ColumnName)), 0, row(col.ColumnName))
                                End If
                            End If
                        Next

                    Next

                    .Redraw = True

                    LoadBillAddLessTrasactions = True

                End With
            Else : flx_AddLess.Rows.Count = 1
                LoadBillAddLessTrasactions = True
            End If
        Catch ex As Exception
            LoadBillAddLessTrasactions = False
            XtraMessageBox.Show("[LoadBillAddLessTrasactions]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            cr = Nothing
            ds.Dispose()
            dt.Dispose()
            row = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Needs a positive key in BillNoEdit.Tag and a Yes answer, and the dialog's default button is
    ''' No. The master row, the item lines, the add/less lines and the RemoveFromGARRETRA entry are
    ''' removed in that order. Each step runs only if the one before it returned True. If a step
    ''' returns False, no message is shown and False is returned.
    ''' </summary>
    Private Function RemoveBill() As Boolean
        Dim result As Boolean = False
        Dim bill_ref_key As Integer = Val(BillNoEdit.Tag)

        Try
            If bill_ref_key > 0 Then
                If XtraMessageBox.Show("Are you sure you want to remove the Purchase Return Bill " & Me.BillNoEdit.Text & "?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' continue to remove
                    If _Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & bill_ref_key & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE, True, _CONN) Then
                        ' if successfully deleted the billmaster
                        If _Services.RemoveItemsFromBill(Fetch.RemoveWhatFromBill.QualityItems_bill, bill_ref_key, _COMPANYID, _CONN, 0) Then
                            ' if successfully deleted the items
                            If _Services.RemoveItemsFromBill(Fetch.RemoveWhatFromBill.AddLessDescriptions, bill_ref_key, _COMPANYID, _CONN, 0) Then
                                ' if successfully deleted the addless
                                If _Services.RemoveFromGARRETRA(Fetch.RemoveWhat.PurchaseReturnEntry, bill_ref_key, _MENU_TYPE, _COMPANYID, 0, 0, _CONN) Then
                                    ' Runs only after all four removals succeed. It refreshes
                                    ' through GetPReturnBill with today's date, then reports
                                    ' success and clears the form for a new bill.
                                    GetPReturnBill(Now.Date.ToString())

                                    XtraMessageBox.Show("Purchase Return [" & Me.BillNoEdit.Text & "] has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

                                    ' Initialize the controls to save a new record - 13/10/2011
                                    PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                    ' True is set only at the end of the full chain, so any failed
                                    ' step or exception returns False.
                                    result = True
                                End If
                            End If
                        End If
                    End If
                End If

            Else
                XtraMessageBox.Show("The Bill reference key is empty or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveBill]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Looks for another bill in the same company and menu type with this voucher number.
    ''' TrnasID&lt;&gt;Tag leaves the bill being edited out of the check, and for a new bill Val of
    ''' the Tag is 0.
    ''' </summary>
    Private Sub txtVHNO_Validating(sender As Object, e As CancelEventArgs) Handles VoucherNoEdit.Validating
        ' The key found by this lookup is kept so that a Yes answer below can load that bill.
        Dim refkey As Integer = _Services.EntryExist("billmaster", "VoucherNo=" & Val(VoucherNoEdit.Text) & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE & " AND TrnasID<>" & Val(BillNoEdit.Tag), _CONN, False)

        ' Empty text and text that Val reads as 0 both give the same invalid message, and no
        ' lookup result is used in either case.
        If VoucherNoEdit.Text.Length = 0 Then
            XtraMessageBox.Show("Voucher Number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ElseIf Val(VoucherNoEdit.Text) = 0 Then
            XtraMessageBox.Show("Voucher Number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ElseIf _Services.EntryExist("billmaster", "VoucherNo=" & Val(VoucherNoEdit.Text) & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE & " AND TrnasID<>" & Val(BillNoEdit.Tag), _CONN, False) Then
            If XtraMessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Pointing the Tag at the found key before PrepareToLoadExistedBill switches the
                ' form to that existing bill.
                BillNoEdit.Tag = refkey
                PrepareToLoadExistedBill()

            Else
                ' On No, the number is left as typed and only a warning is shown.
                XtraMessageBox.Show("Ambiguous Voucher Number detected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

End Class
