' Resets the form for a new bill, steps between saved bills, prints the current one, lists bills
' for one day in a side grid and merges repeated item rows in the entry grid. BillNoEdit.Tag holds
' the ID of the bill on screen and acts as shared state: next, previous and grid clicks write an
' ID there before calling PrepareToLoadBill, and PrintCall reads it. A value of 0 means no saved
' bill. The radio group and date editor choose the day that GetPReturnBill lists.
Imports System.Data.Common

Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Value structure with one Integer per named add/less attribute.
    ''' </summary>
    Structure AddLessCols
        Public SrNo As Integer
        Public Description As Integer
        Public PostInAC As Integer
        Public RateAmount As Integer
        Public OnAmount As Integer
        Public ALAmount As Integer
        Public Remarks As Integer
        Public OutPut As Integer
        Public TransID As Integer
        Public ACTransID As Integer
        Public Expression As Integer
        Public Behavior As Integer
        Public CalWithBill As Integer
        Public Kind As Integer
        Public SourceVal As Integer
        Public recpay_id As Integer
    End Structure
    ''' <summary>
    ''' Clears totals and both grids and sets Tag to 0, which makes PrintCall exit at once. The
    ''' add/less grid is cut to its header before RefreshAddLess and set to two rows afterwards,
    ''' leaving one data row.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
        Try
            Me.NET_AMOUNT = 0 : Me.ACTUAL_NET_AMOUNT = 0
            Me.btnPrint.Enabled = False
            lbl_NetAmt.Text = "0.00"
            Me.BillNoEdit.Tag = 0
            Me.flx_Entry.Rows.Count = 1
            Me.flx_AddLess.Rows.Count = 1
            Dim i As Integer
            ' Blanks every cell of row 0 in the totals grid, one column at a time.
            For i = 0 To Me.flx_ETotals.Cols.Count() - 1
                flx_ETotals(0, i) = ""
            Next
            Me.AutoGenerations()
            RefreshAddLess()
            Me.btnSave.Text = "Save [Ctrl+S]"
            Me.btnClose.Text = "Close [F9]"
            Me.EDIT_MODE = False
            Me.ManagePreNextButns()
            ' Setting index 0 raises the radio group's change handler only if the index was not
            ' already 0, and that handler then reloads today's list.
            Me.rbgrp_purchases.SelectedIndex = 0 'SelectToday
            Me.flx_AddLess.Rows.Count = 2
            InsertNewRowAtLast(flx_Entry)
            ' The cursor goes to the entry grid only when there is a default party and barcode
            ' entry is on. Otherwise it goes to the party lookup.
            If DEFAULT_PARTY_ID > 0 Then
                If BARCODE_ENTRY Then
                    Me.flx_Entry.Focus()
                    FocusToColumn()
                Else
                    Me.lueParty.Focus()
                End If
            Else
                Me.lueParty.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrepareToNewBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ' The button caption chooses the action: with the "New" caption it starts a blank bill,
        ' and otherwise it moves forward.
        If Me.btnNext.Text = "New [Ctrl+PgUp]" Then
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
        Else
            ' If no next ID is positive, PrepareToLoadBill still runs with the Tag unchanged, so
            ' the bill already on screen is loaded again.
            Dim pID As Integer = GetNextVoucherID(True)
            If pID > 0 Then
                Me.BillNoEdit.Tag = pID
                PrepareToLoadBill()
                BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
                btnNext.Focus()
            Else
                PrepareToLoadBill()
            End If
        End If
    End Sub
    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrevious.Click
        ' When no previous ID is positive, nothing changes and the current bill stays loaded.
        Dim pID As Integer = GetNextVoucherID(False)
        If pID > 0 Then
            Me.BillNoEdit.Tag = pID
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btnPrevious.Focus()
        End If
    End Sub
    ''' <summary>
    ''' An ID of 0 prints nothing. Otherwise the user picks layout, copies and printer in a dialog,
    ''' and the preview object is set up only if that dialog was not cancelled. The cursor is reset
    ''' in Finally as well, so an exception cannot leave the wait cursor showing.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer)
        Dim dt As New DataTable
        Dim PrePrintedPaper As Boolean = False
        Dim RetailCounterID As Integer = 0
        Dim barCodeID As String = ""
        Try
            If pbillid = 0 Then Exit Sub
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Using pDialog As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.INVOICE, "")
                pDialog.ShowMeNow(Me.MdiParent, Me._MENU_TYPE, Me._COMPANYID, Me._ACYEAR)
                If pDialog.Cancelled = False Then
                    Dim fp As New GARRETRA.Printing.frmPreview(Me._Services.GetDBPrefix)
                    ' The barcode joins five values with hyphens: bill ID 15, voucher "7", bill
                    ' "B7", menu type 3 and company 2 give "15-7-B7-3-2".
                    fp.BarCodeValue = pbillid.ToString & "-" & Me.VoucherNoEdit.Text & "-" & Me.BillNoEdit.Text & "-" & Me._MENU_TYPE.ToString & "-" & Me._COMPANYID.ToString
                    fp.CompanyID = Me._COMPANYID
                    fp.PrintPreview = pDialog.PrintPreview
                    fp.TransactionID = pbillid
                    fp.NetAmount = Me.NET_AMOUNT
                    fp.ReportLayout = pDialog.ReportLayOut
                    fp.Copies = pDialog.Copies
                    fp.InvoiceCaption = "INVOICE"
                    fp.PrinterName = pDialog.PrinterName
                    If fp.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.INVOICE, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, Me._CONN, Nothing, "", 0, 0, 0, False, "btrans") Then
                    End If
                End If
            End Using
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dt.Dispose()
        End Try
    End Sub
    Private Sub btnBarcode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' Val turns the object Tag into a number, so an empty or non-numeric Tag becomes 0 and
        ' PrintCall exits.
        PrintCall(Val(Me.BillNoEdit.Tag))
    End Sub
    Private Sub GetPReturnBill(ByVal pDate As String)
        Dim dt As New DataTable
        Dim qry As String = ""
        Try
            ' The date string is parsed and rewritten as yyyy/MM/dd before it is passed as a
            ' parameter. A string that cannot be parsed throws, and the Catch shows that error.
            pDate = Date.Parse(pDate).ToString("yyyy/MM/dd")
            ' Gives one row per bill for the menu type and company whose CreatedOn equals the
            ' date. The left join with GROUP BY sums the item quantities, and IFNULL shows 0 for a
            ' bill with no item rows.
            qry = "SELECT" & _
                " billmaster.TrnasID AS ID," & _
                "billmaster.VoucherNo AS VHNO," & _
                "billmaster.Bill AS BILL," & _
                " billmaster.BillDate AS `DATE`," & _
                "IFNULL(SUM(BTRANS.`QTY`),0) AS QTY," & _
                " billmaster.`NetAmount` AS AMOUNT," & _
                "accountmaster.AcName AS PARTY" & _
                " FROM" & _
                " billmaster " & _
                "LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID)" & _
                " LEFT OUTER JOIN BTRANS ON (BTRANS.`BILLTRANSID`=billmaster.`TrnasID`)" & _
                " WHERE (billmaster.MenuType=@MenuType) AND (billmaster.CoID=@CoID) AND (billmaster.`CreatedOn`=@CreatedOn)" & _
                " GROUP BY billmaster.`TrnasID`" & _
                " ORDER BY VHNO;"
            Using da As New MySqlDataAdapter(qry, Me._CONN)
                da.SelectCommand.Parameters.AddWithValue("@MenuType", Me._MENU_TYPE)
                da.SelectCommand.Parameters.AddWithValue("@CoID", Me._COMPANYID)
                da.SelectCommand.Parameters.AddWithValue("@CreatedOn", pDate)
                da.Fill(dt)
            End Using
            ' The source is cleared before the new table is bound so the grid rebinds fully.
            ' PopulateColumns rebuilds the columns, so the columns must be hidden after this call.
            Me.grdPurchases.DataSource = Nothing
            Me.grdPurchases.DataSource = dt
            Me.grdPurchases.MainView.PopulateColumns()
            ' With no rows, the columns are not hidden and the total labels are reset to zero.
            If dt.Rows.Count = 0 Then
                Me.lbl_totQty.Text = "0.00"
                Me.lbl_totAmt.Text = "0.00"
                Exit Sub
            End If
            ' ID stays in the data although it is hidden, because LoadBillfromDockPanel reads it
            ' from the focused row.
            Me.GridView1.Columns("ID").Visible = False
            Me.GridView1.Columns("VHNO").Visible = False
            Me.GridView1.Columns("DATE").Visible = False
            ' Compute returns DBNull-safe totals through Val and is formatted to two decimals, so
            ' 2.5 and 3 shown as quantities give "5.50" here.
            Me.lbl_totQty.Text = Val(dt.Compute("SUM(QTY)", "")).ToString("0.00")
            Me.lbl_totAmt.Text = Val(dt.Compute("SUM(AMOUNT)", "")).ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[GetPReturnBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub rbgrp_purchases_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbgrp_purchases.SelectedIndexChanged
        ' The Integer index is assigned to a Boolean: index 0 (today) disables the date editor,
        ' and any other index enables it.
        Me.dtEdit.Enabled = Me.rbgrp_purchases.SelectedIndex
        If Me.rbgrp_purchases.SelectedIndex = 0 Then
            Dim dt As Date = Now()
            GetPReturnBill(dt.Date.ToString())
        Else
            GetPReturnBill(Me.dtEdit.EditValue)
        End If

    End Sub
    Private Sub dtEdit_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtEdit.EditValueChanged
        ' A date change reloads the list only while the chosen-date option (index 1) is selected.
        If Me.rbgrp_purchases.SelectedIndex = 1 Then
            GetPReturnBill(Me.dtEdit.EditValue)
        End If
    End Sub
    Private Sub GridView1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GridView1.Click
        LoadBillfromDockPanel()
    End Sub
    Private Sub LoadBillfromDockPanel()
        Try
            With Me.GridView1
                ' Clicking where no row is focused loads nothing, and the current bill stays.
                If .GetFocusedDataRow() Is Nothing Then Exit Sub
                Me.BillNoEdit.Tag = .GetFocusedDataRow()("ID")
                PrepareToLoadBill()
            End With
        Catch ex As Exception
            ' After a failed load, Tag is reset to 0 so that no stale ID is left for printing.
            Me.BillNoEdit.Tag = 0
            XtraMessageBox.Show("[Focus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' When MERGEROW is on, the row mRow is folded into the first other row with the same uid, and
    ''' mRow is removed. The return value is the index of the row that received the quantity, or 0
    ''' when no row matched or merging is off.
    ''' </summary>
    Private Function MergeRows(ByVal mRow As Integer) As Integer
        Dim itemUID As String = ""
        Dim pQty As Double = 0
        Dim AddedRow As Integer = 0
        Dim isMerged As Boolean = False
        Try
            If MERGEROW Then
                With Me.flx_Entry
                    itemUID = .GetDataDisplay(mRow, "uid")
                    pQty = Val(.GetDataDisplay(mRow, "QTY"))
                    ' The loop starts at 1 to skip the header row. Each further match also adds
                    ' its quantity to the running total, and that total is always written to the
                    ' first match.
                    For i As Integer = 1 To .Rows.Count - 1
                        If i = mRow Then
                            Continue For
                        End If
                        If .GetDataDisplay(i, "uid") = itemUID Then
                            pQty = pQty + Val(.GetDataDisplay(i, "QTY"))
                            If AddedRow = 0 Then
                                AddedRow = i
                            End If
                            ' The stock check uses the first match's balance. For example, a new
                            ' row with quantity 2 and a matching row with 3 give 5. If the balance
                            ' is 4, the user is asked; Yes keeps 5, and No drops the new row.
                            If Val(.GetDataDisplay(AddedRow, "PUR_BAL_MTRS")) < pQty Then
                                If XtraMessageBox.Show("Out of Stock. Do you want to continue?", My.Application.Info.Title & " - Out of Stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                    .Item(AddedRow, "qty") = pQty
                                Else
                                    isMerged = True
                                    .Rows.Remove(mRow)
                                    ' Exit Try skips the removal after the loop, so mRow is
                                    ' removed only once.
                                    Exit Try
                                End If
                            Else
                                .Item(AddedRow, "qty") = pQty
                            End If
                            isMerged = True
                        End If
                    Next i
                    If isMerged Then
                        .Rows.Remove(mRow)
                    Else
                        AddedRow = 0
                    End If
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[MergeRows]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return AddedRow
    End Function
    Private Sub lueParty_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lueParty.EditValueChanged

    End Sub
End Class
