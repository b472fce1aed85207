' Fills and keeps in step two C1FlexGrid grids on the form: flx_entry, which holds slip
' transaction lines, and flx_bills, which holds one row per bill. LoadPreviousTrans copies stored
' slip rows from a DataTable into flx_entry and then recomputes balances, totals and bill days.
' InsertBillDetailRow adds or refreshes one bill row in flx_bills and can remove the row of a bill
' it replaces. Moving the cursor in flx_entry selects the matching flx_bills row by bill ID.
' BeforeEdit decides, cell by cell, whether an entry cell may be edited, from the row's
' transaction ID, type ID, ALBehavior text and the _RGPVH_TO_RGPAID flag.
Imports GARRETRA.Core
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validator.Interface
Imports DevExpress.Utils

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Bills Info"

    ''' <summary>
    ''' Returns True only when every row is loaded and the three follow-up recalculations finish.
    ''' Any exception shows a warning and leaves the result False.
    ''' </summary>
    Private Function LoadPreviousTrans(ByVal dTble As DataTable, ByVal mrow As Integer) As Boolean
        LoadPreviousTrans = False
        Dim chkrw As Integer = mrow
        Try
            With flx_entry
                ' When mrow is 1, the grid is cut back to its header row. Otherwise only the last
                ' row is dropped before appending. For example, with 5 rows and mrow 3, Rows.Count
                ' becomes 4 and the loaded rows take indices 4, 5 and so on.
                If chkrw = 1 Then .Rows.Count = 1 Else .Rows.Count = .Rows.Count - 1
                ' Drawing is suspended for the bulk fill. The Catch block turns it back on, so an
                ' error does not leave the grid frozen.
                .Redraw = False
                For Each dbrow As DataRow In dTble.Rows
                    chkrw = .Rows.Add.Index
                    ' Only a SlipNo containing "." updates txt_slip and _slipNo. If several rows
                    ' qualify, the last one wins. A non-numeric "slip" value makes CInt throw,
                    ' which ends the load through the Catch block.
                    If dbrow("SlipNo").ToString.Contains(".") Then
                        txt_slip.Text = dbrow("SlipNo")
                        _slipNo = CInt(dbrow("slip"))
                    End If

                    ' trid and temp_id both get TrnasID. BeforeEdit cancels every edit on a row
                    ' whose trid is nonzero, so loaded rows with an ID are read-only.
                    .Item(chkrw, fcolent.trid) = dbrow("TrnasID")
                    .Item(chkrw, fcolent.temp_id) = dbrow("TrnasID")
                    .Item(chkrw, fcolent.vhno) = dbrow("VH_NO")
                    .Item(chkrw, fcolent.save_flg) = 0  '--; 0 for safe ; -1 for delete

                    .Item(chkrw, fcolent.slipid) = dbrow("ID")   'SlIPID
                    .Item(chkrw, fcolent.ALAccID) = dbrow("ALAccID")  '--; For updation of same Slip Type 
                    .Item(chkrw, fcolent.ALAmount) = dbrow("ALAmount")
                    .Item(chkrw, fcolent.ALBehavior) = dbrow("ALBehavior")  '; Type of Slip Type
                    .Item(chkrw, fcolent.ALCalWithBillAmt) = dbrow("ALCalWithBillAmt")  '; For cumulative Net Pay Amount with Sale Bill
                    .Item(chkrw, fcolent.ALKind) = dbrow("ALKind")
                    .Item(chkrw, fcolent.ALOutPut) = dbrow("ALOutPut")  '; For this Value Cumulative   
                    .Item(chkrw, fcolent.ALTransID) = dbrow("ALTransID")
                    ' This value is provisional: the Dr/Cr block below always overwrites amt.
                    .Item(chkrw, fcolent.amt) = dbrow("ALAmount")  '; Amount Column

                    .Item(chkrw, fcolent.bal) = dbrow("Balance")
                    ' Val turns a blank or non-numeric broker into 0.
                    .Item(chkrw, fcolent.primary_biils) = Val(dbrow("broker"))  '--; for FIFO

                    ' TypeID -1 stores the ALExpression text in the bank column. TypeID 0 clears
                    ' those columns and loads bill info. Any other TypeID keeps the expression and
                    ' TDS amount, with transporter fields filled only for RGP rows.
                    If Val(dbrow("TypeID")) = -1 Then   '--; Non-Effective 
                        .Item(chkrw, fcolent.ALExpression) = ""
                        .Item(chkrw, fcolent.bank) = dbrow("ALExpression")
                        .Item(chkrw, fcolent.bankid) = dbrow("bankid")
                        .Item(chkrw, fcolent.transpid) = 0
                    ElseIf Val(dbrow("TypeID")) = 0 Then   '--; Auto Calculated/ Sub Slip No
                        .Item(chkrw, fcolent.ALExpression) = ""
                        .Item(chkrw, fcolent.bank) = ""
                        .Item(chkrw, fcolent.bankid) = 0
                        .Item(chkrw, fcolent.transpid) = 0
                        ' Called once for each TypeID 0 row, while grid drawing is still off.
                        LoadBillInfo(dbrow)
                    Else
                        ' The comparison ignores case. Non-RGP rows leave bank and bankid as they
                        ' are on the freshly added row.
                        If dbrow("ALBEHAVIOR").ToString.ToUpper = "RGP" Then
                            .Item(chkrw, fcolent.bank) = dbrow("TRANSPRT")
                            .Item(chkrw, fcolent.lrno) = dbrow("LRNO")
                            .Item(chkrw, fcolent.bankid) = 0
                            .Item(chkrw, fcolent.transpid) = Val(dbrow("TRNSPID"))
                        Else
                            .Item(chkrw, fcolent.transpid) = 0
                            .Item(chkrw, fcolent.lrno) = " "
                        End If
                        .Item(chkrw, fcolent.ALExpression) = dbrow("ALExpression")
                        .Item(chkrw, fcolent.old_val) = Val(dbrow("TDSAmount"))
                    End If

                    ' A zero DrAmount marks the row CR and takes CrAmount. For example, DrAmount 0
                    ' and CrAmount 500 give "CR" and 500, while DrAmount 250 gives "DR" and 250
                    ' whatever CrAmount holds.
                    If Val(dbrow("DrAmount")) = 0 Then
                        .Item(chkrw, fcolent.DrCr) = "CR"
                        .Item(chkrw, fcolent.amt) = dbrow("CrAmount")  '--; Amount Column
                    Else
                        .Item(chkrw, fcolent.DrCr) = "DR"
                        .Item(chkrw, fcolent.amt) = dbrow("DrAmount")  '--; Amount Column
                    End If

                    .Item(chkrw, fcolent.bchq) = dbrow("BillOrCheqNo")
                    .Item(chkrw, fcolent.billno) = dbrow("billno")
                    .Item(chkrw, fcolent.bchqdt) = dbrow("BillOrChqDate")
                    .Item(chkrw, fcolent.billid) = dbrow("BillID")
                    .Item(chkrw, fcolent.onamt) = dbrow("IntPerOrOnAmt")
                    .Item(chkrw, fcolent.rate) = dbrow("SDorRateAmt")
                    .Item(chkrw, fcolent.remTerms) = dbrow("Remarks")

                    ' The serial is the grid row index padded to three digits, so row 7 gets
                    ' "007". In append mode, numbering continues after the rows already present.
                    .Item(chkrw, fcolent.srno) = Format(chkrw, "000")  '--; Serial No.
                    .Item(chkrw, fcolent.type) = dbrow("TypeItem")  '--; Slip Type
                    .Item(chkrw, fcolent.typeid) = dbrow("TypeID")  '--; Slip Command
                    .Item(chkrw, fcolent.gamt) = dbrow("taxble_amt")  '--; Sale Amount
                    .Item(chkrw, fcolent.gst) = dbrow("gst")
                    .Item(chkrw, fcolent.recd_amt_div) = dbrow("recd_amt_div")

                    ' Loaded rows are painted blue across every column.
                    .GetCellRange(chkrw, 0, chkrw, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                    ' Tag is overwritten on each row, so after the loop it holds the broker of the
                    ' last row. An empty table leaves Tag unchanged.
                    flx_entry.Tag = Val(dbrow("broker")) 'FIFO for getting broker
                Next
                .Redraw = True
            End With
            ' These run once after the loop rather than per row: balances first, then totals, then
            ' bill days.
            CalculateBal()
            SetEntryTotals()
            SetBillDays()
            LoadPreviousTrans = True
        Catch ex As Exception
            flx_entry.Redraw = True
            XtraMessageBox.Show("[LoadPreviousTrans]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Reuses the flx_bills row found for billid, or appends a new one. The row for OldBillID is
    ''' removed only after the new data is written.
    ''' </summary>
    Private Sub InsertBillDetailRow(ByVal billid As Integer, ByVal dbrow As DataRow, ByVal mRow As Integer, ByVal OldBillID As Integer)
        Dim chkrw As Integer
        Try
            With flx_bills
                chkrw = FindBillRow(billid)
                If chkrw < 0 Then chkrw = .Rows.Add.Index
                .Item(chkrw, fcolbills.billid) = dbrow("BILLID")
                .Item(chkrw, fcolbills.bno) = dbrow("BILL")
                .Item(chkrw, fcolbills.amt) = Val(dbrow("net_amt")).ToString("0.00")
                ' Gives the whole days from the bill date to the date in TXT_DATE. A bill dated
                ' ten days before the form date gives "10", and a later bill gives a negative
                ' count. Both dates are parsed with the current culture, and an unparseable text
                ' is caught below.
                .Item(chkrw, fcolbills.days) = DateDiff(DateInterval.Day, DateTime.Parse(dbrow("B_DATE")), DateTime.Parse(TXT_DATE.Text)).ToString
                .Item(chkrw, fcolbills.pcs) = dbrow("TOT_PCS")
                .Item(chkrw, fcolbills.qty) = Format(Val(dbrow("TOT_QTY")), "0.00")
                .Item(chkrw, fcolbills.gamt) = Format(Val(dbrow("TAXBLE_AMT")), "0.00")
                .Item(chkrw, fcolbills.disc) = Format(Val(dbrow("dcnote")), "0.00")
                .Item(chkrw, fcolbills.gst) = Format(Val(dbrow("gst")), "0.00")
                .Item(chkrw, fcolbills.rd) = Format(Val(dbrow("RD_AMT")), "0.00")
                .Item(chkrw, fcolbills.brok) = Format(Val(dbrow("BRK_AMT")), "0.00")
                .Item(chkrw, fcolbills.disc) = Format(Val(dbrow("DISC_AMT")), "0.00")
                ' Trimmed, upper-cased terms and Dhara are joined with " | DHARA: ".
                .Item(chkrw, fcolbills.remarks) = dbrow("BILL_TERMS").ToString.Trim.ToUpper & " | DHARA: " & dbrow("Dhara").ToString.Trim.ToUpper

                ' The entry row's bill number is refreshed from GetParantbillno for the same entry
                ' row.
                flx_entry.Item(mRow, fcolent.billno) = GetParantbillno(mRow)
                ' Selects the bill row and scrolls it to the top of the view.
                .Row = chkrw
                .TopRow = chkrw
            End With
            ' The search for the old bill happens after the insert, so it sees the grid as it now
            ' stands.
            If OldBillID > 0 Then
                chkrw = FindBillRow(OldBillID)
                If chkrw > 0 Then flx_bills.RemoveItem(chkrw)
            End If
            GenerateSerialNo(flx_bills)
            ' Totals are computed only when there is at least one row beyond the header.
            If flx_bills.Rows.Count > 1 Then SetBillInfoTotals()
        Catch ex As Exception
            XtraMessageBox.Show("[InsertBillDetailRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the billid column from row 1, skipping the header, for a case-insensitive full
    ''' match without wrapping. Returns -1 when nothing is found or on error.
    ''' </summary>
    Private Function FindBillRow(ByVal billid As Integer) As Integer
        FindBillRow = -1
        Try
            FindBillRow = flx_bills.FindRow(billid.ToString, 1, fcolbills.billid, False, True, False)
        Catch ex As Exception
            XtraMessageBox.Show("[FindBillRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Skips the lookup when the grid has only its header row, or when the old range row is
    ''' negative. Any error is silently ignored.
    ''' </summary>
    Private Sub flx_entry_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_entry.AfterRowColChange
        Try
            If flx_entry.Rows.Count = 1 Then Exit Sub
            If e.OldRange.r1 < 0 Then Exit Sub
            LocateBillInfo(e.NewRange.r1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LocateBillInfo(ByVal mrow As Integer)
        Dim chkrw As Integer = 0
        Try
            If mrow < 0 Then Exit Sub
            With flx_bills
                ' Matches on the displayed text of the entry row's billid. With no match,
                ' flx_bills.Row is set to -1, which clears the selection.
                chkrw = .FindRow(flx_entry.GetDataDisplay(mrow, fcolent.billid), 1, fcolbills.billid, False, True, False)
                If chkrw < 0 Then
                    .Row = -1
                Else
                    .Row = chkrw
                    .TopRow = chkrw
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LocateBillInfo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' A nonzero trid locks the whole row. For any column other than type, an empty type or typeid
    ''' also locks the cell. Otherwise the rules below depend on the column.
    ''' </summary>
    Private Sub flx_entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_entry.BeforeEdit
        Try
            With flx_entry
                If Val(.GetDataDisplay(e.Row, fcolent.trid)) <> 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
                If e.Col <> fcolent.type Then
                    If .GetDataDisplay(e.Row, fcolent.type).Trim.Length = 0 Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    If .GetDataDisplay(e.Row, fcolent.typeid).Trim.Length = 0 Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                Select Case e.Col
                    Case fcolent.bchq     '--; Bill/Cheque Column
                        ' The typeid display text is compared numerically against -1 and 0.
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case -1, 0
                                e.Cancel = False
                            Case Else
                                ' An RGP bill/cheque cell is editable only when _RGPVH_TO_RGPAID
                                ' is set. The onamt column applies the opposite rule.
                                If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                    If _RGPVH_TO_RGPAID Then
                                        e.Cancel = False
                                    Else
                                        e.Cancel = True
                                    End If
                                Else
                                    e.Cancel = True
                                End If
                        End Select
                    Case fcolent.lrno
                        If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                            e.Cancel = False
                        ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                            e.Cancel = False
                        Else
                            e.Cancel = True
                        End If
                    Case fcolent.bchqdt
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0
                                e.Cancel = True
                            Case -1
                                e.Cancel = False
                            Case Else
                                If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                    e.Cancel = False
                                ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                                    e.Cancel = False
                                Else
                                    e.Cancel = False
                                End If
                        End Select
                    Case fcolent.bank
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0
                                e.Cancel = True
                            ' An empty case leaves Cancel at its incoming value, so a -1 row's
                            ' bank cell is not blocked here.
                            Case -1
                            Case Else
                                If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                    e.Cancel = False
                                ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                                    e.Cancel = False
                                Else
                                    e.Cancel = True
                                End If
                        End Select
                    ' Remarks are blocked only for typeid 0 rows.
                    Case fcolent.remTerms
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0
                                e.Cancel = True
                        End Select
                    ' Rate is editable only for type IDs other than 0 and -1.
                    Case fcolent.rate
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0
                                e.Cancel = True
                            Case -1
                                e.Cancel = True
                            Case Else
                        End Select
                    Case fcolent.onamt
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0, -1
                                e.Cancel = True
                            Case Else
                                If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                    If _RGPVH_TO_RGPAID Then
                                        e.Cancel = True
                                    Else
                                        e.Cancel = False
                                    End If
                                Else
                                    e.Cancel = False
                                End If
                        End Select
                    ' Amount is blocked only for typeid 0. Other rows keep the incoming Cancel
                    ' value.
                    Case fcolent.amt
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0
                                e.Cancel = True
                            Case -1
                        End Select
                    ' Every typeid branch cancels, so DrCr and bal never start an edit here. DrCr
                    ' is set only when rows are loaded.
                    Case fcolent.DrCr
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0
                                e.Cancel = True
                            Case -1
                                e.Cancel = True
                            Case Else
                                e.Cancel = True
                        End Select
                    Case fcolent.bal
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case 0
                                e.Cancel = True
                            Case -1
                                e.Cancel = True
                            Case Else
                                e.Cancel = True
                        End Select
                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[entry_BEdit]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
