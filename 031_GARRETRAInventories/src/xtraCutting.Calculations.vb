' Drives a cutting-entry form: it loads a lot's pending taka rows into the FLX grid, works out
' finished pieces per row from fold, shortage percent and cut length, totals them into FLX_TOTAL,
' and turns those totals into cost, per-piece rate and selling price. Control flows LoadLotData →
' CalculateFinish → CalculateTotal → CalculateSecond → CalculateCost, and the edit handlers
' re-enter that chain at the step their input affects. All state lives in the grids and text
' boxes: values are written as formatted text and read back with Val, so each step's rounding
' carries into the next. Grid columns are addressed through _fcol, and cells whose display back
' colour equals _BCKCOLOR are treated as read-only by both editing and navigation.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Partial Public Class xtraCutting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Method"

    ''' <summary>
    ''' Fills the header fields and one grid row per taka for the selected lot, then runs the full
    ''' recalculation; an empty lot text stops before any lookup.
    ''' </summary>
    Private Sub LoadLotData()

        Dim lotDT As DataTable = Nothing
        Dim lRow As Integer = 0
        Dim dtotMtrs As Double = 0
        Dim dProMtrs As Double = 0
        Dim lOldTakaOtID As Integer = 0

        Try
            If CMB_LOT.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Invalid LOT Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            ' The lookup is keyed by lot text, the party id held in TXT_PARTY.Tag, company and
            ' connection.
            lotDT = _COMNFNC.GetCuttingLotData(CMB_LOT.Text, Val(TXT_PARTY.Tag), _COMPANYID, _CONN)
            If lotDT.Rows.Count > 0 Then

                With FLX
                    ' Row 0 is the grid header, so data rows run from 1 to Rows.Count - 1.
                    .Rows.Count = lotDT.Rows.Count + 1
                    .BeginUpdate()

                    If lotDT.Rows.Count > 0 Then
                        For Each REC As DataRow In lotDT.Rows
                            lRow += 1
                            ' Lot-level fields come from the first record only, while the metre
                            ' totals use Compute over every record. For example, cqty values 50
                            ' and 60 at grey rate 10 give 110.00 metres and 1100.00.
                            If lRow = 1 Then
                                CMB_LOT.Tag = Val(REC("BILLID"))
                                TXT_WEAVER.Text = REC("WEAVER")
                                TXT_WEAVER.Tag = Val(REC("WEAVER_ID"))
                                TXT_GRY_QUAL.Text = REC("GREY_QUAL")
                                TXT_GRY_QUAL.Tag = Val(REC("itemcode"))
                                dtotMtrs = lotDT.Compute("sum(cqty)", "")
                                TXT_GRY_MTRS.Text = dtotMtrs.ToString("0.00")
                                TXT_GRY_RATE.Text = Val(REC("GREY_RATE")).ToString("0.00")
                                TXT_GRY_GAMT.Text = (dtotMtrs * Val(REC("GREY_RATE"))).ToString("0.00")
                                ' Net equals gross at load time; CalculateCost subtracts the
                                ' discounts later.
                                TXT_GRY_NAMT.Text = (dtotMtrs * Val(REC("GREY_RATE"))).ToString("0.00")
                                dProMtrs = lotDT.Compute("sum(qty)", "")
                                TXT_PRO_MTRS.Text = dProMtrs.ToString("0.00")
                                TXT_PRO_RATE.Text = Val(REC("GP_RATE")).ToString("0.00")
                                TXT_PRO_GAMT.Text = (dProMtrs * Val(REC("GP_RATE"))).ToString("0.00")
                                TXT_PRO_NAMT.Text = (dProMtrs * Val(REC("GP_RATE"))).ToString("0.00")
                            End If

                            .Item(lRow, _fcol.srno) = lRow.ToString("00")
                            .Item(lRow, _fcol.cut) = Val(TXT_CUT.Text).ToString("0.00")
                            .Item(lRow, _fcol.dqty) = Val(REC("cqty")).ToString("0.00")
                            .Item(lRow, _fcol.qty) = Val(REC("qty")).ToString("0.00")
                            .Item(lRow, _fcol.mshort) = Val(REC("short")).ToString("0.00")
                            .Item(lRow, _fcol.shrt_per) = Val(REC("shrt_per")).ToString("0.00")
                            .Item(lRow, _fcol.seconds) = 0
                            .Item(lRow, _fcol.outcut) = 0
                            .Item(lRow, _fcol.fmtrs) = 0
                            .Item(lRow, _fcol.actulpcs) = 0
                            ' Fold starts equal to qty and is the value the piece calculation
                            ' divides.
                            .Item(lRow, _fcol.fold) = Val(REC("qty")).ToString("0.00")
                            .Item(lRow, _fcol.gpid) = Val(REC("billid"))
                            .Item(lRow, _fcol.takarow) = REC("takarow")
                            .Item(lRow, _fcol.contakarow) = REC("contakarow")
                            ' The outward id is resolved once, from the first record's contakarow,
                            ' and the same id is stored on every row.
                            If lOldTakaOtID = 0 Then lOldTakaOtID = _COMNFNC.ConvertIDfromTransactionString(REC("contakarow"), eModules.Outward)
                            .Item(lRow, _fcol.outid) = lOldTakaOtID
                        Next
                        ' Focus goes to the shortage percent when a cut length already exists,
                        ' otherwise to the cut length.
                        If Val(TXT_CUT.Text) > 0 Then
                            TXT_CUT_SHRT.Focus()
                            TXT_CUT_SHRT.SelectAll()
                        Else
                            TXT_CUT.Focus()
                            TXT_CUT.SelectAll()
                        End If
                    End If
                    .EndUpdate()
                    CalculateFinish(0)
                End With
            Else
                ' An empty result leaves only the header row.
                FLX.Rows.Count = 1
                XtraMessageBox.Show("There are no pending taka entries in this LOT number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadLotData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            lotDT = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Recalculates pieces for one row, or for every row when iRow is 0, then always runs the
    ''' totals and cost chain.
    ''' </summary>
    Private Sub CalculateFinish(ByVal iRow As Integer)
        Dim iPcs As Integer = 0
        Dim dFold As Double = 0
        Dim dShrt As Double = Val(TXT_CUT_SHRT.Text)
        Dim dShrtPcs As Double = 0
        Dim dCutPcs As Double = 0
        Dim sRow As Integer = 1

        Try
            With FLX
                ' A non-zero iRow makes sRow and iRow equal, so the loop covers just that row.
                If iRow = 0 Then
                    sRow = 1
                Else
                    sRow = iRow
                End If
                If iRow = 0 Then iRow = .Rows.Count - 1
                For lRow = sRow To iRow
                    ' Rows with no cut length are skipped and keep their previous values.
                    If Val(.GetDataDisplay(lRow, _fcol.cut)) > 0 Then
                        dFold = Val(.GetDataDisplay(lRow, _fcol.fold))
                        ' Example: fold 100 at 2% shortage gives 98; a cut of 2.5 gives Int(39.2)
                        ' = 39 actual pieces. With 2 seconds and 1 out-cut, pcs = 36 and fmtrs =
                        ' 90.00.
                        dShrtPcs = dFold - (dFold * dShrt) / 100
                        iPcs = Int(dShrtPcs / Val(.GetDataDisplay(lRow, _fcol.cut)))
                        .Item(lRow, _fcol.actulpcs) = iPcs
                        ' Because pcs is always derived here, a value typed directly into that
                        ' column is replaced on the next recalculation.
                        .Item(lRow, _fcol.pcs) = iPcs - Val(.GetDataDisplay(lRow, _fcol.seconds)) - Val(.GetDataDisplay(lRow, _fcol.outcut))
                        ' The leftover is measured against the unshrunk fold: 100 - 39 × 2.5 =
                        ' 2.50.
                        dCutPcs = dFold - (iPcs * Val(.GetDataDisplay(lRow, _fcol.cut)))
                        .Item(lRow, _fcol.cutpcs) = dCutPcs
                        .Item(lRow, _fcol.fmtrs) = (Val(.Item(lRow, _fcol.pcs)) * Val(.GetDataDisplay(lRow, _fcol.cut))).ToString("0.00")
                    End If
                Next
                CalculateTotal()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateFinish]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' Writes column sums into row 0 of FLX_TOTAL. Columns not listed get no total.
    ''' </summary>
    Private Sub CalculateTotal()
        Dim dTotal As Double = 0


        Try
            With FLX
                For lCol As Integer = 1 To .Cols.Count - 1

                    Select Case lCol
                        ' Metre-type columns are totalled with two decimals.
                        Case _fcol.dqty, _fcol.qty, _fcol.mshort, _fcol.cutpcs, _fcol.fold, _fcol.fmtrs
                            For lRow = 1 To .Rows.Count - 1
                                dTotal += Val(.GetDataDisplay(lRow, lCol))
                            Next
                            FLX_TOTAL.Item(0, lCol) = dTotal.ToString("0.00")
                            dTotal = 0

                        ' Piece-count columns are totalled as whole numbers.
                        Case _fcol.actulpcs, _fcol.pcs, _fcol.seconds, _fcol.outcut
                            For lRow = 1 To .Rows.Count - 1
                                dTotal += Val(.GetDataDisplay(lRow, lCol))
                            Next
                            FLX_TOTAL.Item(0, lCol) = dTotal.ToString("0")
                            dTotal = 0

                    End Select


                Next
                ' CalculateSecond must run before CalculateCost because the cost step reads
                ' TXT_SND_PCS, and both depend on the FLX_TOTAL values just written.
                CalculateSecond()
                CalculateCost()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Sub

    ''' <summary>
    ''' Adds seconds and out-cut pieces over all rows into TXT_SND_PCS, which
    ''' TXT_GRY_DIS_EditValueChanged also listens to.
    ''' </summary>
    Private Sub CalculateSecond()
        Dim dtotSND As Double = 0

        Try

            With FLX
                For lRow = 1 To .Rows.Count - 1
                    dtotSND += Val(.GetDataDisplay(lRow, _fcol.seconds)) + Val(.GetDataDisplay(lRow, _fcol.outcut))
                Next
                TXT_SND_PCS.Text = dtotSND.ToString("0")
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateSecond]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Sub

    ''' <summary>
    ''' Derives the cost sheet from the amount fields and FLX_TOTAL. Nothing is recalculated until a
    ''' cut length greater than zero is entered.
    ''' </summary>
    Private Sub CalculateCost()
        Dim dTotAmt As Double = 0
        Dim iTotPcs As Integer = 0
        Dim dRatePcs As Double = 0
        Dim iMrgn As Integer = 0
        Dim dPrftAmt As Double = 0

        Try
            If Val(TXT_CUT.Text) > 0 Then
                TXT_GRY_GAMT.Text = (Val(TXT_GRY_MTRS.Text) * Val(TXT_GRY_RATE.Text)).ToString("0.00")
                ' Discounts are absolute amounts subtracted from gross, not percentages.
                TXT_GRY_NAMT.Text = (Val(TXT_GRY_GAMT.Text) - Val(TXT_GRY_DIS.Text)).ToString("0.00")
                TXT_PRO_NAMT.Text = (Val(TXT_PRO_GAMT.Text) - Val(TXT_PRO_DIS.Text)).ToString("0.00")
                TXT_SND_AMT.Text = (Val(TXT_SND_PCS.Text) * Val(TXT_SND_RATE.Text)).ToString("0.00")


                ' Basic cost is the grey and process net amounts plus cutting charges and
                ' interest, minus the value recovered from seconds.
                dTotAmt = Val(TXT_GRY_NAMT.Text) + Val(TXT_PRO_NAMT.Text) + Val(TXT_CUT_CHRGS.Text) + Val(TXT_INTEREST.Text) - Val(TXT_SND_AMT.Text)
                TXT_CST_BASIC.Text = dTotAmt.ToString("0.00")
                iTotPcs = Val(FLX_TOTAL.GetDataDisplay(0, _fcol.pcs)) + Val(FLX_TOTAL.GetDataDisplay(0, _fcol.seconds)) + Val(FLX_TOTAL.GetDataDisplay(0, _fcol.outcut))
                ' Cost per metre divides basic cost by the finished metres, which are finished
                ' pieces times cut.
                TXT_CST_RATE_MTRS.Text = (dTotAmt / (Val(FLX_TOTAL.GetDataDisplay(0, _fcol.pcs)) * Val(TXT_CUT.Text))).ToString("0.00")
                TXT_CST_RATE_PCS.Text = (dTotAmt / Val(FLX_TOTAL.GetDataDisplay(0, _fcol.pcs))).ToString("0.00")
                dRatePcs = Val(TXT_CST_RATE_PCS.Text)
                ' The sale rate starts as the per-piece cost, read back from its two-decimal text.
                TXT_CST_SLE_RATE.Text = dRatePcs.ToString("0.00")
                TXT_PACK_TOTL.Text = (dRatePcs + Val(TXT_PACKING.Text) + Val(TXT_BOX.Text))
                ' Dhara adds a percentage of the packed total. Example: 50 at 2% gives 51.00.
                If Val(TXT_DHARA.Text) > 0 Then
                    TXT_DHARA_TOTL.Text = Val(TXT_PACK_TOTL.Text) + CType((Val(TXT_PACK_TOTL.Text) * Val(TXT_DHARA.Text) / 100).ToString("0.00"), Double)
                Else
                    TXT_DHARA_TOTL.Text = Val(TXT_PACK_TOTL.Text).ToString("0.00")
                End If

                If Val(TXT_CST_MARGIN.Text) > 0 Then
                    iMrgn = Val(TXT_CST_MARGIN.Text)
                    ' The margin is taken on the selling price, not on cost. Example: 51 at 15%
                    ' gives 51 × 15 / 85 = 9, so 60.00, and 9 is 15% of 60. iMrgn is an Integer,
                    ' so a fractional margin is rounded first.
                    dPrftAmt = Val(TXT_DHARA_TOTL.Text) * iMrgn / (100 - iMrgn)
                    dRatePcs = Val(TXT_DHARA_TOTL.Text) + dPrftAmt
                    TXT_MARGIN_TOTL.Text = dRatePcs.ToString("0.00")
                Else
                    dRatePcs = Val(TXT_CST_RATE_PCS.Text)
                    TXT_MARGIN_TOTL.Text = Val(TXT_DHARA_TOTL.Text).ToString("0.00")
                End If

                ' Income per piece is the final price less the per-piece cost, e.g. 60 - 50 =
                ' 10.00.
                TXT_CST_INCOM_PCS.Text = (Val(TXT_MARGIN_TOTL.Text) - Val(TXT_CST_RATE_PCS.Text)).ToString("0.00")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateSecond]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Sub
    ''' <summary>
    ''' The edited row is recalculated before validation, so ValidateRow sees the derived pcs. Focus
    ''' only moves on when the row is valid.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            CalculateFinish(e.Row)
            If ValidateRow(e.Row) Then MoveToNextCol(e.Row, e.Col)
        End With
    End Sub

    Private Sub FLX_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            ' Columns styled with _BCKCOLOR are locked by cancelling the edit.
            If .Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then e.Cancel = True
        End With
    End Sub

    ''' <summary>
    ''' Moves the grid cursor to the next editable cell on the same row, recursing past hidden or
    ''' locked columns.
    ''' </summary>
    Private Function MoveToNextCol(ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        Dim mValue As Integer
        Try
            With FLX
                For Col As Integer = mccol + 1 To .Cols.Count - 1
                    ' Reaching the last column ends the row. The last data row sends focus to the
                    ' grey discount field; any other row wraps to the fold column of the next row.
                    ' If mccol is already the last column, the loop does not run and the cursor
                    ' stays put.
                    If Col = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            TXT_GRY_DIS.Focus()
                            TXT_GRY_DIS.SelectAll()
                            Exit For
                        Else
                            .Col = _fcol.fold
                            .Row = mcrow + 1
                        End If
                    Else
                        If Not .Cols(Col).Visible Then
                            mValue = MoveToNextCol(mcrow, Col)
                        Else
                            Dim Cr As CellRange = .GetCellRange(mcrow, Col)
                            If Not Cr.StyleDisplay.BackColor = _BCKCOLOR Then
                                .Col = Col
                                .Row = mcrow
                                Exit For
                            Else
                                mValue = MoveToNextCol(mcrow, Col)
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
        Return mValue
    End Function


    Private Sub TXT_CUT_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_CUT.EditValueChanged
        ChangeCut()
    End Sub
    ''' <summary>
    ''' Copies a positive cut length into every row, then recalculates all rows. Zero or negative
    ''' input leaves the grid untouched.
    ''' </summary>
    Private Sub ChangeCut()
        Dim dCut As Double = Val(TXT_CUT.Text)

        Try
            If dCut <= 0 Then Exit Sub
            ' _fcol.cut is checked so that no write happens when the cut column index is zero.
            If _fcol.cut > 0 Then
                With FLX
                    For lRow = 1 To .Rows.Count - 1
                        ' Cells are written with three decimals here, but with two in LoadLotData.
                        .Item(lRow, _fcol.cut) = Val(dCut).ToString("0.000")
                    Next
                End With
                CalculateFinish(0)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ChangeCut]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' The shortage percent applies to every row, so all rows are recalculated.
    ''' </summary>
    Private Sub TXT_CUT_SHRT_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_CUT_SHRT.EditValueChanged
        CalculateFinish(0)
    End Sub

    Private Sub TXT_CUT_SHRT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_CUT_SHRT.KeyPress
        ' Enter jumps to the fold column of the first data row when one exists.
        If Asc(e.KeyChar) = Keys.Enter Then
            If FLX.Rows.Count > 1 Then
                FLX.Row = 1
                FLX.Col = _fcol.fold
            End If
            FLX.Focus()
        End If
    End Sub

    ''' <summary>
    ''' These inputs affect only the cost sheet, so the grid is not recalculated.
    ''' </summary>
    Private Sub TXT_GRY_DIS_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_GRY_RATE.EditValueChanged, TXT_CUT_CHRGS.EditValueChanged, TXT_GRY_DIS.EditValueChanged, TXT_PRO_DIS.EditValueChanged, TXT_INTEREST.EditValueChanged, TXT_SND_RATE.EditValueChanged, TXT_SND_PCS.EditValueChanged, TXT_CST_MARGIN.EditValueChanged, TXT_BOX.EditValueChanged, TXT_DHARA.EditValueChanged, TXT_PACKING.EditValueChanged
        CalculateCost()
    End Sub

    ''' <summary>
    ''' Accepts a row only if finished pieces are positive and (pcs + seconds + out-cut) × cut does
    ''' not exceed fold. For example, fold 100 with cut 2.5 allows at most 40 pieces in total.
    ''' </summary>
    Private Function ValidateRow(ByVal iRow As Integer) As Boolean
        Dim bValid As Boolean = False
        Dim lTotPcs As Integer = 0

        Try
            With FLX
                ' When seconds plus out-cut exceed the actual pieces, the derived pcs drops to
                ' zero or below and this branch rejects it.
                If Val(.GetDataDisplay(iRow, _fcol.pcs)) > 0 Then
                    lTotPcs = Val(.GetDataDisplay(iRow, _fcol.pcs)) + Val(.GetDataDisplay(iRow, _fcol.seconds)) + Val(.GetDataDisplay(iRow, _fcol.outcut))
                    If lTotPcs * Val(.GetDataDisplay(iRow, _fcol.cut)) > Val(.GetDataDisplay(iRow, _fcol.fold)) Then
                        XtraMessageBox.Show("Invalid pieces." & vbCrLf & "Finish + Second + Out Cut * Cut <= Fold !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' On rejection, pcs goes back to the computed actual pieces and seconds
                        ' and out-cut are cleared.
                        .Item(iRow, _fcol.pcs) = .GetDataDisplay(iRow, _fcol.actulpcs)
                        .Item(iRow, _fcol.seconds) = 0
                        .Item(iRow, _fcol.outcut) = 0
                    Else
                        bValid = True
                    End If
                Else
                    XtraMessageBox.Show("Invalid pieces." & vbCrLf & "Finish pieces >=0 !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Item(iRow, _fcol.pcs) = .GetDataDisplay(iRow, _fcol.actulpcs)
                    .Item(iRow, _fcol.seconds) = 0
                    .Item(iRow, _fcol.outcut) = 0
                End If
                ' A rejected row is recalculated so the derived columns and totals match the reset
                ' values.
                If Not bValid Then CalculateFinish(iRow)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        Return bValid
    End Function

    ''' <summary>
    ''' Prints the voucher whose id is held in TXT_VHNO.Tag.
    ''' </summary>
    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click
        PrintCall(Val(TXT_VHNO.Tag))
    End Sub
#End Region

End Class
