' Helpers of the receipt slip form that the part did not ship. ReceiptAdvFrm is the twin of
' PaymentAdvfrm (101): same controls, same grid columns (ReceiptAdvFrm.Columns.vb), and these
' routines do the same job on it (row colouring, bill details, progress panel, layout, lister).
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid

Partial Public Class ReceiptAdvFrm

    ''' <summary>
    ''' Marks every row whose TypeID is above zero (rows other than the TypeID 0 bills) in red, then
    ''' warns that add/less outputs were not recomputed; with Check False it only resets the single
    ''' row mRow to black.
    ''' </summary>
    Private Sub CheckAnyALDExists(ByVal Check As Boolean, Optional ByVal mRow As Integer = 0)
        Dim mStyle As CellStyle
        Dim r As CellRange
        Dim mChangedVal As Boolean = False
        Try
            With Me.flx_Entry
                If Check Then
                    mStyle = Me.flx_Entry.Styles.Add("red")
                    mStyle.ForeColor = Color.Red
                    ' Row 0 is the header, so the scan starts at 1; a row with an empty TypeID
                    ' cell is skipped and never counts as a change.
                    For ii As Integer = 1 To .Rows.Count - 1
                        If Not IsNothing(.Item(ii, flxEcols.TypeID)) Then
                            If Val(.Item(ii, flxEcols.TypeID)) > 0 Then
                                mChangedVal = True
                                ' The coloured span runs from the Type column through Balance,
                                ' which in entryCols order covers Type, TypeID, BillOrCheqno,
                                ' BillOrCheqDate, BankName, DrAmount, CrAmount and Balance.
                                r = Me.flx_Entry.GetCellRange(ii, flxEcols.Type, ii, flxEcols.Balance)
                                r.Style = mStyle
                            End If
                        End If
                    Next
                Else
                    mStyle = Me.flx_Entry.Styles.Add("Black")
                    mStyle.ForeColor = Color.Black
                    r = Me.flx_Entry.GetCellRange(mRow, flxEcols.Type, mRow, flxEcols.Balance)
                    r.Style = mStyle
                End If
            End With
            ' The message shows once per call, only if at least one row was coloured, not once per
            ' row.
            If mChangedVal Then
                MessageBox.Show("Data has been changed. Could not re-calculate the Add/Less Description OutPuts." & vbCrLf & _
                "Verify the 'On Amount' value of Add/Less Descriptions and make corrections, if you need.", My.Application.Info.Title & " - Verify AL Values", _
                              MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckAnyALDExists")
        Finally
            r = Nothing
            mStyle = Nothing
            mChangedVal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the bill details grid from the entry grid: each TypeID 0 row is treated as a bill,
    ''' its Bill_AlTransID is handed to AddBillInfoToGrd, and CalculateInterest then works on the
    ''' same entry row.
    ''' </summary>
    Private Sub RemoveAndAddBillInfo()
        Try
            ' Leaving only the header row drops every earlier detail line, so bills removed from
            ' the entry grid disappear from the details.
            Me.flx_BillDetails.Rows.Count = 1
            With Me.flx_Entry
                ' Painting is suspended while rows are added and turned back on after the loop.
                Me.flx_BillDetails.Redraw = False
                For i As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(i, flxEcols.TypeID)) Then
                        If .Item(i, flxEcols.TypeID) = 0 Then
                            AddBillInfoToGrd(CInt(.Item(i, flxEcols.Bill_AlTransID)), i)
                            CalculateInterest(i, CInt(.Item(i, flxEcols.Bill_AlTransID)))
                        End If
                    End If
                Next
                Me.flx_BillDetails.Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveNonSelectedBills")
        End Try
    End Sub

    ''' <summary>
    ''' Numbers the bill details rows with a two-digit prefix and a trailing dot, for example row 3
    ''' becomes "03." and row 12 becomes "12."; rows whose BillID is zero or below keep their old
    ''' text.
    ''' </summary>
    Private Sub SetOtherGRdSrNo()
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Rearranging Rows...")
            With Me.flx_BillDetails
                For z As Integer = 1 To .Rows.Count - 1
                    If Int(.Item(z, OtherInfoCol.BillID)) > 0 Then
                        .Item(z, OtherInfoCol.SrNo) = IIf(z < 10, "0" & z, z) & "."
                    End If
                Next
                ' After numbering, the last row is selected and scrolled to the top of the view.
                .Row = .Rows.Count - 1
                .TopRow = .Row
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetOtherGRdSrNo")
        Finally
            ShowProcess(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub PreserveExistedBillInEditMode()
        'In Edit Mode, in Invoice Grid, Saved/Committed Bills are preserving to remain in the BillList-Grd if System refresh
        Try
            With Me.flx_OldBills
                ' Each TypeID 0 entry row is copied as "bill number, tab, bill trans id", and the
                ' tab splits the text across the two columns InitializeGrds gives this grid.
                For I As Integer = 1 To flx_Entry.Rows.Count - 1
                    If Not IsNothing(flx_Entry.Item(I, flxEcols.TypeID)) Then
                        If flx_Entry.Item(I, flxEcols.TypeID) = 0 Then
                            .AddItem(flx_Entry.Item(I, flxEcols.BillOrCheqno) & vbTab & flx_Entry.Item(I, flxEcols.Bill_AlTransID))
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "AddExistedBillInEditMode")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the progress panel with its caption put into proper case, so "LOADING BILLS"
    ''' reads "Loading Bills".
    ''' </summary>
    Private Sub ShowProcess(ByVal mShow As Boolean, Optional ByVal ProText As String = "")
        Try
            Me.Cursor = Cursors.WaitCursor
            If mShow Then
                pnl_MainProcess.BringToFront()
            Else
                pnl_MainProcess.SendToBack()
            End If
            lbl_ProText.Text = StrConv(ProText, VbStrConv.ProperCase)
            pnl_MainProcess.Enabled = mShow
            pnl_MainProcess.Visible = mShow
        Catch ex As Exception
            Exceptions(ex.Message, "ShowProcess")
        Finally
            ' DoEvents lets the panel paint, or vanish, before the caller goes on with its long
            ' work.
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the form from the screen and then places every control relative to the group boxes, so
    ''' later positions depend on earlier ones being set first; returns True only if no step threw.
    ''' </summary>
    Private Function AlignControls() As Boolean
        Dim RetVal As Boolean = False
        Try
            ' On a 1024 by 768 screen this gives a form 1019 wide and 635 high, and gpBox_1
            ' becomes 1005 wide.
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133

            gpBox_1.Left = 4
            gpBox_1.Top = 2
            gpBox_1.Width = Me.Width - 14
            gpBox_1.Height = 78

            lbl_Dest.Left = gpBox_1.Left + 3
            lbl_Source.Left = gpBox_1.Left + 3
            lbl_Dest.Top = gpBox_1.Top + 20
            lbl_Source.Top = lbl_Dest.Top + 25
            txt_Destination.Top = lbl_Dest.Top - 2
            txt_Destination.Left = lbl_Dest.Left + lbl_Dest.Width + 5
            txt_Source.Top = lbl_Source.Top - 2
            txt_Source.Left = txt_Destination.Left

            gpBox_2.Left = gpBox_1.Left
            gpBox_2.Width = gpBox_1.Width
            gpBox_2.Top = gpBox_1.Top + gpBox_1.Height + 5

            pnl_BillList.Width = 355
            ' Three tiers by screen width: 800 to 999 gets the short entry area, 1024 to 1099 the
            ' taller one, and every other width, including 1000 to 1023, takes the last branch
            ' with the widest text boxes.
            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                gpBox_2.Height = 185
                SplitContainer1.Panel2MinSize = 5
                SplitContainer1.SplitterDistance = 140
                txt_Destination.Width = 235
            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                gpBox_2.Height = 355
                SplitContainer1.Panel2MinSize = 8
                SplitContainer1.SplitterDistance = 310
                txt_Destination.Width = 457
            Else
                gpBox_2.Height = 355
                SplitContainer1.Panel2MinSize = 19
                SplitContainer1.SplitterDistance = 310
                txt_Destination.Width = 800
            End If
            txt_Source.Width = txt_Destination.Width

            gpBox_3.Left = gpBox_2.Left
            gpBox_3.Width = gpBox_2.Width
            gpBox_3.Top = gpBox_2.Top + gpBox_2.Height + 5

            lbl_Voucher.Left = txt_Destination.Left + txt_Destination.Width + 5
            lbl_Slip.Left = txt_Source.Left + txt_Source.Width + 5
            lbl_Voucher.Top = lbl_Dest.Top
            lbl_Slip.Top = lbl_Source.Top
            txt_Voucher.Left = lbl_Voucher.Left + lbl_Voucher.Width + 5
            txt_Slip.Left = txt_Voucher.Left
            txt_Voucher.Top = txt_Destination.Top
            txt_Slip.Top = txt_Source.Top

            lbl_Date.Left = txt_Voucher.Left + txt_Voucher.Width + 5
            lbl_Date.Top = lbl_Voucher.Top
            txtmsk_Date.Left = lbl_Date.Left + lbl_Date.Width + 5
            txtmsk_Date.Top = txt_Destination.Top
            MCalendar.Top = txtmsk_Date.Top + 24
            ' The double minus adds 60, so the calendar sits its own width minus 60 to the left of
            ' the date box.
            MCalendar.Left = txtmsk_Date.Left - MCalendar.Width - -60

            lbl_CustBal.Left = txtmsk_Date.Left + txtmsk_Date.Width + 5
            lbl_CustBal.Top = lbl_Date.Top
            lbl_txt_C_Bal.Left = lbl_CustBal.Left + lbl_CustBal.Width + 5
            lbl_txt_C_Bal.Top = lbl_CustBal.Top

            lbl_PatyBal.Left = lbl_CustBal.Left
            lbl_PatyBal.Top = lbl_Slip.Top
            lbl_txt_Prty_Bal.Left = lbl_txt_C_Bal.Left
            lbl_txt_Prty_Bal.Top = lbl_PatyBal.Top

            btn_Close.Top = gpBox_3.Top + gpBox_3.Height + 10
            btn_Save.Top = btn_Close.Top
            btn_Print.Top = btn_Close.Top
            btn_Refresh.Top = btn_Close.Top

            ' Buttons are laid right to left from Close, each one its neighbour's width plus 5
            ' further left; with gpBox_1 at 1005, Close sits at 925.
            btn_Close.Left = gpBox_1.Width - 80
            btn_Save.Left = btn_Close.Left - btn_Close.Width - 5
            btn_Print.Left = btn_Save.Left - btn_Save.Width - 5
            btn_Refresh.Left = btn_Print.Left - btn_Print.Width - 5

            pnl_MainProcess.Left = gpBox_1.Left + 2
            pnl_MainProcess.Top = btn_Close.Top - 6

            pnl_AccList.Width = Me.Width - 220
            ' The lister panel is made twice the height of gpBox_1, that is 156.
            pnl_AccList.Height = gpBox_1.Height + gpBox_1.Height

            RetVal = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignControls")
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Opens the account list just below the text box that called it and remembers that box in
    ''' _TextBox_Ac_List_Call_From, so the choice can be written back to the right field.
    ''' </summary>
    Private Sub ShowAccountLister(ByVal mShow As Boolean, ByVal mTextBox As TextBox)
        Try
            If mShow Then
                _TextBox_Ac_List_Call_From = mTextBox
                pnl_AccList.Top = gpBox_1.Top + mTextBox.Top + 22
                pnl_AccList.Left = mTextBox.Left + 4
                pnl_AccList.Width = gpBox_1.Width - pnl_AccList.Left
                pnl_AccList.Visible = mShow
                pnl_AccList.BringToFront()
                flx_AccList.Focus()
                ' The first row whose last column holds a value above zero becomes the current
                ' row, with the cursor on column 0.
                For y As Integer = 0 To flx_AccList.Rows.Count - 1
                    If Val(flx_AccList.Item(y, flx_AccList.Cols.Count - 1)) > 0 Then
                        flx_AccList.Row = y
                        flx_AccList.Col = 0
                        Exit For
                    End If
                Next
            Else
                pnl_AccList.Visible = mShow
                pnl_AccList.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountLister")
        End Try
    End Sub

    ' Receipt side: a bill row carries its amount in DrAmount and a receipt row pays it off in
    ' CrAmount (ReceiptAdvFrm.BillSelection/.EntryTypesAndAddLess), so the balance here is debit minus credit, the mirror of
    ' the payment slip.
    Private Sub SetGrdSrNosAndTotals()
        Dim sumCr, sumDr, Bal As Double
        Dim c1rng As CellRange
        Try
            With Me.flx_Entry
                ' With only the header row present, the totals strip is left as it was.
                If .Rows.Count > 1 Then
                    For i As Integer = 1 To .Rows.Count - 1
                        ' Serial numbers get a leading zero below 10, so row 7 shows "07." and row
                        ' 10 shows "10.".
                        .Item(i, 0) = IIf(i <= 9, "0" & i.ToString, i.ToString) & "."
                        sumCr = sumCr + Val(.Item(i, flxEcols.CrAmount))
                        sumDr = sumDr + Val(.Item(i, flxEcols.DrAmount))
                        Bal = Bal + Val(.Item(i, flxEcols.Balance))
                    Next

                    With Me.flx_ETotals
                        c1rng = .GetCellRange(0, flxEcols.CrAmount, 0, flxEcols.Balance)
                        c1rng.StyleNew.TextAlign = TextAlignEnum.RightCenter
                        c1rng.StyleNew.Font = New System.Drawing.Font("Tahoma", 8.0!, FontStyle.Regular)
                        ' Totals are written as text with two decimals, so a zero total shows
                        ' "0.00".
                        .Item(0, flxEcols.CrAmount) = Format(sumCr, "#0.00")
                        .Item(0, flxEcols.DrAmount) = Format(sumDr, "#0.00")
                        ' The balance total is debit total minus credit total, not a sum of the
                        ' Balance column. For example, Dr 500 and Cr 200 show "300.00".
                        .Item(0, flxEcols.Balance) = Format(sumDr - sumCr, "#0.00")
                    End With
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNosAndTotals")
        Finally
            sumCr = Nothing
            sumDr = Nothing
            Bal = Nothing
            c1rng = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Computes running balances down the entry grid. The first data row holds Dr minus Cr, and
    ''' each later row adds its own Dr minus Cr to the carry. Rows with no TypeID are skipped and
    ''' leave the carry unchanged. Always returns 0.
    ''' </summary>
    Private Function CalculateBalances() As Integer
        Dim PreviousBal, mCR, mDR, mBal, ToCarryForward As Double
        Dim RetVal As Integer = 0
        Try
            With Me.flx_Entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(i, flxEcols.TypeID)) Then
                        If i = 1 Then
                            ' An empty cell is read as 0; a cell holding text that is not a number
                            ' makes Double.Parse throw, and the catch then stops the pass with
                            ' later rows unchanged.
                            mCR = Double.Parse(IIf(IsNothing(.Item(i, flxEcols.CrAmount)), 0, .Item(i, flxEcols.CrAmount)).ToString)
                            mDR = Double.Parse(IIf(IsNothing(.Item(i, flxEcols.DrAmount)), 0, .Item(i, flxEcols.DrAmount)).ToString)
                            ' Passing through Format rounds the row's Dr minus Cr to two decimals
                            ' before it is stored back as a number.
                            mBal = Format(mDR - mCR, "#0.00")
                            .Item(i, flxEcols.Balance) = Format(mBal, "#0.00")
                            ToCarryForward = mBal
                            ' A negative carry leaves the save button as it was; any row whose
                            ' carry is zero or more turns it on, and nothing here turns it off.
                            If ToCarryForward < 0 Then
                            Else
                                btn_Save.Enabled = True
                            End If
                        Else
                            mCR = Double.Parse(IIf(IsNothing(.Item(i, flxEcols.CrAmount)), 0, .Item(i, flxEcols.CrAmount)).ToString)
                            mDR = Double.Parse(IIf(IsNothing(.Item(i, flxEcols.DrAmount)), 0, .Item(i, flxEcols.DrAmount)).ToString)
                            mBal = Format(mDR - mCR, "#0.00")
                            ' The cell receives the unrounded sum, while the carried-forward value
                            ' is rounded to two decimals through Format. For example, Dr 1000 then
                            ' Cr 250.456 gives -250.46 for the second row and a balance of 749.54.
                            .Item(i, flxEcols.Balance) = ToCarryForward + mBal
                            ToCarryForward = Format(ToCarryForward + mBal, "#0.00")
                            If ToCarryForward < 0 Then
                            Else
                                btn_Save.Enabled = True
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateBalances")
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Asks the voucher service for the next receipt numbers and expects "voucher;slip;id": the
    ''' voucher goes to txt_Voucher, the slip to txt_Slip, the id into the form's Tag, and the title
    ''' names the new voucher.
    ''' </summary>
    Private Function AutoGenerations() As Boolean
        Dim RetVal As Boolean = False
        Try
            Dim mStr() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Receipts, _DSerial, _mnuType, _CompanyID, Nothing, 0).Split(";")
            If mStr.Length > 0 Then
                txt_Voucher.Text = mStr(0)
                txt_Slip.Text = mStr(1)
                Me.Tag = Integer.Parse(mStr(2))
                Me.Text = "New Receipt Slip of " & _mnuAcName & " [Voucher " & mStr(0) & "]"
                RetVal = True
            Else
                Exceptions("Could not generate Voucher Number at this time." & vbCrLf & "Restart the software and try again.", "AutoGenerations")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "AutoGenerations")
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Lays out the grids by the column indexes of ReceiptAdvFrm.Columns.vb: one header row each,
    ''' the entry grid and its totals strip share flxEcols, the bill picker uses BillListCol and
    ''' the bill details grid OtherInfoCol. Captions are the column names; the working columns
    ''' after OldSlipNo (Clear to ALKind) and TypeID are kept hidden. flx_OldBills gets two columns
    ''' (bill number, bill trans id) and no header, as PreserveExistedBillInEditMode fills it.
    ''' </summary>
    Private Function InitializeGrds() As Boolean
        Dim RetVal As Boolean = False
        Try
            ' The entry grid and its totals strip get identical column layouts, so the same
            ' flxEcols index addresses the same column in both.
            SetGrdCols(flx_Entry, GetType(entryCols), 1)
            SetGrdCols(flx_ETotals, GetType(entryCols), 1)
            For Each c As Integer In New Integer() {flxEcols.TypeID, flxEcols.Clear, flxEcols.Expression, flxEcols.OutPut, _
                                                     flxEcols.Bill_AlTransID, flxEcols.ALAccountID_Paydays, flxEcols.ALAmount, _
                                                     flxEcols.ALBehaviour, flxEcols.ALKind}
                flx_Entry.Cols(c).Visible = False
                flx_ETotals.Cols(c).Visible = False
            Next
            SetGrdCols(flx_BillList, GetType(BillListCols), 1)
            flx_BillList.Cols(BillListCol.BillID).Visible = False
            SetGrdCols(flx_BillDetails, GetType(OtherInfoCols), 1)
            flx_BillDetails.Cols(OtherInfoCol.BillID).Visible = False
            ' The old bills grid has no header or fixed column and starts empty, so AddItem rows
            ' land at index 0.
            flx_OldBills.Rows.Fixed = 0
            flx_OldBills.Cols.Fixed = 0
            flx_OldBills.Rows.Count = 0
            flx_OldBills.Cols.Count = 2
            RetVal = True
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrds")
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Names come back in the enum's value order, and each name is parsed back to its value so the
    ''' caption lands at that index; the column count equals the name count, which fits because
    ''' these enums run from 0 without gaps.
    ''' </summary>
    Private Sub SetGrdCols(ByVal Grd As C1FlexGrid, ByVal ColEnum As Type, ByVal FixedRows As Integer)
        Dim Names() As String = [Enum].GetNames(ColEnum)
        Grd.Cols.Fixed = 0
        Grd.Rows.Fixed = FixedRows
        ' Setting the row count to the fixed rows removes every data row, so a grid is emptied
        ' each time it is set up.
        Grd.Rows.Count = FixedRows
        Grd.Cols.Count = Names.Length
        For Each n As String In Names
            Grd.Cols(CInt([Enum].Parse(ColEnum, n))).Caption = n
        Next
    End Sub

End Class
