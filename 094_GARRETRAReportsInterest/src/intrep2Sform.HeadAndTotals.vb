' Adds the heading, grand-total and summary rows of a debit/credit interest report to the flx
' grid, and fills the single-row total grids flx_gnd_tot and flx_net_tot. Each method appends rows
' with Rows.Add and hands a row index back through its ByRef argument, so the caller can keep
' placing rows after it. SetReportHead and SetGrndTotal return the last row they added, while
' SetSummary returns the first. SetSummary also leaves computed interest, TDS and product figures
' in form-level fields for other code to read. Every method catches its own exceptions and shows a
' warning titled with its name, so rows added before a failure stay in the grid.
Imports C1.Win.C1FlexGrid

Partial Public Class intrep2Sform
    Inherits System.Windows.Forms.Form

    'REPORT CODING------------------------------------------------
    Private Sub SetReportHead(ByRef pLastRow As Integer)
        Dim r, c As Integer
        Dim _s As String = ""
        Try
            ' The period caption is built once and written into every column so that, with row
            ' merging allowed, the identical cells can show as one caption spanning the grid.
            _s = "Period " & txt_frm_dt.Text & " to " & txt_to_dt.Text

            With flx
                ' The account-name and address rows appear only when an account is entered. With a
                ' blank account box the heading starts directly at the period row.
                If txt_account.Text.Trim.Length > 0 Then
                    pLastRow = .Rows.Add.Index
                    For c = 0 To .Cols.Count - 1
                        .Item(pLastRow, c) = txt_account.Text.ToUpper
                    Next
                    ' 23 * 0.9 is 20.7, which CInt rounds to a row height of 21.
                    .Rows(pLastRow).Height = CInt((23) * 0.9)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 11, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    DirectCast(.Rows(pLastRow), C1.Win.C1FlexGrid.RowCol).AllowMerging = True

                    pLastRow = .Rows.Add.Index
                    For c = 0 To .Cols.Count - 1
                        .Item(pLastRow, c) = PARTY_ADDRESS
                    Next
                    ' 15 * 1.15 is 17.25, which CInt rounds to a row height of 17.
                    .Rows(pLastRow).Height = CInt((15) * 1.15)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Regular)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    DirectCast(.Rows(pLastRow), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                End If

                pLastRow = .Rows.Add.Index

                For c = 0 To .Cols.Count - 1
                    .Item(pLastRow, c) = _s
                Next
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                DirectCast(.Rows(pLastRow), C1.Win.C1FlexGrid.RowCol).AllowMerging = True

                pLastRow = .Rows.Add.Index
                ' Column grdcol.blnk divides the two sides and is left empty. If it were 6 in a
                ' 13-column grid, columns 0–5 would read DEBIT SIDE and columns 7–12 CREDIT SIDE,
                ' and the matching labels would merge into two captions.
                For c = 0 To grdcol.blnk - 1
                    .Item(pLastRow, c) = "DEBIT SIDE"
                Next
                For c = grdcol.blnk + 1 To .Cols.Count - 1
                    .Item(pLastRow, c) = "CREDIT SIDE"
                Next
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                DirectCast(.Rows(pLastRow), C1.Win.C1FlexGrid.RowCol).AllowMerging = True

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetReportHead]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The six totals are written into a new flx row and also into fixed row 0 of flx_gnd_tot and
    ''' flx_net_tot. The net grid gets debit minus credit for each pair, placed under the debit
    ''' columns.
    ''' </summary>
    Private Sub SetGrndTotal(ByVal pdrtot As Double, ByVal pdrprotot As Double, ByVal pdrinttot As Double, ByVal pcrtot As Double, ByVal pcrprotot As Double, ByVal pcrinttot As Double, ByRef pLastRow As Integer)
        Try
            With flx
                pLastRow = .Rows.Add.Index
                ' Values are stored as strings with exactly two decimals, so 1500 becomes
                ' "1500.00".
                .Item(pLastRow, grdcol.dr_amt) = pdrtot.ToString("0.00")
                .Item(pLastRow, grdcol.dr_ank) = pdrprotot.ToString("0.00")
                .Item(pLastRow, grdcol.dr_int) = pdrinttot.ToString("0.00")

                .Item(pLastRow, grdcol.cr_amt) = pcrtot.ToString("0.00")
                .Item(pLastRow, grdcol.cr_ank) = pcrprotot.ToString("0.00")
                .Item(pLastRow, grdcol.cr_int) = pcrinttot.ToString("0.00")

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.GeneralCenter
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)

                flx_gnd_tot.Item(0, grdcol.dr_dt) = "Gnd. Total"
                flx_gnd_tot.Item(0, grdcol.dr_amt) = pdrtot.ToString("0.00")
                flx_gnd_tot.Item(0, grdcol.dr_ank) = pdrprotot.ToString("0.00")
                flx_gnd_tot.Item(0, grdcol.dr_int) = pdrinttot.ToString("0.00")

                flx_gnd_tot.Item(0, grdcol.cr_amt) = pcrtot.ToString("0.00")
                flx_gnd_tot.Item(0, grdcol.cr_ank) = pcrprotot.ToString("0.00")
                flx_gnd_tot.Item(0, grdcol.cr_int) = pcrinttot.ToString("0.00")

                flx_net_tot.Item(0, grdcol.dr_dt) = "Net Balance"
                ' With pdrtot 1500 and pcrtot 400, the net amount is "1100.00". A credit total
                ' larger than the debit gives a negative figure in the same column.
                flx_net_tot.Item(0, grdcol.dr_amt) = (pdrtot - pcrtot).ToString("0.00")
                flx_net_tot.Item(0, grdcol.dr_ank) = (pdrprotot - pcrprotot).ToString("0.00")
                flx_net_tot.Item(0, grdcol.dr_int) = (pdrinttot - pcrinttot).ToString("0.00")
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetGrndTotal]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    'REPORT CODING------------------------------------------------
    Private Sub SetSummary(ByVal pdrtot As Double, ByVal pdrprotot As Double, ByVal pdrinttot As Double, ByVal pcrtot As Double, ByVal pcrprotot As Double, ByVal pcrinttot As Double, ByRef FirstRow As Integer)
        Dim r As Integer = 0
        Try
            ' These fields are reset first so that a run that skips the TDS block leaves them at
            ' zero rather than keeping an earlier report's figures. _INT_AMT is not reset here
            ' because both interest branches below assign it.
            _TDS_AMT = 0
            _TDS_ON_AMT = 0
            _INT_ON_AMT = 0

            Dim _dExINT As Double = 0
            Dim _dExINT_SDAYS As Double = 0
            With flx
                'RATE
                r = .Rows.Add.Index
                ' FirstRow tells the caller where the summary block begins.
                FirstRow = r

                ' Every summary row puts its label in both dr_dt and dr_bno and its value in both
                ' dr_sdays and dr_days. The paired cells can then merge into one label and one
                ' value.
                .Item(r, grdcol.dr_dt) = "Interest Rate:"
                .Item(r, grdcol.dr_bno) = "Interest Rate:"
                ' Val reads the leading number in the text and yields 0 for blank or non-numeric
                ' input, so an empty rate box shows "0.00".
                .Item(r, grdcol.dr_sdays) = Val(txt_Rate.Text).ToString("0.00")
                .Item(r, grdcol.dr_days) = Val(txt_Rate.Text).ToString("0.00")

                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True

                r = .Rows.Add.Index
                ' The product balance is stored whatever the checkbox says. CHK_SHOW_PRODUCT only
                ' decides whether it is displayed or shown as zero.
                _INT_ON_AMT = pdrprotot - pcrprotot
                .Item(r, grdcol.dr_dt) = "Product Balance:"
                .Item(r, grdcol.dr_bno) = "Product Balance:"
                If CHK_SHOW_PRODUCT.Checked = True Then
                    .Item(r, grdcol.dr_sdays) = _INT_ON_AMT.ToString("0.00")
                    .Item(r, grdcol.dr_days) = _INT_ON_AMT.ToString("0.00")
                Else
                    .Item(r, grdcol.dr_sdays) = 0.ToString("0.00")
                    .Item(r, grdcol.dr_days) = 0.ToString("0.00")
                End If
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True

                'EXTRA DAYS
                If CHK_LESS_SDAYS.Checked = False And Val(txt_extradays.Text) > 0 Then
                    r = .Rows.Add.Index
                    .Item(r, grdcol.dr_dt) = "Side Days:"
                    .Item(r, grdcol.dr_bno) = "Side Days:"
                    .Item(r, grdcol.dr_sdays) = Val(txt_extradays.Text).ToString("0")
                    .Item(r, grdcol.dr_days) = Val(txt_extradays.Text).ToString("0")

                    .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                    DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                End If


                'AMOUNT EXTRA SDAYS
                If CHK_LESS_SDAYS.Checked = False And Val(txt_extradays.Text) > 0 Then

                    r = .Rows.Add.Index
                    .Item(r, grdcol.dr_dt) = "Dis. Product On Side Days:"
                    .Item(r, grdcol.dr_bno) = "Dis. Product On Side Days:"
                    ' The sales total's magnitude is spread per day and multiplied by the side
                    ' days. For example, _dSalesTotal -36500, txt_days 365 and 10 extra days give
                    ' 36500 / 365 * 10 = 1000.
                    _dExINT_SDAYS = (Math.Abs(_dSalesTotal) / Val(txt_days.Text)) * Val(txt_extradays.Text)
                    .Item(r, grdcol.dr_sdays) = _dExINT_SDAYS.ToString("0.00")
                    .Item(r, grdcol.dr_days) = _dExINT_SDAYS.ToString("0.00")

                    .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                    DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True

                    'NET PRODUCT TOTAL
                    r = .Rows.Add.Index
                    .Item(r, grdcol.dr_dt) = "Net Product:"
                    .Item(r, grdcol.dr_bno) = "Net Product:"
                    ' Net product is the product balance less the side-days product, for example
                    ' 50000 - 1000 = 49000.
                    Dim _dTotNet_P As Double = _INT_ON_AMT - _dExINT_SDAYS
                    ' _dExINT_SDAYS is reused to hold the net product, and the interest block
                    ' below reads it as the product to charge interest on.
                    _dExINT_SDAYS = _dTotNet_P
                    .Item(r, grdcol.dr_sdays) = _dTotNet_P.ToString("0.00")
                    .Item(r, grdcol.dr_days) = _dTotNet_P.ToString("0.00")

                    .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                    DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                End If

                'EXTRA INTEREST
                If CHK_LESS_SDAYS.Checked = False And Val(txt_extradays.Text) > 0 Then
                    r = .Rows.Add.Index
                    ' Interest is the net product times the rate percentage and is not rounded in
                    ' this branch. With 49000 at 12, it is 5880.
                    _dExINT = (_dExINT_SDAYS * Val(txt_Rate.Text)) / 100
                    _INT_AMT = _dExINT
                    .Item(r, grdcol.dr_dt) = "Interest Amount:"
                    .Item(r, grdcol.dr_bno) = "Interest Amount:"
                    .Item(r, grdcol.dr_sdays) = _dExINT.ToString("0.00")
                    .Item(r, grdcol.dr_days) = _dExINT.ToString("0.00")
                    .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                    DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                Else

                    ' INTEREST
                    r = .Rows.Add.Index
                    ' The interest difference is rounded to whole units, so 1234.56 - 200.10 =
                    ' 1034.46 becomes 1034.
                    _INT_AMT = Math.Round(pdrinttot - pcrinttot, 0)

                    .Item(r, grdcol.dr_dt) = "Interest Amount:"
                    .Item(r, grdcol.dr_bno) = "Interest Amount:"
                    .Item(r, grdcol.dr_sdays) = _INT_AMT.ToString("0.00")
                    .Item(r, grdcol.dr_days) = _INT_AMT.ToString("0.00")
                    .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                    DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                End If


                ' The TDS row is added only when a positive limit is entered and the interest
                ' magnitude reaches it. A limit of 0 or blank skips TDS entirely.
                If Val(txtTDSLimit.Text) > 0 Then
                    If Math.Abs(_INT_AMT) >= Val(txtTDSLimit.Text) Then
                        ' Math.Round with no digits rounds to a whole number, taking halves to the
                        ' even neighbour. The sign of _INT_AMT is kept, so with 5880 at 10 percent
                        ' TDS is 588, and negative interest gives negative TDS.
                        _TDS_AMT = Math.Round(_INT_AMT * Val(txtTDS_perc.Text) / 100)

                        ' _TDS_ON_AMT records the interest the TDS was computed on.
                        _TDS_ON_AMT = _INT_AMT
                        r = .Rows.Add.Index
                        .Item(r, grdcol.dr_dt) = "TDS Amount:"
                        .Item(r, grdcol.dr_bno) = "TDS Amount:"
                        .Item(r, grdcol.dr_sdays) = _TDS_AMT.ToString("0.00")
                        .Item(r, grdcol.dr_days) = _TDS_AMT.ToString("0.00")
                        .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                        DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                    End If
                End If

                'TOTAL
                r = .Rows.Add.Index
                .Item(r, grdcol.dr_dt) = "Balance Amount:"
                .Item(r, grdcol.dr_bno) = "Balance Amount:"
                ' The balance is simply the debit total minus the credit total and does not
                ' include interest.
                .Item(r, grdcol.dr_sdays) = (pdrtot - pcrtot).ToString("0.00")
                .Item(r, grdcol.dr_days) = (pdrtot - pcrtot).ToString("0.00")
                .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True

                'TOTAL IF LESS SIDE DAYS CALCULATION
                If CHK_LESS_SDAYS.Checked = False And Val(txt_extradays.Text) > 0 Then
                    r = .Rows.Add.Index
                    .Item(r, grdcol.dr_dt) = "Net Amount:"
                    .Item(r, grdcol.dr_bno) = "Net Amount:"
                    ' This net amount adds the unrounded side-days interest, for example 5880 +
                    ' 1100 = 6980.
                    .Item(r, grdcol.dr_sdays) = (_dExINT + (pdrtot - pcrtot)).ToString("0.00")
                    .Item(r, grdcol.dr_days) = (_dExINT + (pdrtot - pcrtot)).ToString("0.00")
                    .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                    DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                Else
                    r = .Rows.Add.Index
                    .Item(r, grdcol.dr_dt) = "Net Amount:"
                    .Item(r, grdcol.dr_bno) = "Net Amount:"
                    ' This adds the unrounded interest difference rather than the rounded
                    ' _INT_AMT. With balance 1100 and interest 1034.46, it shows 2134.46 while the
                    ' interest row above shows 1034.00.
                    .Item(r, grdcol.dr_sdays) = (pdrtot - pcrtot + (pdrinttot - pcrinttot)).ToString("0.00")
                    .Item(r, grdcol.dr_days) = (pdrtot - pcrtot + (pdrinttot - pcrinttot)).ToString("0.00")
                    .GetCellRange(r, 0, r, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                    DirectCast(.Rows(r), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                End If

            End With
        Catch ex As Exception
            ' Rows already appended stay in the grid, and FirstRow keeps the index it was given at
            ' the start.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetSummary]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
