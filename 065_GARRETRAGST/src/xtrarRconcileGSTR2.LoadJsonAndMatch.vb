Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

''' <summary>
''' The reconciliation form's handlers and helpers that the other pieces call but the checkout lacks:
''' loading the JSON and the own bills (F5), the automatic match (F6), the totals under both grids,
''' the GSTR-2 grid's editing and cursor, and opening the voucher of a GSTR-2 row.
''' </summary>
Partial Public Class xtrarRconcileGSTR2

    ''' <summary>
    ''' Reloads both grids from the chosen JSON files and the month's bills. Matches of a previous load
    ''' are gone, so the counter restarts and the fix button is back in fix mode.
    ''' </summary>
    Private Sub BTN_LOADJSON_Click(sender As Object, e As EventArgs) Handles BTN_LOADJSON.Click
        _CURRENT_BILL_ID = 0
        _CURRENT_ROW = 0
        _MATCHED = 0
        LBL_COUNTER.Text = "0"
        FLX_GSTR1.Rows.Count = 1
        FLX_GSTR2.Rows.Count = 1
        BTN_FIX.Text = "Fix [Ctrl+F7]"
        Dim loaded As Boolean = LoadData()
        SetTotals(FLX_GSTR1, FLX_GSTR1_TOT, {_fcol.txval, _fcol.iamt, _fcol.camt, _fcol.samt, _fcol.csamt, _fcol.val})
        SetTotals(FLX_GSTR2, FLX_GSTR2_TOT, {_fcolgst2.txval, _fcolgst2.iamt, _fcolgst2.camt, _fcolgst2.samt, _fcolgst2.csamt, _fcolgst2.val})
        BTN_MATCH.Enabled = loaded AndAlso FLX_GSTR1.Rows.Count > 1 AndAlso FLX_GSTR2.Rows.Count > 1
        BTN_MANUAL.Enabled = BTN_MATCH.Enabled
        BTN_FIX.Enabled = loaded AndAlso FLX_GSTR2.Rows.Count > 1
    End Sub

    ''' <summary>
    ''' Matches every GSTR-2 row not matched yet with the first GSTR-1 row not matched yet that has the
    ''' same GSTIN and invoice number (trimmed, case aside), the same rate and a taxable value that
    ''' differs by less than one rupee. A matched pair is ticked and shown green, and the GSTR-1
    ''' checksum goes into the GSTR-2 row for FixData.
    ''' </summary>
    Private Sub BTN_MATCH_Click(sender As Object, e As EventArgs) Handles BTN_MATCH.Click
        _CURRENT_BILL_ID = 0
        Try
            Cursor = Cursors.WaitCursor
            For r2 As Integer = 1 To FLX_GSTR2.Rows.Count - 1
                If FLX_GSTR2.GetCellCheck(r2, _fcolgst2.sel) = CheckEnum.Checked Then Continue For
                Dim gstin As String = FLX_GSTR2.GetDataDisplay(r2, _fcolgst2.ctin).Trim.ToUpper
                Dim invoiceno As String = FLX_GSTR2.GetDataDisplay(r2, _fcolgst2.inum).Trim.ToUpper
                Dim rate As Double = Val(FLX_GSTR2.GetDataDisplay(r2, _fcolgst2.rt))
                Dim taxable As Double = Val(FLX_GSTR2.GetDataDisplay(r2, _fcolgst2.txval))
                For r1 As Integer = 1 To FLX_GSTR1.Rows.Count - 1
                    If FLX_GSTR1.GetCellCheck(r1, _fcol.sel) = CheckEnum.Checked Then Continue For
                    If FLX_GSTR1.GetDataDisplay(r1, _fcol.chksum).Trim.Length = 0 Then Continue For
                    If FLX_GSTR1.GetDataDisplay(r1, _fcol.ctin).Trim.ToUpper <> gstin Then Continue For
                    If FLX_GSTR1.GetDataDisplay(r1, _fcol.inum).Trim.ToUpper <> invoiceno Then Continue For
                    If Val(FLX_GSTR1.GetDataDisplay(r1, _fcol.rt)) <> rate Then Continue For
                    If Math.Abs(Val(FLX_GSTR1.GetDataDisplay(r1, _fcol.txval)) - taxable) >= 1 Then Continue For
                    FLX_GSTR2.Item(r2, _fcolgst2.chksum) = FLX_GSTR1.GetDataDisplay(r1, _fcol.chksum)
                    FLX_GSTR2.GetCellRange(r2, 1, r2, _fcolgst2.rsn).StyleNew.ForeColor = Color.Green
                    FLX_GSTR2.SetCellCheck(r2, _fcolgst2.sel, CheckEnum.Checked)
                    FLX_GSTR1.GetCellRange(r1, 1, r1, _fcol.rsn).StyleNew.ForeColor = Color.Green
                    FLX_GSTR1.SetCellCheck(r1, _fcol.sel, CheckEnum.Checked)
                    _MATCHED += 1
                    Exit For
                Next
            Next
            LBL_COUNTER.Text = _MATCHED
            BTN_FIX.Enabled = True
        Catch ex As Exception
            XtraMessageBox.Show("[Match]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>Writes the column sums of pGrid into the one data row of its totals grid.</summary>
    Private Sub SetTotals(ByVal pGrid As C1FlexGrid, ByVal pTotals As C1FlexGrid, ByVal pCols As Integer())
        pTotals.Rows.Count = 2
        For Each c As Integer In pCols
            Dim sum As Double = 0
            For r As Integer = pGrid.Rows.Fixed To pGrid.Rows.Count - 1
                sum += Val(pGrid.GetDataDisplay(r, c))
            Next
            pTotals.Item(1, c) = sum
        Next
        pTotals.Item(1, _fcol.party) = "TOTAL [" & (pGrid.Rows.Count - pGrid.Rows.Fixed) & "]"
    End Sub

    ''' <summary>Only the tick column of the GSTR-2 grid can be changed.</summary>
    Private Sub FLX_GSTR2_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_GSTR2.BeforeEdit
        If e.Col <> _fcolgst2.sel Then e.Cancel = True
    End Sub

    ''' <summary>Untying a matched row takes the match back: its checksum is cleared and it is no longer green.</summary>
    Private Sub FLX_GSTR2_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_GSTR2.AfterEdit
        If e.Col <> _fcolgst2.sel OrElse e.Row < FLX_GSTR2.Rows.Fixed Then Exit Sub
        If FLX_GSTR2.GetCellCheck(e.Row, _fcolgst2.sel) <> CheckEnum.Checked AndAlso FLX_GSTR2.GetDataDisplay(e.Row, _fcolgst2.chksum).Trim.Length > 0 Then
            FLX_GSTR2.Item(e.Row, _fcolgst2.chksum) = ""
            FLX_GSTR2.GetCellRange(e.Row, 1, e.Row, _fcolgst2.rsn).StyleNew.ForeColor = Color.Black
            If _MATCHED > 0 Then _MATCHED -= 1
            LBL_COUNTER.Text = _MATCHED
        End If
    End Sub

    ''' <summary>Moving in the GSTR-2 grid brings the GSTR-1 row of the same GSTIN and invoice into view.</summary>
    Private Sub FLX_GSTR2_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX_GSTR2.AfterRowColChange
        If e.NewRange.r1 < FLX_GSTR2.Rows.Fixed OrElse e.NewRange.r1 = e.OldRange.r1 Then Exit Sub
        Dim gstin As String = FLX_GSTR2.GetDataDisplay(e.NewRange.r1, _fcolgst2.ctin).Trim.ToUpper
        Dim invoiceno As String = FLX_GSTR2.GetDataDisplay(e.NewRange.r1, _fcolgst2.inum).Trim.ToUpper
        For r As Integer = FLX_GSTR1.Rows.Fixed To FLX_GSTR1.Rows.Count - 1
            If FLX_GSTR1.GetDataDisplay(r, _fcol.ctin).Trim.ToUpper = gstin AndAlso FLX_GSTR1.GetDataDisplay(r, _fcol.inum).Trim.ToUpper = invoiceno Then
                FLX_GSTR1.Row = r
                FLX_GSTR1.ShowCell(r, _fcol.inum)
                Exit For
            End If
        Next
    End Sub

    Private Sub FLX_GSTR2_DoubleClick(sender As Object, e As EventArgs) Handles FLX_GSTR2.DoubleClick
        LoadVoucher()
    End Sub

    ''' <summary>
    ''' Opens the voucher of the current GSTR-2 row for editing in its entry form (purchase, grey
    ''' purchase, purchase return and note forms of the purchase parts, found by name since this part does not use them)
    ''' and starts the timer that re-matches the row once its bill number is changed there.
    ''' </summary>
    Private Sub LoadVoucher()
        Dim row As Integer = FLX_GSTR2.Row
        If row < FLX_GSTR2.Rows.Fixed Then Exit Sub
        Dim menutype As Integer = CInt(Val(FLX_GSTR2.GetDataDisplay(row, _fcolgst2.menutype)))
        Dim vhno As Integer = CInt(Val(FLX_GSTR2.GetDataDisplay(row, _fcolgst2.vhno)))
        Dim eptid As Integer = CInt(Val(FLX_GSTR2.GetDataDisplay(row, _fcolgst2.eptid)))
        Dim formType As String
        Dim args As Object() = {MdiParent, _CONN.Database, _COID, _ACYEAR, _USERID, eptid, 0}
        Select Case menutype
            Case 601 To 699, 801 To 899, 901 To 999 : formType = "purchreturn.purchreturnfrm, purchreturn"
            Case 1101 To 1199
                formType = "GARRETRA.Purchases.greypfrm, GARRETRAPurchases"
                args = {MdiParent, _CONN.Database, _COID, _ACYEAR, _USERID, eptid}
            Case Else : formType = "GARRETRA.Purchases.purchasefrm, GARRETRAPurchases"
        End Select
        Try
            Cursor = Cursors.WaitCursor
            Dim t As Type = Type.GetType(formType, False)
            If t Is Nothing Then
                XtraMessageBox.Show("The entry form of this voucher is not installed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim frm As Object = Activator.CreateInstance(t, args)
            _CURRENT_ROW = row
            _CURRENT_BILL_ID = CInt(Val(FLX_GSTR2.GetDataDisplay(row, _fcolgst2.id)))
            frm.EditMeNow(menutype, vhno)
            TMR.Enabled = True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
