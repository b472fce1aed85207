' Drives a purchase entry grid and its totals. Typing in the first description column opens a
' product lister filtered by the chosen supplier, and SetData copies the picked product into the
' row by matching column names. RemoveSelectedRows deletes rows, then re-runs each row's formulas
' and the net amount, or blanks the totals grid when no data rows are left. CalculateNETAmount
' starts from the gross in flxTotal and walks FLXADDLESS to add or subtract each charge. It keeps
' a second "actual" total that leaves out charges both posted in accounts and calculated with the
' bill.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Classes
Imports GARRETRA.Agency.Lister

Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Flex Key Events"
    Private Sub flxEntry_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles flxEntry.KeyPress
        Dim Active_Element As String
        Try

            With flxEntry

                Select Case .Col

                    '-----Description 1
                    Case .Cols("desc1").Index
                        ' No lister opens until a supplier is chosen; its id is kept in the Tag,
                        ' and Val of an empty Tag gives 0.
                        If Val(TXT_SUPPLIER.Tag) = 0 Then Exit Sub
                        ' The key is upper-cased before Asc, so a lowercase "a" (97) becomes 65
                        ' and falls in Keys.A to Keys.Z, while digits 48-57 match Keys.D0 to
                        ' Keys.D9; Escape (27) does nothing.
                        Select Case Asc(e.KeyChar.ToString.ToUpper)
                            Case Keys.Escape '--Quit

                            ' Space or Enter opens the lister seeded with the current cell text,
                            ' whereas a letter or digit below seeds it with the typed character.
                            Case Keys.Space, Keys.Enter
                                e.Handled = True
                                '-----Call Product Lister
                                Dim _DlgProd As New xtraProLister(_CONN, _PARTYWISE_ITEMS)
                                Dim _DrMaster As DataTable = _DlgProd.xShow(MdiParent, .GetDataDisplay(.Row, .Col), _COMPANYID, Val(TXT_SUPPLIER.Tag), Val(LAYOUT_ITM_SUPP.Tag), RateType.Purchase_Rate, "0")
                                ' After a pick, the cells are filled, the cursor moves to the next
                                ' column and an Enter keystroke is queued for the focused control.
                                If Not IsNothing(_DrMaster) Then SetData(.Row, .Col, _DrMaster) : .Col = MoveToNextCol(flxEntry, .Row, .Col) : SendKeys.Send("{ENTER}")
                                ' The lister is disposed whether or not a row came back.
                                _DlgProd.Dispose()

                            Case Keys.A To Keys.Z, Keys.NumPad0 To Keys.NumPad9, Keys.D0 To Keys.D9
                                e.Handled = True
                                '-----Call Product Lister
                                Dim _DlgProd As New xtraProLister(_CONN, _PARTYWISE_ITEMS)
                                Dim _DrMaster As DataTable = _DlgProd.xShow(MdiParent, e.KeyChar, _COMPANYID, Val(TXT_SUPPLIER.Tag), Val(LAYOUT_ITM_SUPP.Tag), RateType.Purchase_Rate, "0")
                                If Not IsNothing(_DrMaster) Then SetData(.Row, .Col, _DrMaster) : .Col = MoveToNextCol(flxEntry, .Row, .Col) : SendKeys.Send("{ENTER}")
                                _DlgProd.Dispose()
                        End Select

                        '---Any other cell apart from item selection
                    Case Else


                End Select

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[Activate Lister]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
End Class
#Region "Grid Functions"

