' Validates the sales entry and add/less grids, and recalculates one entry row. For that row,
' item-wise GST is applied and the fold quantity is derived. Each visible column is then refilled
' from the formula stored in its UserData or from the rate helpers, and the totals grid is
' re-summed column by column. EvaluatateFormulaAndTotals drives the row pass and calls
' CalculateFold and CalculateNetRate, while ValidateRow works on its own to gate actions on either
' grid. flx_Entry and flx_ETotals are addressed by the same column index, so the two grids must
' share one column layout.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports ExpressionEv
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region "Local Variables and FlexGrid Column Declarations"

#End Region

#Region "Local Variables"

#End Region

#Region "Controls"
#End Region

#Region "Validate Entry and Generic functionality"

    ''' <summary>
    ''' Returns True only when every data row from 1 down passes, because the loop stops at the
    ''' first failing row. A grid with only its header row, or one whose name matches neither case,
    ''' returns False. Names are compared upper-cased, so the match ignores case.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Dim retval As Boolean = False
        Try
            Dim mRow As Integer
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    With flx
                        'Do not complete here check for each entry control in the line instead
                        For mRow = 1 To .Rows.Count - 1
                            If .GetDataDisplay(mRow, "desc1").Trim.Length > 0 Then
                                ' With CO_ADD_NW_ITM_SALE_ENT set to "1", a row with a description
                                ' passes without an item code. Otherwise itemcode must be nonzero
                                ' by Val, so a blank or non-numeric code fails.
                                If APP_OPTIONS.CO_ADD_NW_ITM_SALE_ENT = "1" Then
                                    retval = True
                                Else
                                    If Val(.GetDataDisplay(mRow, "itemcode")) = 0 Then
                                        retval = False
                                        MessageBox.Show("Invalid data row", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Exit For
                                    Else
                                        retval = True
                                    End If
                                End If
                            Else
                                ' A row with an empty desc1 is not skipped: it ends the check as a
                                ' failure. The current row moves down one unless it is already the
                                ' last row, and focus moves to a column only outside barcode
                                ' entry.
                                retval = False
                                If .Rows.Count - 1 > .Row Then .Row += 1
                                If BARCODE_ENTRY = False Then FocusToColumn()
                                Exit For
                            End If
                        Next
                    End With
                Case "flx_AddLess".ToUpper
                    With flx
                        For mRow = 1 To .Rows.Count - 1
                            ' RateAmount and OnAmount must both be present and both strictly
                            ' positive. A null in either, or a zero or negative value, shows the
                            ' same message and returns False; for example, RateAmount 5 with
                            ' OnAmount 0 fails.
                            If IsDBNull(.Item(mRow, flxALCols.RateAmount)) Or IsDBNull(.Item(mRow, flxALCols.OnAmount)) Then
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbNewLine & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                retval = False
                                Exit For
                            Else
                                If Val(.Item(mRow, flxALCols.RateAmount)) > 0 And Val(.Item(mRow, flxALCols.OnAmount)) > 0 Then
                                    retval = True
                                Else
                                    MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbNewLine & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    retval = False
                                    Exit For
                                End If
                            End If
                        Next
                    End With
            End Select
        Catch ex As Exception
            ' After an exception, retval keeps whatever the last completed row set, so the result
            ' can still be True.
            Exceptions(ex.Message, "ValidateRow")
        End Try
        Return retval
    End Function

#End Region

#Region "Calculation Procedures and Functions"
    ''' <summary>
    ''' Recomputes row mRow of flx_Entry and then the totals. Each visible column's UserData is read
    ''' as a pipe-separated list: field 3 holds the formula, field 1 = "0" zeroes Amount when there
    ''' is no rate, and field 2 = "1" marks the column for totalling. UserData with fewer than four
    ''' fields throws on field 3, which ends the pass in the handler and leaves later columns
    ''' unrecomputed.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim strFormula() As String = Nothing
        Dim strBillDate As String = txtmsk_Date.Text
        ' itemcode is converted before the Try, so a cell that cannot become an Integer raises to
        ' the caller instead of reaching Exceptions.
        Dim v_itemcode As Integer = flx_Entry.Item(mRow, "itemcode")

        ' GST is applied first, so the tax rate cells hold current values before any column
        ' formula reads them.
        Try
            'Do GST calculation here
            _ComnFunc.GSTItemwiseManage(_ITEMWISE_GST, txtmsk_Date.Text, flx_Entry, mRow, _CompanyID, Val(txt_Account.Tag), conn, v_itemcode, cmb_invtype.Text, state_code)


            With flx_Entry
                ' The cursor is restored in Finally even when a column throws.
                Me.Cursor = Cursors.WaitCursor
                ' Runs before the column pass, so the qty written here reaches this row's formulas
                ' and the totals.
                CalculateFold(mRow)
                ' Columns are processed left to right, so a formula that reads a column to its
                ' right sees that cell's previous value. Hidden columns are neither computed nor
                ' totalled.
                For iCol As Integer = 1 To .Cols.Count - 1
                    If .Cols(iCol).Visible = True Then
                        strFormula = Nothing
                        If IsNothing(.Cols(iCol).UserData) = False Then
                            strFormula = .Cols(iCol).UserData.ToString.Split("|")
                            If strFormula(3).Trim.Length > 0 Then
                                ' A formula starting with IIF{ (in any case) goes to the
                                ' multi-decision evaluator. For Amount it runs only when Rate is
                                ' nonzero; with a zero rate, Amount is set to 0 only when field 1
                                ' is "0", and otherwise the existing amount stays.
                                If Mid(strFormula(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(iCol).Name.ToUpper = "Amount".ToUpper Then
                                        If Not Val(.Item(mRow, "Rate")) = 0 Then
                                            flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, strFormula(3)), .Cols(iCol).Format)
                                        Else
                                            If strFormula(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, strFormula(3)), .Cols(iCol).Format)
                                    End If

                                ' Plain Amount formulas re-run the item-wise GST step before
                                ' evaluating and need Rate strictly positive. A negative rate is
                                ' therefore handled like zero here, whereas the IIF{ branch
                                ' accepts any nonzero rate.
                                ElseIf .Cols(iCol).Name.ToUpper = "Amount".ToUpper Then
                                    'Do GST calculation here
                                    _ComnFunc.GSTItemwiseManage(_ITEMWISE_GST, txtmsk_Date.Text, flx_Entry, mRow, _CompanyID, Val(txt_Account.Tag), conn, v_itemcode, cmb_invtype.Text, state_code)

                                    If Val(.Item(mRow, "Rate")) > 0 Then
                                        flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, strFormula(3), "", 0, 0, False), .Cols(iCol).Format)
                                    Else
                                        If strFormula(1) = "0" Then
                                            .Item(mRow, "Amount") = 0
                                        End If
                                    End If

                                ' With _CALAADAT on and a prate column present, Rate is copied
                                ' from prate. Otherwise ComputeItemVATRate derives it from the
                                ' row, the bill date and the state code.
                                ElseIf .Cols(iCol).Name.ToUpper = "Rate".ToUpper Then
                                    If _CALAADAT = True Then
                                        If SearchColumns("prate") = True Then
                                            flx_Entry.Item(mRow, iCol) = Val(flx_Entry.GetDataDisplay(mRow, "prate"))
                                        Else
                                            flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, iCol, strBillDate, state_code), .Cols(iCol).Format)
                                        End If
                                    Else
                                        flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, iCol, strBillDate, state_code), .Cols(iCol).Format)
                                    End If
                                Else
                                    flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, strFormula(3), "", 0, 0, False), .Cols(iCol).Format)
                                End If
                            ' A RATE column whose formula field is empty, or which has no UserData
                            ' at all, still gets its rate computed.
                            ElseIf .Cols(iCol).Name.ToUpper = "RATE" Then
                                flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, iCol, strBillDate, state_code), .Cols(iCol).Format)
                            End If
                        ElseIf .Cols(iCol).Name.ToUpper = "RATE" Then
                            flx_Entry.Item(mRow, iCol) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, iCol, strBillDate, state_code), .Cols(iCol).Format)
                        ' NETRATE is computed only when the column has no UserData; a NETRATE
                        ' column with UserData but an empty formula keeps its value.
                        ElseIf .Cols(iCol).Name.ToUpper = "NETRATE" Then
                            flx_Entry.Item(mRow, iCol) = CalculateNetRate(mRow)
                        End If
                        ' Totals row 0 is rebuilt from zero over every row on each pass. Amount is
                        ' always summed over all rows; for example, amounts 100 and 250.5 give
                        ' 350.5, shown in the totals column's format.
                        If .Cols(iCol).Name.ToUpper = "AMOUNT" Then
                            flx_ETotals.Item(0, iCol) = 0.0
                            For iRow As Integer = 1 To .Rows.Count - 1
                                flx_ETotals.Item(0, iCol) = Format(Val(flx_ETotals.Item(0, iCol)) + Val(.Item(iRow, iCol)), flx_ETotals.Cols(iCol).Format)
                            Next
                        Else
                            ' Other columns are totalled only when field 2 is "1". If an RG column
                            ' exists, rows whose RG box is checked are left out. strFormula is
                            ' reset for each column, so a column without UserData lands in the
                            ' Else and its total is blanked.
                            If strFormula IsNot Nothing AndAlso strFormula(2) = "1" Then
                                flx_ETotals.Item(0, iCol) = 0.0
                                For iRow As Integer = 1 To .Rows.Count - 1
                                    If FindColumn("RG") >= 0 Then
                                        If .GetCellCheck(iRow, .Cols("RG").Index) = C1.Win.C1FlexGrid.CheckEnum.Unchecked Then
                                            flx_ETotals.Item(0, iCol) = Format(Val(flx_ETotals.Item(0, iCol)) + Val(.Item(iRow, iCol)), flx_ETotals.Cols(iCol).Format)
                                        End If
                                    Else
                                        flx_ETotals.Item(0, iCol) = Format(Val(flx_ETotals.Item(0, iCol)) + Val(.Item(iRow, iCol)), flx_ETotals.Cols(iCol).Format)
                                    End If
                                Next
                            Else
                                flx_ETotals.Item(0, iCol) = ""
                            End If
                        End If

                    End If
                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            strFormula = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Starts from the displayed rate and returns it unchanged unless a tax percentage applies.
    ''' When one does, net rate = rate × (100 + percentage) / 100, and both rate and percentage must
    ''' be positive. Example: rate 200 with 5 percent gives 210.
    ''' </summary>
    Private Function CalculateNetRate(ByVal iRow As Integer) As Double
        Dim Netrate As Double = 0, Rate As Double = 0, VatPercentage As Double = 0
        Dim _ACC_VALUE As Double = 0

        Try
            With flx_Entry
                Netrate = Val(.GetDataDisplay(iRow, "rate"))
                ' The bill date and the later cutoff literals are read with Date.Parse under the
                ' current culture. An unparsable bill date throws, and the plain rate is returned.
                If Date.Parse(txtmsk_Date.Text) < New Date(2017, 7, 1) Then
                    ' Before the cutoff date, only VATPERCENTAGE counts, and only when that column
                    ' exists.
                    If SearchColumns("VATPERCENTAGE") = True Then
                        Rate = Val(.GetDataDisplay(iRow, "rate"))
                        VatPercentage = Val(.GetDataDisplay(iRow, "VATPERCENTAGE"))
                        If Rate > 0 And VatPercentage > 0 Then
                            Netrate = Rate * (100 + VatPercentage) / 100
                        End If
                    End If
                Else
                    ' From the cutoff on, a grid with an ACC_VALUE column sums the IGST, CGST,
                    ' SGST and cess rates. Example: rate 100 with CGST 9 and SGST 9 gives 118.
                    If SearchColumns("ACC_VALUE") = True Then
                        Dim _TaxAmount As Double = 0

                        Rate = Val(.GetDataDisplay(iRow, "rate"))
                        ' For state_code 32, when the bill date lies between the two literal dates
                        ' with both ends inclusive, KFC_RATE is added to the sum too.
                        If state_code = 32 Then
                            If Date.Parse(txtmsk_Date.Text) >= Date.Parse("01/08/2019") And Date.Parse(txtmsk_Date.Text) <= Date.Parse("01/08/2021") Then
                                VatPercentage = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE")) + Val(.GetDataDisplay(iRow, "KFC_RATE"))
                            Else
                                VatPercentage = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE"))
                            End If
                        Else
                            VatPercentage = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE"))
                        End If

                        If Rate > 0 And VatPercentage > 0 Then
                            Netrate = Rate * (100 + VatPercentage) / 100
                        End If
                    Else
                        ' Without ACC_VALUE, VAT is added only when the row's RATEINCVAT box is
                        ' checked. The grid must then have a RATEINCVAT column; if it lacks one,
                        ' the lookup throws and the plain rate is returned.
                        If SearchColumns("VATPERCENTAGE") = True Then
                            If .GetCellCheck(iRow, .Cols("RATEINCVAT").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                Rate = Val(.GetDataDisplay(iRow, "rate"))
                                VatPercentage = Val(.GetDataDisplay(iRow, "VATPERCENTAGE"))
                                If Rate > 0 And VatPercentage > 0 Then
                                    Netrate = Rate * (100 + VatPercentage) / 100
                                End If
                            End If
                        End If

                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateNetRate")
        End Try
        Return Netrate
    End Function

    ''' <summary>
    ''' Works only when the fold option is 1, both FOLD and GQTY columns exist, and FOLD is
    ''' positive. FOLD is read as a percentage of GQTY: fold quantity = GQTY × (FOLD − 100) / 100,
    ''' and qty becomes GQTY plus that. Example: GQTY 200 with FOLD 105 gives 10 and qty 210, while
    ''' FOLD 95 gives −10 and qty 190.
    ''' </summary>
    Private Sub CalculateFold(ByVal mRow As Integer)

        Dim foldperce As Double = 0
        Dim foldQty As Double = 0
        Dim QtyBeforeFold As Double = 0

        Try
            If Val(APP_OPTIONS.CO_SALE_ENBL_FOLD) = 1 Then
                If SearchColumns("FOLD") And SearchColumns("GQTY") Then
                    ' A blank or zero FOLD leaves qty as already entered.
                    If Val(flx_Entry.GetDataDisplay(mRow, "FOLD")) > 0 Then
                        foldperce = Val(flx_Entry.GetDataDisplay(mRow, "FOLD")) - 100
                        QtyBeforeFold = Val(flx_Entry.GetDataDisplay(mRow, "GQTY"))
                        foldQty = (QtyBeforeFold * foldperce * 0.01)
                        ' FOLDLESS is written only if that column exists, but qty is always
                        ' written, so the grid needs a qty column.
                        If SearchColumns("FOLDLESS") Then
                            flx_Entry.Item(mRow, "FOLDLESS") = foldQty
                        End If
                        flx_Entry.Item(mRow, "qty") = QtyBeforeFold + foldQty
                    End If
                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "CalculateFold")
        End Try

    End Sub

#End Region

End Class
