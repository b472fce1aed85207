' Builds a two-sided balance sheet in the flx_BS grid from a table of account balances: accounts
' with negative BAL go on the left under LIABILITIES and accounts with positive BAL go on the
' right under ASSETS. SetBalanceSheet walks the distinct group and schedule pairs twice. The first
' pass adds liability rows. The second pass goes back to the first liability row and fills the
' asset cells beside them, adding rows only once it runs past the last grid row. The Write*
' helpers format one side's headers, detail lines and subtotals, and chk_bssum hides detail lines
' so only group totals show. AddNewRow adds a signed-balance row to a source table shaped like the
' one SetBalanceSheet reads.
Imports GARRETRA.Common

Partial Public Class fnalizefrm
    Inherits System.Windows.Forms.Form

#Region "Balance Sheet"
    ''' <summary>
    ''' Returns True when the grid is filled and False after an exception, which is also shown in a
    ''' message box. pdTble must have GRP_NAME, SCHD, BAL, ACCOUNT, menutype and ID columns. BAL's
    ''' sign decides the side, and zero balances appear on neither side.
    ''' </summary>
    Private Function SetBalanceSheet(ByVal pdTble As DataTable) As Boolean
        Dim pReturn As Boolean = False, H_Row As Integer = 0
        Dim dr(), cr() As DataRow
        Dim i As Integer = 0, total_amt As Double
        Dim dTble As New DataTable
        ' Index of the first liability body row. The asset pass restarts from this row, then
        ' reuses the variable as a "first asset group placed" flag.
        Dim pHead As Integer = 0
        Dim grp_cnt As Integer = 0
        Try
            pbar.Value = 0
            lbl_pro_msg.Text = "Loading Balance Sheet..."
            Application.DoEvents()
            SetComapnyHead(flx_BS, H_Row)
            ' Distinct GRP_NAME and SCHD pairs, in first-seen order. Both passes iterate these
            ' pairs, so each group's position follows the source order.
            dTble = pdTble.DefaultView.ToTable(True, "GRP_NAME", "SCHD")
            ' Doubled because the progress bar is advanced once per pair in each of the two
            ' passes. For example, 15 pairs give a maximum of 30.
            pbar.Maximum = dTble.Rows.Count() * 2
            Dim end_amt_1 As Double = 0, end_amt_2 As Double = 0
            With flx_BS
                .Rows.Count = .Rows.Count
                .Item(H_Row, grdcols.particular1) = "LIABILITIES"
                .Item(H_Row, grdcols.particular2) = "ASSETS"
                .Item(H_Row, grdcols.amount1) = "AMOUNT"
                .Item(H_Row, grdcols.amount2) = "AMOUNT"
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(70, Byte), Integer))
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.ForeColor = Color.White
                For Each dr1 As DataRow In dTble.Rows
                    total_amt = 0
                    ' Single quotes are doubled to escape them in the filter expression.
                    ' ISNULL(SCHD,'') lets a null schedule match the empty string that ToString
                    ' gives for DBNull. Detail lines come out sorted by schedule, then account.
                    dr = pdTble.Select("GRP_NAME='" & dr1("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & dr1("SCHD").ToString.Replace("'", "''") & "' AND BAL<0", "SCHD,ACCOUNT")
                    If dr.Length > 0 Then
                        H_Row = .Rows.Add().Index
                        ' Only the first group that has liability rows sets this, so pHead marks
                        ' where the asset pass starts.
                        If pHead = 0 Then pHead = H_Row
                        ' Schedules BA and AA (any case) get no header and no subtotal on the
                        ' liability side. Their accounts are listed directly, starting on the row
                        ' just added.
                        If dr1("SCHD").ToString.ToUpper <> "BA" And dr1("SCHD").ToString.ToUpper <> "AA" Then

                            grp_cnt += 1
                            WriteDrGroupHeader(flx_BS, H_Row, dr1("GRP_NAME").ToString, dr1("SCHD"))
                            For iRow As Integer = 0 To dr.Length - 1
                                ' In summary mode no detail rows are added, but every balance is
                                ' still summed into the group subtotal.
                                If chk_bssum.Checked = False Then
                                    H_Row = .Rows.Add().Index
                                    WriteDrSide(flx_BS, H_Row, dr(iRow), True)
                                End If
                                ' Absolute values are summed because liabilities carry negative
                                ' BAL. For example, -500 and -250 give a subtotal of 750.
                                total_amt = total_amt + Math.Abs(Val(dr(iRow)("BAL")))
                            Next
                            end_amt_1 = end_amt_1 + total_amt
                            H_Row = .Rows.Add().Index
                            WriteDrSubTotal(flx_BS, H_Row, total_amt)
                        Else
                            For iRow As Integer = 0 To dr.Length - 1
                                ' The first account reuses the row added for the group, so no
                                ' blank row precedes it.
                                If iRow > 0 Then H_Row = .Rows.Add().Index
                                WriteDrSide(flx_BS, H_Row, dr(iRow), True)
                                total_amt = total_amt + Math.Abs(Val(dr(iRow)("BAL")))
                            Next
                            end_amt_1 = end_amt_1 + total_amt
                        End If
                    End If
                    pbar.Value = pbar.Value + 1
                    lbl_pro_msg.Text = "Loading Liability Groups " + dr1("GRP_NAME").ToString
                    Application.DoEvents()
                Next
                ' Rewinds to the first liability row so assets sit in the right-hand columns of
                ' the rows already created, side by side with liabilities.
                H_Row = pHead
                pHead = 0
                grp_cnt = 0
                For Each dr1 As DataRow In dTble.Rows

                    total_amt = 0
                    cr = pdTble.Select("GRP_NAME='" & dr1("GRP_NAME").ToString.Replace("'", "''") & "' AND ISNULL(SCHD,'')='" & dr1("SCHD").ToString.Replace("'", "''") & "' AND BAL>0", "SCHD,ACCOUNT")
                    If cr.Length > 0 Then


                        ' The first asset group is written on the starting row itself. Each later
                        ' group first steps to the next row, and a new grid row is added only if
                        ' the current row is the last one.
                        If pHead = 1 Then
                            If H_Row = .Rows.Count - 1 Then
                                H_Row = .Rows.Add().Index
                            Else
                                H_Row += 1
                            End If
                        Else
                            pHead = 1
                        End If

                        If dr1("SCHD").ToString.ToUpper <> "BA" And dr1("SCHD").ToString.ToUpper <> "AA" Then
                            grp_cnt += 1
                            WriteCrGroupHeader(flx_BS, H_Row, dr1("GRP_NAME").ToString, dr1("SCHD"))
                            For iRow As Integer = 0 To cr.Length - 1
                                If chk_bssum.Checked = False Then
                                    If H_Row = .Rows.Count - 1 Then
                                        H_Row = .Rows.Add().Index
                                    Else
                                        H_Row += 1
                                    End If
                                    WriteCrSide(flx_BS, H_Row, cr(iRow), True)
                                End If
                                total_amt = total_amt + Math.Abs(Val(cr(iRow)("BAL")))
                            Next
                            end_amt_2 = end_amt_2 + total_amt
                            ' The subtotal row follows the last detail row, or follows the header
                            ' row directly when details are hidden.
                            If H_Row = .Rows.Count - 1 Then
                                H_Row = .Rows.Add().Index
                            Else
                                H_Row += 1
                            End If
                            WriteCrSubTotal(flx_BS, H_Row, total_amt)
                        ElseIf dr1("SCHD").ToString.ToUpper = "BA" Then
                            grp_cnt += 1
                            WriteCrGroupHeader(flx_BS, H_Row, dr1("GRP_NAME").ToString, dr1("SCHD"))
                            For iRow As Integer = 0 To cr.Length - 1

                                If H_Row = .Rows.Count - 1 Then
                                    H_Row = .Rows.Add().Index
                                Else
                                    H_Row += 1
                                End If

                                WriteCrSide(flx_BS, H_Row, cr(iRow), True)
                                total_amt = total_amt + Math.Abs(Val(cr(iRow)("BAL")))
                            Next
                            end_amt_2 = end_amt_2 + total_amt
                        Else
                            ' Remaining case, schedule AA. Every account is written to row H_Row
                            ' without advancing it, while every balance is still added to the
                            ' asset total.
                            For iRow As Integer = 0 To cr.Length - 1


                                WriteCrSide(flx_BS, H_Row, cr(iRow), True)
                                total_amt = total_amt + Math.Abs(Val(cr(iRow)("BAL")))
                            Next
                            end_amt_2 = end_amt_2 + total_amt
                        End If
                    End If
                    pbar.Value = pbar.Value + 1
                    lbl_pro_msg.Text = "Loading Assets Groups " + dr1("GRP_NAME").ToString
                    Application.DoEvents()
                Next

                ' A new row always holds the grand totals, below everything both passes wrote.
                H_Row = .Rows.Add().Index
                .Item(H_Row, grdcols.particular1) = "Total"
                .Item(H_Row, grdcols.particular2) = "Total"
                .Item(H_Row, grdcols.amount1) = end_amt_1.ToString(COMPANY_DESIMALS_FORMAT)
                .Item(H_Row, grdcols.amount2) = end_amt_2.ToString(COMPANY_DESIMALS_FORMAT)
                ' Compares the formatted display strings rather than the raw doubles, so the check
                ' uses values rounded to COMPANY_DESIMALS_FORMAT. Tiny floating-point differences
                ' that round to the same text do not raise the warning.
                If Val(.GetDataDisplay(H_Row, grdcols.amount1)) <> Val(.GetDataDisplay(H_Row, grdcols.amount2)) Then
                    lbl_errmsg.Text = "Difference in your Balance Sheet. Check your Trial Balance."
                    lbl_errmsg.Visible = True
                Else
                    lbl_errmsg.Visible = False
                End If
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(70, Byte), Integer))
                .GetCellRange(H_Row, 0, H_Row, .Cols.Count() - 1).StyleNew.ForeColor = Color.White
            End With
            pReturn = True
        Catch ex As Exception
            pReturn = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetBalanceSheet", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Releases only the distinct-pair table. The caller's pdTble is left untouched.
            dTble.Dispose()
        End Try
        Return pReturn
    End Function

    ''' <summary>
    ''' Writes the group title into the left-side columns of an existing row. pRow is not changed
    ''' here. Detail mode prefixes the schedule code, and summary mode shows only the upper-cased
    ''' group name.
    ''' </summary>
    Private Sub WriteDrGroupHeader(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pGroupName As String, ByVal pSchedule As String)
        Try
            With pFlx
                If chk_bssum.Checked = False Then
                    .Item(pRow, grdcols.particular1) = "Schedule " & pSchedule & " : " & pGroupName.ToUpper
                Else
                    .Item(pRow, grdcols.particular1) = pGroupName.ToUpper
                End If
                ' A single space is written so the amount cell is non-empty and takes the header
                ' styling across the whole range.
                .Item(pRow, grdcols.amount1) = " "
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.BackColor = Color.DarkGray
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.ForeColor = Color.Black
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteDrGroupHeader", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of WriteDrGroupHeader for the right-side (asset) columns.
    ''' </summary>
    Private Sub WriteCrGroupHeader(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pGroupName As String, ByVal pSchedule As String)
        Try
            With pFlx
                If chk_bssum.Checked = False Then
                    .Item(pRow, grdcols.particular2) = "Schedule " & pSchedule & " : " & pGroupName.ToUpper
                Else
                    .Item(pRow, grdcols.particular2) = pGroupName.ToUpper
                End If
                .Item(pRow, grdcols.amount2) = " "
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.BackColor = Color.DarkGray
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.ForeColor = Color.Black
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteCrGroupHeader", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' pRow must be the row after the group's last written row, because a border is applied from
    ''' pRow - 1. A value of 0 would give a range starting at -1.
    ''' </summary>
    Private Sub WriteDrSubTotal(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pDrTotalAmt As Double)
        Try
            With pFlx

                .Item(pRow, grdcols.particular1) = "Sub Total"
                .Item(pRow, grdcols.amount1) = Math.Abs(pDrTotalAmt).ToString(COMPANY_DESIMALS_FORMAT)
                ' Spans the previous row and the subtotal row in the amount column, setting a
                ' horizontal border that separates the subtotal from the figures above it.
                .GetCellRange(pRow - 1, grdcols.amount1, pRow, grdcols.amount1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal

                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(70, Byte), Integer))
                .GetCellRange(pRow, grdcols.particular1, pRow, grdcols.amount1).StyleNew.ForeColor = Color.White
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteDrSubTotal", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of WriteDrSubTotal for the asset columns. The same pRow - 1 border range is used, so
    ''' pRow must be at least 1.
    ''' </summary>
    Private Sub WriteCrSubTotal(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByRef pRow As Integer, ByVal pCrTotalAmt As Double)
        Try
            With pFlx

                .Item(pRow, grdcols.particular2) = "Sub Total"
                .Item(pRow, grdcols.amount2) = Math.Abs(pCrTotalAmt).ToString(COMPANY_DESIMALS_FORMAT)
                .GetCellRange(pRow - 1, grdcols.amount2, pRow, grdcols.amount2).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(70, Byte), Integer))
                .GetCellRange(pRow, grdcols.particular2, pRow, grdcols.amount2).StyleNew.ForeColor = Color.White

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteCrSubTotal", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Fills one account line on the left side. The amount is always shown as an absolute value.
    ''' When IsBS is True, which is how SetBalanceSheet calls it, the account ID goes into the
    ''' crpartyid column; otherwise it goes into drpartyid.
    ''' </summary>
    Private Sub WriteDrSide(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pRow As Integer, ByVal pdRow As DataRow, Optional ByVal IsBS As Boolean = False)
        Try
            With pFlx
                .Item(pRow, grdcols.particular1) = pdRow.Item("ACCOUNT")
                .Item(pRow, grdcols.menu_type1) = pdRow.Item("menutype")
                If IsBS = False Then
                    .Item(pRow, grdcols.amount1) = Math.Abs(Val(pdRow.Item("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.drpartyid) = Val(pdRow.Item("ID"))
                Else
                    .Item(pRow, grdcols.amount1) = Math.Abs(Val(pdRow.Item("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.crpartyid) = Val(pdRow.Item("ID"))
                End If
                ' Tags the row as a detail line, apart from header, subtotal and total rows, which
                ' never set this column.
                .Item(pRow, grdcols.type) = "BODY"
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteDrSide", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Right-side counterpart of WriteDrSide. With IsBS True, the asset account's ID goes into
    ''' drpartyid; otherwise it goes into crpartyid.
    ''' </summary>
    Private Sub WriteCrSide(ByVal pFlx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pRow As Integer, ByVal pdRow As DataRow, Optional ByVal IsBS As Boolean = False)
        Try
            With pFlx
                .Item(pRow, grdcols.particular2) = pdRow.Item("ACCOUNT")
                .Item(pRow, grdcols.menu_type2) = pdRow.Item("menutype")
                If IsBS = False Then
                    .Item(pRow, grdcols.amount2) = Math.Abs(Val(pdRow.Item("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.crpartyid) = Val(pdRow.Item("ID"))
                Else
                    .Item(pRow, grdcols.amount2) = Math.Abs(Val(pdRow.Item("BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                    .Item(pRow, grdcols.drpartyid) = Val(pdRow.Item("ID"))
                End If

                .Item(pRow, grdcols.type) = "BODY"
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - WriteCrSide", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a row for a table shaped like the balance-sheet source and adds it. The table must
    ''' already have the ID, ACCOUNT, DR_AMT, CR_AMT, BAL, GRP_NAME, GRP_ID, SCHD and sort_ac
    ''' columns, otherwise the assignment throws and False is returned.
    ''' </summary>
    Private Function AddNewRow(ByVal dTble As DataTable, ByVal pID As Integer, ByVal pACCOUNT As String, ByVal pDR_AMT As Double, ByVal pCR_AMT As Double, ByVal pBAL As Double, ByVal pGRP_NAME As String, ByVal pGRP_ID As Integer, ByVal pSchedule As String, ByVal pSortAccount As String, Optional ByVal pInsert As Integer = -1) As Boolean
        Dim pReturn As Boolean = False
        Dim dRow As DataRow
        Try
            dRow = dTble.NewRow()
            dRow("ID") = pID
            dRow("ACCOUNT") = pACCOUNT
            ' Debit and credit amounts are stored as absolute values. BAL keeps its sign because
            ' SetBalanceSheet uses the sign to choose liabilities (negative) or assets (positive).
            dRow("DR_AMT") = Math.Abs(pDR_AMT)
            dRow("CR_AMT") = Math.Abs(pCR_AMT)
            dRow("BAL") = pBAL
            dRow("GRP_NAME") = pGRP_NAME
            dRow("GRP_ID") = pGRP_ID
            dRow("SCHD") = pSchedule
            dRow("sort_ac") = pSortAccount
            ' Any negative pInsert, including the default -1, appends the row. Zero or more
            ' inserts the row at that position, shifting the rows below it down.
            If pInsert < 0 Then
                dTble.Rows.Add(dRow)
            Else
                dTble.Rows.InsertAt(dRow, pInsert)
            End If

            pReturn = True
        Catch ex As Exception
            pReturn = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - AddNewRow", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dRow = Nothing
        End Try
        Return pReturn
    End Function
#End Region

End Class
