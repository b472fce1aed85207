' Builds sale rates in an MRP grid and carries the chosen rows into the purchase entry grid, then
' writes the purchase header row to the database. Editing a cell in flx_MRP sends that row, and
' sometimes every checked row, through CalculteSaleRate, which turns the purchase rate and the
' percentage and amount columns into an MRP and a sale rate rounded to a multiple of 5. An edit to
' the variation column first runs SetVeriations, which builds a stepped MRP ladder over the
' checked rows. Pressing Escape hides the generator and runs LoadToEntryGrd, which merges each
' checked row into flx_Entry by item, size and rate, then recomputes row formulas and the net
' amount. SaveInBillMaster takes the next transaction ID, passes the header fields to the
' Insert_Bill_Master stored procedure, and returns that ID, or 0 if anything fails.
Imports DevExpress.XtraEditors

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "VARIABLE DECLARATIONS"

#End Region

#Region "MRP CALCULATIONS"

    Private Sub flx_MRP_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_MRP.BeforeEdit
        ' Columns whose display back colour equals _BCKCOLOR are treated as read-only, so editing
        ' them is cancelled before the editor opens.
        If flx_MRP.Cols(e.Col).StyleDisplay.BackColor = _BCKCOLOR Then e.Cancel = True
    End Sub

    Private Sub flx_MRP_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_MRP.AfterEdit
        Dim mNxtCol As Integer = 0
        Try
            With Me.flx_MRP
                ' Ticking or unticking the sel checkbox recalculates that row and moves the cursor
                ' down to the next row's checkbox, which lets the user tick down the list quickly.
                If e.Col = mrpcol.sel Then

                    Call CalculteSaleRate(e.Row)

                    ' On the last row the cursor stays where it is instead of moving past the end
                    ' of the grid.
                    If e.Row <> .Rows.Count - 1 Then
                        .Row = e.Row + 1
                        .Col = mrpcol.sel
                    End If

                ElseIf e.Col = mrpcol.MRP Then
                    Call CalculteSaleRate(e.Row)
                    .Col = e.Col + 1

                ElseIf e.Col = mrpcol.VARIATION Then
                    ' The variation ladder is built before this row is recalculated, so the other
                    ' checked rows get their new MRP values from this row's MRP.
                    SetVeriations(e.Row)

                    Call CalculteSaleRate(e.Row)
                    ' A result of -3 is handled as the end of the editable columns on this row, so
                    ' the cursor wraps to the sel column of the next row.
                    mNxtCol = FindNextEditableCol(flx_MRP, e.Row, e.Col)
                    If mNxtCol = -3 Then
                        .Row = e.Row + 1
                        .Col = mrpcol.sel
                    Else
                        .Col = mNxtCol
                    End If

                ElseIf e.Col >= mrpcol.LES1P Or e.Col < (mrpcol.VARIATION - 2) Then
                    ' The value just typed acts as a default for every checked row that still has
                    ' 0 in this column. For example, with LES2P set to 10 on row 3 and rows 1 and
                    ' 5 checked, row 1 (holding 0) becomes 10 and row 5 (holding 5) keeps 5. All
                    ' checked rows are then recalculated. If the edited row itself is not checked,
                    ' it is not recalculated here.
                    Dim mRate As Double = Val(.GetDataDisplay(e.Row, e.Col))
                    Dim mRows As Integer = .Rows.Count - 1
                    For i As Integer = 1 To mRows
                        If .GetCellCheck(i, mrpcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            If Val(.Item(i, e.Col)) = 0.0 Then .Item(i, e.Col) = mRate
                            Call CalculteSaleRate(i)
                        End If
                    Next
                    mNxtCol = FindNextEditableCol(flx_MRP, e.Row, e.Col)
                    If mNxtCol = -3 Then
                        .Row = e.Row + 1
                        .Col = mrpcol.sel
                    Else
                        .Col = mNxtCol
                    End If
                Else
                    ' Any other column affects only its own row, so only that row is recalculated.
                    Call CalculteSaleRate(e.Row)
                    mNxtCol = FindNextEditableCol(flx_MRP, e.Row, e.Col)
                    If mNxtCol = -3 Then
                        .Row = e.Row + 1
                        .Col = mrpcol.sel
                    Else
                        .Col = mNxtCol
                    End If
                End If
                .Focus()
            End With
        Catch ex As Exception
            ' Errors are shown to the user with a bracketed tag and are not passed on, so the grid
            ' stays usable after a bad value.
            XtraMessageBox.Show("[MRP_AE]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an MRP ladder around mRow. Checked rows above it step down by the variation, and
    ''' checked rows below it step up. For example, row 4 with MRP 500 and variation 50, with rows
    ''' 2, 3, 5 and 6 checked, gives row 3 an MRP of 450, row 2 400, row 5 550 and row 6 600.
    ''' Unchecked rows are skipped without breaking the sequence, and every checked row gets the
    ''' same variation value.
    ''' </summary>
    Private Sub SetVeriations(ByVal mRow As Integer)
        Dim mVariation As Double = 0.0
        Dim mMRP As Double = 0.0
        Try
            With flx_MRP
                mVariation = Val(.GetDataDisplay(mRow, mrpcol.VARIATION))
                mMRP = Val(.GetDataDisplay(mRow, mrpcol.MRP))
                For i As Integer = mRow To 1 Step -1
                    If .GetCellCheck(i, mrpcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        If i <> mRow Then
                            .Item(i, mrpcol.VARIATION) = mVariation
                            mMRP = mMRP - mVariation
                            .Item(i, mrpcol.MRP) = mMRP
                        Else
                            ' When the loop reaches the edited row, its own MRP is used as the
                            ' base for the rows above it.
                            mMRP = Val(.GetDataDisplay(i, mrpcol.MRP))
                        End If
                        CalculteSaleRate(i)
                    End If
                Next
                ' The upward pass has used up mMRP, so the base is read again before the downward
                ' pass. A checked mRow is recalculated in both passes.
                mMRP = Val(.GetDataDisplay(mRow, mrpcol.MRP))
                For i As Integer = mRow To .Rows.Count - 1
                    If .GetCellCheck(i, mrpcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        If i <> mRow Then
                            .Item(i, mrpcol.VARIATION) = mVariation
                            mMRP = mMRP + mVariation
                            .Item(i, mrpcol.MRP) = mMRP
                        Else
                            mMRP = Val(.GetDataDisplay(i, mrpcol.MRP))
                        End If
                        CalculteSaleRate(i)
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetVeriations]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Computes SRATE for one row. PRATE is reduced by LES1P percent, and the markup amount is
    ''' ADD1P percent of that result. The MRP is taken from the cell, or built from the rounded sum
    ''' when the cell is 0. LES2P, LES3P, ADD2P and ADD3P are percentages of that MRP, not
    ''' compounded. Next, ADD1 is added and LES1 is subtracted as plain amounts, and the total is
    ''' rounded to the nearest multiple of 5.
    ''' </summary>
    Private Sub CalculteSaleRate(ByVal mRow As Integer)
        Dim mYVal As Double = 0.0
        Dim mMRP As Double = 0.0
        Dim mGross As Double = 0.0
        Dim mLess1P As Double = 0.0
        Dim mAdd1P As Double = 0.0
        Dim mNetMrP As Double = 0.0
        Dim mLess2P As Double = 0.0
        Dim mLess3P As Double = 0.0
        Dim mAdd2P As Double = 0.0
        Dim mAdd3P As Double = 0.0
        Dim mMRP1 As Double = 0.0
        Dim mMRP2 As Double = 0.0
        Dim mVal As Double = 0.0
        Try
            With flx_MRP
                mGross = Val(.GetDataDisplay(mRow, mrpcol.PRATE))

                ' Each percentage amount is rounded to the company decimal format by going through
                ' a string before it is used.
                mLess1P = mGross - CDbl((mGross * Val(.GetDataDisplay(mRow, mrpcol.LES1P)) / 100).ToString(COMPANY_DESIMALS_FORMAT))
                mAdd1P = CDbl((mLess1P * Val(.GetDataDisplay(mRow, mrpcol.ADD1P)) / 100).ToString(COMPANY_DESIMALS_FORMAT))
                If (mAdd1P > 0) Then
                    ' Math.Round without digits rounds to the nearest whole number with ties to
                    ' even. Example: PRATE 100, LES1P 10 and ADD1P 50 give 90 + 45 = 135, which
                    ' becomes the MRP when the cell is empty.
                    mYVal = Math.Round(mLess1P) + Math.Round(mAdd1P)
                    If Val(.Item(mRow, mrpcol.MRP)) = 0 Then
                        .Item(mRow, mrpcol.MRP) = mYVal
                    Else
                        mYVal = Val(.Item(mRow, mrpcol.MRP))
                    End If
                Else
                    mYVal = Val(.Item(mRow, mrpcol.MRP))
                End If
                ' With no variation, the MRP cell is written back with the value chosen above.
                ' With a variation, the MRP set by SetVeriations is used as the base.
                If Val(.GetDataDisplay(mRow, mrpcol.VARIATION)) = 0 Then
                    .Item(mRow, mrpcol.MRP) = mYVal
                Else
                    mYVal = Val(.Item(mRow, mrpcol.MRP))
                End If
                ' The formatted strings are converted back to Double implicitly here. Continuing
                ' the example, LES2P 10 gives 135 - 13.5 = 121.5.
                mLess2P = mYVal - (mYVal * Val(.GetDataDisplay(mRow, mrpcol.LES2P)) / 100).ToString(COMPANY_DESIMALS_FORMAT)
                mLess3P = mLess2P - (mYVal * Val(.GetDataDisplay(mRow, mrpcol.LES3P)) / 100).ToString(COMPANY_DESIMALS_FORMAT)
                mAdd2P = mLess3P + (mYVal * Val(.GetDataDisplay(mRow, mrpcol.ADD2P)) / 100).ToString(COMPANY_DESIMALS_FORMAT)
                mAdd3P = mAdd2P + (mYVal * Val(.GetDataDisplay(mRow, mrpcol.ADD3P)) / 100).ToString(COMPANY_DESIMALS_FORMAT)
                mMRP1 = mAdd3P + Val(.GetDataDisplay(mRow, mrpcol.ADD1))
                mMRP2 = mMRP1 - Val(.GetDataDisplay(mRow, mrpcol.LES1))
                ' Rounds to a multiple of 5 with midpoints going up. 121.5 / 5 = 24.3 gives 120,
                ' and 122.5 / 5 = 24.5 gives 125.
                mVal = mMRP2 / 5
                mVal = Math.Round(mVal, 0, MidpointRounding.AwayFromZero)
                mVal = mVal * 5
                mNetMrP = mVal.ToString("0")
                .Item(mRow, mrpcol.SRATE) = mNetMrP
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculteSaleRate]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub flx_MRP_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_MRP.KeyDown
        ' Only a plain Escape with no Ctrl or Shift closes the generator. The rows are loaded
        ' before the entry grid's current row is moved, because LoadToEntryGrd places the first
        ' new item in the entry grid's current row.
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.Escape Then
            Call ShowMRPGenerator(False)
            Call LoadToEntryGrd()
            flx_Entry.Row = flx_Entry.Rows.Count - 1
            flx_Entry.Focus()
        End If
    End Sub
    ''' <summary>
    ''' For each checked MRP row, reuses the first entry row with the same item, size and rate. When
    ''' none matches, the first checked row goes into the entry grid's current row and later ones go
    ''' into appended rows. mYCount counts checked rows, not unmatched ones, so once an earlier
    ''' checked row has been counted, a later unmatched row is appended.
    ''' </summary>
    Private Sub LoadToEntryGrd()
        Dim mRow As Integer = 0
        Dim mYCount As Integer = 0
        Try
            With flx_MRP
                Dim mRows As Integer = .Rows.Count - 1
                For i As Integer = 1 To mRows
                    If .GetCellCheck(i, mrpcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        mYCount = mYCount + 1
                        ' When the entry grid has no SIZES column, the match ignores size and uses
                        ' only item and rate.
                        If SearchColumns("SIZES") Then mRow = GetExistedSizeRow(Val(.GetDataDisplay(i, mrpcol.ITEMID)), .GetDataDisplay(i, mrpcol.SIZE), Val(.GetDataDisplay(i, mrpcol.PRATE))) Else mRow = GetExistedSizeRow(.GetDataDisplay(i, mrpcol.ITEMID), 0, Val(.GetDataDisplay(i, mrpcol.PRATE)))
                        If mRow < 0 Then
                            If mYCount = 1 Then
                                mRow = flx_Entry.Row
                            Else
                                mRow = flx_Entry.Rows.Add.Index
                            End If
                        End If
                        ' Copies each MRP column by name, but only where SearchColumns accepts
                        ' that name. RATE is also stored in ACITEMRATE.
                        For xCol As Integer = 0 To .Cols.Count - 1
                            If SearchColumns(.Cols(xCol).Name) Then
                                Select Case .Cols(xCol).Name.ToUpper
                                    Case "RATE"
                                        flx_Entry.Item(mRow, "ACITEMRATE") = .GetDataDisplay(i, xCol)
                                        flx_Entry.Item(mRow, .Cols(xCol).Name) = .GetDataDisplay(i, xCol)
                                    Case Else
                                        flx_Entry.Item(mRow, .Cols(xCol).Name) = .GetDataDisplay(i, xCol)
                                End Select
                            End If
                        Next
                        If SearchColumns("SIZEDESC") Then flx_Entry.Item(mRow, "SIZEDESC") = GenerateSizeDesc(i)
                        ' Row formulas are evaluated for each filled row, and the net amount is
                        ' computed once after every row has been filled.
                        Call EvaluatateFormulaAndTotals(mRow)
                    End If
                Next
                Call CalculateNETAmount(True)
                ' Keeps a blank row at the bottom. A row is appended when the cursor is on the
                ' last row or the last row already holds an item code. Otherwise the existing
                ' blank last row gets the cursor, on the barcode or description column depending
                ' on BARCODE_ENTRY.
                If flx_Entry.Row = flx_Entry.Rows.Count - 1 Then
                    Call InsertNewRowAtLast(flx_Entry)
                ElseIf Val(flx_Entry.GetDataDisplay(flx_Entry.Rows.Count - 1, "ITEMCODE")) > 0.0 Then
                    Call InsertNewRowAtLast(flx_Entry)
                Else
                    flx_Entry.Row = flx_Entry.Rows.Count - 1
                    If BARCODE_ENTRY Then
                        flx_Entry.Col = FindColumn("itcode")
                    Else
                        flx_Entry.Col = FindColumn("Desc1")
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[MRP_AE]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the entry rows in order, starting after header row 0, and returns the first match or
    ''' -1. Sizes are compared ignoring case, while rates must be exactly equal as Doubles.
    ''' </summary>
    Private Function GetExistedSizeRow(ByVal pitemcode As Integer, ByVal pSize As String, ByVal pRate As Double) As Integer
        Dim pmRow As Integer = -1
        Try
            With flx_Entry
                If SearchColumns("SIZES") Then
                    For xstkrow As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(xstkrow, "itemcode")) = pitemcode And .GetDataDisplay(xstkrow, "SIZES").ToUpper = pSize.ToUpper And Val(.GetDataDisplay(xstkrow, "rate")) = pRate Then
                            pmRow = xstkrow
                            Exit For
                        End If
                    Next
                Else
                    For xstkrow As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(xstkrow, "itemcode")) = pitemcode And Val(.GetDataDisplay(xstkrow, "rate")) = pRate Then
                            pmRow = xstkrow
                            Exit For
                        End If
                    Next
                End If

            End With
        Catch ex As Exception
            pmRow = -1
            XtraMessageBox.Show("[GetExistedSizeRow]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return pmRow
    End Function

    ''' <summary>
    ''' Joins the display text of every MRP column from 1 onward with semicolons, so values S and
    ''' 100 give "S;100". Column 0 is not included.
    ''' </summary>
    Private Function GenerateSizeDesc(ByVal mrow As Integer) As String
        Dim mSize As String = ""
        Try
            With flx_MRP
                For xCol As Integer = 1 To .Cols.Count - 1
                    mSize = mSize & .GetDataDisplay(mrow, xCol) & ";"
                Next
            End With
            ' The separator is found only when at least one column was added, and then only the
            ' trailing one is removed.
            If mSize.Contains(";") Then
                mSize = Mid(mSize, 1, mSize.Length - 1)
            End If
        Catch ex As Exception
            mSize = ""
            XtraMessageBox.Show("[GenerateSizeDesc]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return mSize
    End Function
#End Region

#Region "SAVE PURCHASES"

    ''' <summary>
    ''' Keeps only the characters IsNumeric accepts from the bill number, so "INV-12/A" becomes
    ''' "012", which is 12. The leading "0" means text with no digits still parses as 0.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim mStr As String = "0"
        Dim mChr As Object
        Dim mString As String = txtBNO.Text
        Try
            For xLn As Integer = 1 To mString.Trim.Length
                ' Positions are counted over the trimmed text, so leading spaces do not shift the
                ' index.
                mChr = Mid(txtBNO.Text.Trim, xLn, 1)
                If IsNumeric(mChr) Then mStr = mStr & mChr.ToString
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetNumeralBillNo]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mChr = Nothing
        End Try
        Return Integer.Parse(mStr)
    End Function

    ''' <summary>
    ''' Reads the AMOUNT cell from row 0 of the totals grid, matching the name without regard to
    ''' case. It returns 0 when no such column exists.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        Dim xGamt As Double = 0.0
        For xCol As Integer = 0 To flx_ETotals.Cols.Count - 1
            If flx_ETotals.Cols(xCol).Name.ToUpper = "amount".ToUpper Then
                xGamt = Val(flx_ETotals.Item(0, xCol))
                Exit For
            End If
        Next
        Return xGamt
    End Function

    Private Function SaveInBillMaster() As Integer
        'Save in Bill Master
        Dim pTrnasID As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The transaction ID is fetched before the insert and is both sent to the procedure
            ' and returned to the caller.
            pTrnasID = _Services.GetMaxNo("billmaster", "TrnasID", "", _CONN)
            'Insert qry
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("Insert_Bill_Master", _CONN)
                ' The command timeout is set to the connection's timeout instead of the default.
                cmd.CommandTimeout = _CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", pTrnasID)
                cmd.Parameters.AddWithValue("pVoucherNo", Val(txtVHNO.Text))
                cmd.Parameters.AddWithValue("pCoID", _COMPANYID)
                cmd.Parameters.AddWithValue("pMenuType", _MENU_TYPE)
                cmd.Parameters.AddWithValue("pAcTrnasID", lueParty.EditValue)
                cmd.Parameters.AddWithValue("pGCODE", _Services.GetAccountPartyGroupID(lueParty.EditValue, _CONN))
                cmd.Parameters.AddWithValue("pmnuAcTransID", lueAccount.EditValue)
                ' The same bill number text is sent as both the bill and the challan number.
                cmd.Parameters.AddWithValue("pBill", txtBNO.Text)
                cmd.Parameters.AddWithValue("pChalln", txtBNO.Text)
                ' Dates are parsed from the text boxes and sent as yyyy/MM/dd. Text that does not
                ' parse as a date sends control to the Catch, and the function returns 0.
                cmd.Parameters.AddWithValue("pBillDate", Date.Parse(txtBDT.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pBrokerCode", Val(luAgent.EditValue))
                cmd.Parameters.AddWithValue("pTranportrCode", Val(cmbTransport.Tag))
                cmd.Parameters.AddWithValue("pHasteCode", 0)
                cmd.Parameters.AddWithValue("pLRNumber", txtLRNO.Text)
                cmd.Parameters.AddWithValue("pLRDate", Date.Parse(txtLRDt.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pCaseNo", "")
                cmd.Parameters.AddWithValue("pNoOfCases", "")
                cmd.Parameters.AddWithValue("pWeight", "")
                cmd.Parameters.AddWithValue("pFreight", "")
                cmd.Parameters.AddWithValue("pDhara", "")
                cmd.Parameters.AddWithValue("pPayDays", 0)
                ' Remarks are upper-cased and cut to 100 characters to keep them within the stored
                ' length.
                cmd.Parameters.AddWithValue("pRemarks", Mid(txtRemarks.Text.Trim().ToUpper, 1, 100).Trim)
                cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                cmd.Parameters.AddWithValue("pOrderNo", 0)
                ' The order, created, updated, due and check dates are all set to today's date.
                cmd.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pRecPayAmount", 0)
                cmd.Parameters.AddWithValue("pUserID", _USERID)
                cmd.Parameters.AddWithValue("pUpdatedUser", _USERID)
                cmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pSlipVoucher", 0)
                cmd.Parameters.AddWithValue("pUpd", "0")
                cmd.Parameters.AddWithValue("pEPTID", _EPTID)
                cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt)
                cmd.Parameters.AddWithValue("pDelivery", 0)
                cmd.Parameters.AddWithValue("pDestination", 0)
                cmd.Parameters.AddWithValue("pduedate", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo)
                cmd.Parameters.AddWithValue("pchecker", "")
                cmd.Parameters.AddWithValue("pchdt", Date.Parse(txtBDT.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pcheckdt", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pgodown", "")
                cmd.Parameters.AddWithValue("plotno", "")
                cmd.Parameters.AddWithValue("pterms", "")
                cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs)
                cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty)
                cmd.Parameters.AddWithValue("pEXCNG_AMT", 0)
                cmd.Parameters.AddWithValue("pEXCNG_RATE", 0)
                cmd.Parameters.AddWithValue("pTAX_TYPE", "")
                cmd.Parameters.AddWithValue("pINV_TYPE", "")
                cmd.Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            ' A return of 0 tells the caller that the header was not saved.
            pTrnasID = 0
            XtraMessageBox.Show("[SaveBillTransactions]" & ControlChars.CrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The Finally block restores the cursor whether the insert succeeds or fails.
            Me.Cursor = Cursors.Default
        End Try
        Return pTrnasID
    End Function

#End Region

End Class
