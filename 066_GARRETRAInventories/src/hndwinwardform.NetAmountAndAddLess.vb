' Manages the add/less grid of an inward entry form: it fills lookup combos, fills an add/less row
' from the master table when a description is chosen, and works out the net amount.
' CalculateNETAmount starts from the gross amount in flx_ETotals, refreshes each used add/less row
' through CalculateAddLessValue, adds or subtracts each amount by its behavior, optionally rounds,
' and stores NET_AMOUNT, ACTUAL_NET_AMOUNT and an after-TDS label. DTBLE_ADDLESS is shared state:
' LoadAddLess fills it and SearchAddLessDescription looks rows up in it, so LoadAddLess must run
' first. Removing rows re-runs the per-row evaluation and net calculation, or clears the totals
' when no entry rows remain. Errors are passed to Exceptions with a context name and are not
' raised further.
Imports System.Windows.Forms.SendKeys
Imports C1.Win.C1FlexGrid

Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses only the first row in use (TransID above 0) whose behavior is TDS. Returns 0 when there is none.
    ''' </summary>
    Private Function GetTDSAmount() As Double

        ' The result starts at 0, so having no TDS row, or an exception caught below, gives 0.
        GetTDSAmount = 0
        Try
            With Me.flx_AddLess

                For mRow = 1 To .Rows.Count - 1

                    ' Blank rows, and rows whose TransID is not above 0, are skipped, so a cleared
                    ' description no longer counts.
                    If Not IsNothing(.Item(mRow, flxALCols.Behavior)) AndAlso Val(.Item(mRow, flxALCols.TransID)) > 0 Then

                        ' The match ignores case, and Exit For stops at the first match, so a
                        ' second TDS row is never read.
                        If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then

                            GetTDSAmount = Val(.Item(mRow, flxALCols.ALAmount))

                            Exit For

                        End If

                    End If

                Next

            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CalculateAddLessValue")
        End Try

    End Function

    ''' <summary>
    ''' Returns True only after a full pass. It returns False when the gross amount is missing, when
    ''' ForceToALCalculation is False, or on error. NET_AMOUNT and ACTUAL_NET_AMOUNT are reset to 0
    ''' first, so a call with False leaves both at 0 and does not change txt_netamt.
    ''' </summary>
    Private Function CalculateNETAmount(ForceToALCalculation As Boolean) As Boolean

        CalculateNETAmount = False
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try

            Cursor = Cursors.WaitCursor

            ' Row 0, column "Amount" of the totals grid holds the gross amount. When it is empty
            ' the user is told and the function returns False.
            If IsNothing(flx_ETotals.Item(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            Dim GrandTotal = Val(flx_ETotals.Item(0, "Amount"))

            ' Exiting here keeps the reset values, so both net fields stay at 0.
            If Not ForceToALCalculation Then Exit Function

            ' There are two running totals. GrandTotal becomes the net amount that is shown.
            ' ActualNetTotal leaves out rows that are both posted in accounts and calculated with
            ' the bill.
            Dim ActualNetTotal As Double = GrandTotal

            With Me.flx_AddLess

                For mRow = 1 To .Rows.Count - 1

                    If Val(.Item(mRow, flxALCols.TransID)) > 0 Then

                        ' Each row's amount is refreshed by CalculateAddLessValue before its
                        ' ALAmount is read below.
                        Call CalculateAddLessValue(mRow)

                        ' Any behavior not listed in the two branches below, such as TDS, changes
                        ' neither total.
                        Dim mBehavior = .Item(mRow, flxALCols.Behavior).ToString.ToUpper

                        If mBehavior = "ADD" OrElse mBehavior = "VAT" OrElse mBehavior = "EXCISE" _
                                    OrElse mBehavior = "CST" OrElse mBehavior = "EXCESS" OrElse mBehavior = "HEDUC" _
                                    OrElse mBehavior = "EDUC" OrElse mBehavior = "STAX" OrElse mBehavior = "INTEREST" _
                                    OrElse mBehavior = "IGST" OrElse mBehavior = "SGST" OrElse mBehavior = "CGST" Then

                            GrandTotal += Val(.Item(mRow, flxALCols.ALAmount))

                            ' A row with PostInAC checked and CalWithBill "1" counts toward
                            ' GrandTotal only. For example, gross 1000 with such an ADD row of 50
                            ' gives GrandTotal 1050 and ActualNetTotal 1000.
                            If .GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mRow, flxALCols.CalWithBill) = "1" Then

                                'Do nothing

                            Else
                                ActualNetTotal += Val(.Item(mRow, flxALCols.ALAmount))

                            End If


                        ElseIf mBehavior = "less".ToUpper OrElse mBehavior = "rgb".ToUpper OrElse mBehavior = "rgp".ToUpper Then
                            GrandTotal -= Val(.Item(mRow, flxALCols.ALAmount))


                            ' This mirrors the add branch. Continue For skips the subtraction from
                            ' ActualNetTotal for posted rows that are calculated with the bill.
                            If .GetCellCheck(mRow, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mRow, flxALCols.CalWithBill) = "1" Then
                                'Do nothing
                                Continue For

                            Else
                                ActualNetTotal -= Val(.Item(mRow, flxALCols.ALAmount))

                            End If

                        End If
                    End If
                Next

                ' Rounds to a whole number by formatting with "0". For example, 1049.60 becomes
                ' 1050, with RoundOffVal 0.40, and the same 0.40 is added to ActualNetTotal so
                ' both totals carry the same round-off.
                If ROUNDOFF_NET_AMT Then

                    Dim mTotal = Val(GrandTotal.ToString("0"))
                    Dim RoundOffVal As Double = mTotal - GrandTotal
                    txt_netamt.Text = mTotal.ToString(COMPANY_DESIMALS_FORMAT)

                    ActualNetTotal = Val((ActualNetTotal + RoundOffVal).ToString(COMPANY_DESIMALS_FORMAT))

                    NET_AMOUNT = mTotal
                    ACTUAL_NET_AMOUNT = ActualNetTotal
                Else
                    ' Without rounding, both totals are formatted to the company decimals and
                    ' parsed back with Val, which trims them to that precision.
                    txt_netamt.Text = GrandTotal.ToString(COMPANY_DESIMALS_FORMAT)

                    ActualNetTotal = Val((ActualNetTotal).ToString(COMPANY_DESIMALS_FORMAT))


                    NET_AMOUNT = Val(GrandTotal.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = ActualNetTotal
                End If

                ' The after-TDS figure is NET_AMOUNT minus the first TDS row's amount, always
                ' shown with two decimals. For example, 1050 minus 10 gives "1040.00".
                LBL_TDSLESSAMT.Text = (NET_AMOUNT - GetTDSAmount()).ToString("0.00")

                CalculateNETAmount = True

            End With
        Catch ex As Exception
            CalculateNETAmount = False
            Call Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            ' This runs on every path, including the early Exit Function lines, so the wait cursor
            ' is always restored.
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Reloads the item list, the add/less master, haste and transporter, in that order. An
    ''' exception in one skips the ones after it and returns False.
    ''' </summary>
    Private Function RefreshData() As Boolean
        RefreshData = False
        Try
            Call RefreshItemList()
            Call LoadAddLess()
            Call LoadHaste()
            Call LoadTransporter()

            RefreshData = True
        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshData")
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Fills cmb_haste with one ItemData1 per row, holding the description and ID. The returned
    ''' string is always empty.
    ''' </summary>
    Private Function LoadHaste() As String
        Dim dtble As New DataTable
        LoadHaste = ""
        Try
            Cursor = Cursors.WaitCursor
            ' Only the first table of the returned DataSet is used.
            dtble = Services.GetHaste(CONN).Tables(0)
            With Me.cmb_haste
                .BeginUpdate()
                .Items.Clear()
                For Each mdrow As DataRow In dtble.Rows
                    .Items.Add(New ItemData1(mdrow("HasteDesc"), mdrow("TrnasID"), ""))
                Next
                .EndUpdate()
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadHaste")
        Finally
            dtble.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    '' Transporter
    Private Function LoadTransporter() As String
        ' The same pattern as LoadHaste, but for cmb_transport, built from the transporter master.
        Dim dtble As New DataTable
        LoadTransporter = ""
        Try
            Cursor = Cursors.WaitCursor
            dtble = Services.GetTransporterMaster(CONN).Tables(0)
            With Me.cmb_transport
                .BeginUpdate()
                .Items.Clear()
                For Each mdrow As DataRow In dtble.Rows
                    .Items.Add(New ItemData1(mdrow("TrnsName"), mdrow("TrnasID"), ""))

                Next
                .EndUpdate()
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadTransporter")
        Finally
            dtble.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Builds an upper-case, pipe-separated list of descriptions, such as "FREIGHT|DISCOUNT|". It
    ''' uses this list as the Description column's ComboList and also returns it.
    ''' </summary>
    Private Function LoadAddLess() As String

        LoadAddLess = ""
        Try
            Cursor = Cursors.WaitCursor

            ' The combo list is cleared first, so if the fetch fails the column is left with no
            ' list.
            Me.flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            ' The table is cleared and then replaced by the fetched one. SearchAddLessDescription
            ' later looks up rows in it by ALDescptn.
            DTBLE_ADDLESS.Reset()
            DTBLE_ADDLESS = Services.GetAddLessDescriptionInfo(COMPANY_ID, False, CONN).Tables(0)

            For Each mdrow As DataRow In DTBLE_ADDLESS.Rows

                LoadAddLess = LoadAddLess & mdrow("ALDescptn").ToString.ToUpper & "|"

            Next
            Me.flx_AddLess.Cols.Item(flxALCols.Description).ComboList = LoadAddLess

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Clears one cell in flx_Entry or flx_AddLess, picked by control name; other grids are
    ''' ignored. It does nothing when only the header row exists or when the column is shown in
    ''' _BCKCOLOR. Otherwise String columns get "" and all other columns get 0.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper

                Case "flx_Entry".ToUpper

                    If Me.flx_Entry.Rows.Count <= 1 Then Exit Sub
                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_Entry.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing Desc1 also clears ItemCode in the same row, so the two stay
                            ' paired.
                            If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                flx_Entry.Cols(mCol).Item(mRow) = ""
                                flx_Entry.Cols("ItemCode").Item(mRow) = ""
                            Else
                                flx_Entry.Item(mRow, mCol) = ""
                            End If
                        Else
                            flx_Entry.Item(mRow, mCol) = 0
                        End If
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If

                Case "flx_AddLess".ToUpper
                    If Me.flx_AddLess.Rows.Count <= 1 Then Exit Sub
                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then Exit Sub
                    Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If flx_AddLess.Cols(mCol).DataType Is GetType(String) Then
                            ' Clearing the description also zeroes TransID and ACTransID.
                            ' CalculateNETAmount and GetTDSAmount skip rows whose TransID is not
                            ' above 0, so the row stops counting.
                            If mCol = flxALCols.Description Then
                                flx_AddLess.Item(mRow, mCol) = ""
                                flx_AddLess.Item(mRow, flxALCols.TransID) = 0
                                flx_AddLess.Item(mRow, flxALCols.ACTransID) = 0
                            Else
                                flx_AddLess.Item(mRow, mCol) = ""
                            End If
                        Else
                            flx_AddLess.Item(mRow, mCol) = 0
                        End If
                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
            End Select
        Catch ex As Exception
            Call Exceptions(ex.Message, "ClearCellData")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns True, and shows a message, when any other row already has this description, ignoring
    ''' case. The row being edited and rows with an empty description are skipped.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        CheckDuplicateALDesc = False
        Try
            Cursor = Cursors.WaitCursor

            With Me.flx_AddLess

                For nRow = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(nRow, flxALCols.Description)) Then
                        If nRow = mRow Then Continue For

                        If .Item(nRow, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                            CheckDuplicateALDesc = True
                            MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                            Exit For
                        End If
                    End If

                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally

            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' If the description is a duplicate, it clears the cell and stops. Otherwise it copies the
    ''' matching master row into grid row mRow and sets which cells can be edited.
    ''' </summary>
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        If CheckDuplicateALDesc(ALDescription, mRow) Then
            ClearCellData(Me.flx_AddLess, mRow, flxALCols.Description)
            Exit Sub
        End If

        Dim ALDRow() As Data.DataRow
        Dim mDTSet As New DataSet
        Dim Caption As String = ""
        Dim dtble As DataTable = Nothing

        ' The NonEditable style uses _BCKCOLOR, the colour ClearCellData checks before clearing.
        Dim CurrentCellStyle = flx_AddLess.Styles.Add("NonEditable")
        CurrentCellStyle.BackColor = _BCKCOLOR
        CurrentCellStyle.ForeColor = Color.Black

        Dim EditableCellStyle = flx_AddLess.Styles.Add("Editable")
        EditableCellStyle.BackColor = Color.White
        EditableCellStyle.ForeColor = Color.Black

        Const NonEditable As String = "NonEditable"
        Const Editable As String = "Editable"

        Try
            Cursor = Cursors.WaitCursor

            ' Single quotes are doubled so that a description containing an apostrophe still forms
            ' a valid DataTable filter.
            ALDRow = DTBLE_ADDLESS.Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")

            If ALDRow.Length > 0 Then
                With Me.flx_AddLess

                    .Item(mRow, flxALCols.TransID) = ALDRow(0)("TrnasID")
                    .Item(mRow, flxALCols.Description) = ALDRow(0)("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = ALDRow(0)("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = ALDRow(0)("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = ALDRow(0)("ALSourceVal")

                    ' ALFormula is split on semicolons. The OnAmount cell can be edited only when
                    ' the first part is "OnAmount", ignoring case.
                    Dim mFormula() = ALDRow(0)("ALFormula").ToString.Split(";"c)

                    If mFormula(0).ToUpper = "OnAmount".ToUpper Then
                        Dim c = .GetCellRange(mRow, flxALCols.OnAmount)
                        c.Style = .Styles(Editable)
                    Else
                        Dim c = .GetCellRange(mRow, flxALCols.OnAmount)
                        c.Style = .Styles(NonEditable)
                    End If

                    ' TDS rows take their rate from PARTY_TDS_PERC instead of the master's
                    ' RateAmount.
                    If ALDRow(0)("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        .Item(mRow, flxALCols.RateAmount) = PARTY_TDS_PERC
                    Else
                        .Item(mRow, flxALCols.RateAmount) = ALDRow(0)("RateAmount")
                    End If

                    .Item(mRow, flxALCols.Remarks) = ALDRow(0)("ALRemark")
                    .Item(mRow, flxALCols.ACTransID) = ALDRow(0)("AcTrnasID")
                    .Item(mRow, flxALCols.Kind) = ALDRow(0)("ALOutput")

                    Dim rg = .GetCellRange(mRow, flxALCols.PostInAC)


                    ' For rows that are not TDS, PostInAC is editable and checked when ALAcPosting
                    ' is "1", and otherwise locked with no checkbox. For TDS rows, a description
                    ' containing "DISC" gets the rate _DISC_PERC and PostInAC is left unchanged.
                    ' Other TDS rows have PostInAC locked, with its checkbox following
                    ' ALAcPosting.
                    If ALDRow(0)("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                        If ALDRow(0)("ALAcPosting") = "1" Then
                            rg.Style = .Styles(Editable)
                            rg.Checkbox = CheckEnum.Checked
                        Else
                            rg.Style = .Styles(NonEditable)
                            rg.Checkbox = CheckEnum.None

                        End If
                    Else

                        If ALDescription.ToUpper.Contains("DISC") Then
                            .Item(mRow, flxALCols.RateAmount) = _DISC_PERC
                        Else
                            rg.Style = .Styles(NonEditable)
                            If ALDRow(0)("ALAcPosting") = "1" Then

                                rg.Checkbox = CheckEnum.Checked

                            Else
                                rg.Checkbox = CheckEnum.None
                            End If
                        End If
                    End If

                    rg = .GetCellRange(mRow, flxALCols.OutPut)
                    rg.Style = .Styles(NonEditable)

                    ' CalWithBill, together with PostInAC, decides whether CalculateNETAmount
                    ' leaves this row out of ACTUAL_NET_AMOUNT.
                    .Item(mRow, flxALCols.CalWithBill) = ALDRow(0)("ALCalWithBillAmt")

                    ' The whole ALAmount column is styled as not editable, not just this row.
                    .Cols(flxALCols.ALAmount).Style = .Styles(NonEditable)

                End With
            Else
                ' Nothing in the row is changed when the description is not found.
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            ALDRow = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' With mrRow 0, it asks for confirmation and removes every selected row. Any other mrRow
    ''' removes that row index without asking. Redraw is turned off during bulk removal and turned
    ''' back on afterwards.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            If flx.Rows.Count <= 1 Then Exit Sub

            If mrRow = 0 Then
                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub
                Cursor = Cursors.WaitCursor
                With flx
                    .Redraw = False
                    For Each r As C1.Win.C1FlexGrid.Row In .Rows.Selected
                        .Rows.Remove(r.Index)
                    Next
                    .Redraw = True
                End With
            Else
                flx.Rows.Remove(mrRow)
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' Finally runs even when the user answers No or the grid has only its header row, so
            ' serial numbers and totals are recomputed anyway.
            Call SetGrdSrNos(flx)
            Cursor = Cursors.Default

            If flx_Entry.Rows.Count > 1 Then
                ' CalculateNETAmount(True) runs once per entry row inside the loop. The stored net
                ' amount comes from the pass after the last row is evaluated.
                For nRow = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(nRow)
                    Call CalculateNETAmount(True)
                Next

            Else
                ' When no entry rows remain, every totals cell is blanked and the net fields and
                ' text box are set to zero.
                For nCol = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals.Item(0, nCol) = ""
                Next

                Me.flx_AlTotal.Item(0, flxALCols.OutPut) = " "
                Me.flx_AlTotal.Item(0, flxALCols.Remarks) = " "
                ' Free merging on row 0 lets the blank OutPut and Remarks cells merge in the
                ' add/less total row.
                Me.flx_AlTotal.AllowMerging = AllowMergingEnum.Free
                Me.flx_AlTotal.Rows(0).AllowMerging = True

                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                Me.txt_netamt.Text = CInt(0).ToString(COMPANY_DESIMALS_FORMAT)


            End If

        End Try
    End Sub
End Class