Partial Public Class xtraPurchdetails
    ''' <summary>
    ''' Copies only the first row of dTBle into grid row mrow. PER gets its first letter upper-cased
    ''' and only when empty, for example "kgs" becomes "K". PCS and QTY are never touched. RATE and
    ''' ACITEMRATE are written only when the cell is 0, so a typed rate survives a re-pick, and
    ''' DESC2 only when blank. Every other matching column is overwritten.
    ''' </summary>
    Private Sub SetData(ByVal mrow As Integer, ByVal mcol As Integer, ByVal dTBle As DataTable)
        Try
            With flxEntry
                For Each dCol As DataColumn In dTBle.Columns '--Loop Thru all Records

                    ' Result columns with no grid column of the same name are skipped.
                    If IsColumnExisted(dCol.ColumnName) = True Then
                        Select Case dCol.ColumnName.ToUpper
                            Case "PER"

                                If .GetDataDisplay(mrow, dCol.ColumnName).Trim.Length = 0 Then .Item(mrow, dCol.ColumnName) = Mid(dTBle.Rows(0)(dCol.ColumnName), 1, 1).ToUpper

                            Case "PCS", "QTY"
                            Case "RATE", "ACITEMRATE"
                                If Val(.GetDataDisplay(mrow, dCol.ColumnName)) = 0 Then .Item(mrow, dCol.ColumnName) = dTBle.Rows(0)(dCol.ColumnName)
                            Case "DESC2"
                                If .GetDataDisplay(mrow, dCol.ColumnName).Trim.Length = 0 Then .Item(mrow, dCol.ColumnName) = dTBle.Rows(0)(dCol.ColumnName)
                            Case Else
                                .Item(mrow, dCol.ColumnName) = dTBle.Rows(0)(dCol.ColumnName)
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' mrRow 0 (the header row index) means ask first and remove every selected row; any other
    ''' value removes that row without asking.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            ' With only the header row left there is nothing to remove, but the Finally block
            ' still runs the recalculation.
            If flx.Rows.Count <= 1 Then Exit Sub
            If mrRow = 0 Then
                If XtraMessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm Remove", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Cursor = Cursors.WaitCursor
                    With flx
                        ' Redraw is switched off so the grid does not repaint after each removal.
                        .Redraw = False
                        For Each r As C1.Win.C1FlexGrid.Row In .Rows.Selected
                            .Rows.Remove(r.Index)
                        Next
                        .Redraw = True
                    End With
                End If
            Else
                With flx
                    .Rows.Remove(mrRow)
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show("RemoveSelectedRows" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' Runs whether the user confirmed, cancelled or an error occurred, so serial numbers
            ' and totals always match the rows still on screen.
            SetGrdSrNos(flx)
            Cursor = Cursors.Default

            If flxEntry.Rows.Count > 1 Then
                ' Each remaining data row has its formulas re-evaluated, and the net amount is
                ' recalculated from the refreshed totals.
                For ir As Integer = 1 To flxEntry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(ir)
                    CalculateNETAmount(True)
                Next
            Else
                For ic As Integer = 0 To flxTotal.Cols.Count - 1
                    flxTotal.Item(0, ic) = ""
                Next
                ' With no rows left, the totals row is blanked, and Output and Remarks get a
                ' single space instead.
                flxTotal.Item(0, flxALCols.OutPut) = " "
                flxTotal.Item(0, flxALCols.Remarks) = " "

                '---For Merging of Cells
                flxTotal.AllowMerging = AllowMergingEnum.Free
                flxTotal.Rows(0).AllowMerging = True


                '---Set Net Amount to 0
                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                TXT_NET_AMT.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)
            End If
        End Try
    End Sub

    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        ' Both form totals are reset up front, so an early exit or an error leaves them at 0 and
        ' the function returns False.
        CalculateNETAmount = False
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try

            '--Now Calculate NET Amount
            Cursor = Cursors.WaitCursor
            ' A missing gross in the totals row stops the calculation, and the net textbox keeps
            ' its previous text.
            If IsNothing(flxTotal.Item(0, "Amount")) = True Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            Dim NET_AMT As Double = Val(flxTotal.Item(0, "Amount"))
            Dim ACTUAL_NET_AMT As Double = NET_AMT
            With FLXADDLESS


                '--Starting NET AMOUNT
                For ir As Integer = 1 To .Rows.Count - 1

                    ' Add/less rows with no TransID greater than 0 are ignored.
                    If Val(.Item(ir, flxALCols.TransID)) > 0 Then

                        ' Each row's ALAmount is recomputed before it is read.
                        CalculateAddLessValue(ir)

                        ' The listed behaviours, such as taxes, add to the total and "LESS"
                        ' subtracts; any other behaviour is skipped.
                        Select Case .Item(ir, flxALCols.Behavior).ToString.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                                NET_AMT += Val(.Item(ir, flxALCols.ALAmount))

                                ' A charge that is both posted in accounts and calculated with the
                                ' bill changes only NET_AMT and is kept out of the actual total.
                                If .GetCellCheck(ir, flxALCols.PostInAC) = 1 And .Item(ir, flxALCols.CalWithBill) = "1" Then
                                Else
                                    ACTUAL_NET_AMT += Val(.Item(ir, flxALCols.ALAmount))
                                End If

                            Case "LESS"
                                NET_AMT -= Val(.Item(ir, flxALCols.ALAmount))

                                If .GetCellCheck(ir, flxALCols.PostInAC) = 1 And .Item(ir, flxALCols.CalWithBill) = "1" Then
                                Else
                                    ACTUAL_NET_AMT -= Val(.Item(ir, flxALCols.ALAmount))
                                End If

                        End Select
                    End If
                Next
                If ROUNDOFF_NET_AMT Then
                    ' Rounds to a whole number. For example, NET 1234.56 with ACTUAL 1200.56 gives
                    ' 1235, a difference of 0.44 and an actual total of 1201.00, so both totals
                    ' carry the same adjustment.
                    Dim ROUNDOFF_AMT As Double = Val(NET_AMT.ToString("0"))
                    Dim DIFFERENCE As Double = ROUNDOFF_AMT - NET_AMT
                    TXT_NET_AMT.Text = ROUNDOFF_AMT.ToString(COMPANY_DESIMALS_FORMAT)
                    ACTUAL_NET_AMT = Val((ACTUAL_NET_AMT + DIFFERENCE).ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = ROUNDOFF_AMT
                    ACTUAL_NET_AMOUNT = ACTUAL_NET_AMT
                Else
                    TXT_NET_AMT.Text = NET_AMT.ToString(COMPANY_DESIMALS_FORMAT)
                    ' Without round-off, both totals are cut to the company's decimal format
                    ' before they are stored.
                    ACTUAL_NET_AMT = Val(ACTUAL_NET_AMT.ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = Val(NET_AMT.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = ACTUAL_NET_AMT
                End If
                '---
                CalculateNETAmount = True
            End With
        Catch ex As Exception
            ' On any error the function returns False, and the totals keep whatever values were
            ' set before the failure.
            CalculateNETAmount = False
            XtraMessageBox.Show("[CalculateNETAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The wait cursor is restored on every path, including the early exit for a missing
            ' gross.
            Cursor = Cursors.Default
        End Try

    End Function

End Class
#End Region
