' Handles add/less entries in the flx_Entry grid of a payment advice form. RecoganizeEntryType
' branches on EntryTypeID: 0 opens the bill lister, -1 prepares a cheque row, and any other value
' looks up the row's typed description in _DSt_EntryTypes through LoadALDetails. LoadALDetails
' fills the row and calls CalculateAddLessValue, which evaluates the row's formula, writes the
' result as a credit or debit, and then calls CalculateBalances. The TypeID column drives the
' other methods: positive values are add/less rows, -1 rows are cheque rows, and rows with TypeID
' 0 are summed by GetBillAmountAsGross. SetContextMenu and RemoveSelectedRows manage grid rows,
' and RemoveSelectedRows refreshes bill info, balances and totals after each removal.
Partial Public Class PaymentAdvfrm
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

    Private Sub RecoganizeEntryType(ByVal mRow As Integer)

        ' Passed to IncrementChequeNo; when that call returns False, the grid row at this index is
        ' removed and the rest of the cheque setup is skipped.
        Dim mFirstTranId As Integer
        Try
            ' In the Else branch, EntryTypeID is overwritten with LoadALDetails' result, which is
            ' -2 when the description is not found.
            Select Case EntryTypeID
                Case 0
                    ShowBillLister(True)

                Case -1
                    ClearCols(mRow)
                    ' Both ID columns are set to -1 so later scans, such as GetBillAmountAsGross
                    ' and RemoveSelectedRows, recognise the row as a cheque row.
                    flx_Entry(mRow, flxEcols.Bill_AlTransID) = -1
                    flx_Entry(mRow, flxEcols.TypeID) = -1
                    If Not IncrementChequeNo(mFirstTranId) Then
                        flx_Entry.Rows.Remove(mFirstTranId)
                        Exit Sub
                    End If
                    ' Default amounts are filled in only when the grid's Tag is False.
                    If flx_Entry.Tag = False Then
                        If mRow > 1 Then
                            ' After the first row, a debit that is empty or not positive takes the
                            ' previous row's running Balance. For example, with a previous Balance
                            ' of 1500 and an empty DrAmount, DrAmount becomes 1500.
                            If Val(flx_Entry(mRow, flxEcols.DrAmount)) <= 0 Then
                                flx_Entry(mRow, flxEcols.DrAmount) = flx_Entry(mRow - 1, flxEcols.Balance)
                            End If
                        ElseIf mRow = 1 Then
                            ' On the first row, the party balance label supplies the amount. A
                            ' negative balance such as -250 goes into DrAmount with its sign kept,
                            ' and anything else goes into CrAmount. Each is written only when its
                            ' cell is zero. An empty label gives Val 0, which goes to CrAmount.
                            If Val(Me.lbl_txt_Prty_Bal.Text) < 0 Then
                                If Val(flx_Entry(mRow, flxEcols.DrAmount)) = 0 Then
                                    flx_Entry(mRow, flxEcols.DrAmount) = Val(Me.lbl_txt_Prty_Bal.Text)
                                End If
                            Else
                                If Val(flx_Entry(mRow, flxEcols.CrAmount)) = 0 Then
                                    flx_Entry(mRow, flxEcols.CrAmount) = Val(Me.lbl_txt_Prty_Bal.Text)
                                End If
                            End If
                        End If
                    End If
                    flx_Entry.Col = flxEcols.BillOrCheqno

                Case Else
                    ClearCols(mRow)
                    ' The description text in the Type column is the lookup key, and the returned
                    ' ID is stored in TypeID (-2 when there is no match).
                    EntryTypeID = LoadALDetails(CStr(flx_Entry(mRow, flxEcols.Type)), mRow)
                    flx_Entry(mRow, flxEcols.TypeID) = EntryTypeID
                    flx_Entry.Col = flxEcols.SideDays
            End Select


        Catch ex As Exception
            Exceptions(ex.Message, "RecoganizeEntryType")

        End Try
    End Sub

    ''' <summary>
    ''' Resets every column from BillOrCheqno to the last column: the date column takes
    ''' txtmsk_Date's text, and other cells are blanked to "" or 0 according to the column's data
    ''' type. RemoveAndAddBillInfo runs afterwards.
    ''' </summary>
    Private Sub ClearCols(ByVal mRow As Integer)
        Try
            With flx_Entry
                For mCol As Integer = flxEcols.BillOrCheqno To .Cols.Count - 1
                    If mCol = flxEcols.BillOrCheqDate Then
                        .Item(mRow, mCol) = txtmsk_Date.Text
                    ElseIf mCol = flxEcols.DrAmount Then
                        ' A positive debit survives the reset, so an amount of 500 stays while -20
                        ' or an empty cell is cleared.
                        If Val(.Item(mRow, flxEcols.DrAmount)) <= 0 Then
                            If .Cols(mCol).DataType Is GetType(String) Then
                                .Item(mRow, mCol) = ""
                            Else
                                .Item(mRow, mCol) = 0
                            End If
                        End If
                    Else
                        If .Cols(mCol).DataType Is GetType(String) Then
                            .Item(mRow, mCol) = ""
                        Else
                            .Item(mRow, mCol) = 0
                        End If

                    End If
                Next
                RemoveAndAddBillInfo()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ClearCols")
        End Try
    End Sub

    Private Function LoadALDetails(ByVal ALDesc As String, ByVal mRow As Integer) As Integer

        ' Returned unchanged (-2) when no description matches or the lookup throws.
        Dim mTypeID As Integer = -2
        Dim mDbAl As New DataTable
        Dim rsDbAL() As DataRow

        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Loading Add/Less Descriptions...")

            ' Single quotes are doubled so a description containing an apostrophe does not break
            ' the Select filter; only the first matching row is used.
            rsDbAL = _DSt_EntryTypes.Tables(0).Select("ALDescptn='" & Replace(ALDesc, "'", "''") & "'")
            With flx_Entry
                If rsDbAL.Length > 0 Then
                    .Item(mRow, flxEcols.Bill_AlTransID) = rsDbAL(0).Item("TrnasID")
                    .Item(mRow, flxEcols.TypeID) = rsDbAL(0).Item("TrnasID")
                    ' DBNull fields become "" or 0 before they are written to the grid. RateAmount
                    ' is stored in the SideDays column, which CalculateAddLessValue later passes
                    ' to the evaluator.
                    .Item(mRow, flxEcols.Remarks) = IIf(IsDBNull(rsDbAL(0).Item("ALRemark")), "", rsDbAL(0).Item("ALRemark"))
                    .Item(mRow, flxEcols.SideDays) = IIf(IsDBNull(rsDbAL(0).Item("RateAmount")), 0, rsDbAL(0).Item("RateAmount"))
                    .Item(mRow, flxEcols.Expression) = IIf(IsDBNull(rsDbAL(0).Item("ALFormula")), "", rsDbAL(0).Item("ALFormula"))
                    .Item(mRow, flxEcols.ALBehaviour) = IIf(IsDBNull(rsDbAL(0).Item("ALBehavior")), "", rsDbAL(0).Item("ALBehavior"))
                    .Item(mRow, flxEcols.ALKind) = IIf(IsDBNull(rsDbAL(0).Item("ALOutput")), "", rsDbAL(0).Item("ALOutput"))
                    .Item(mRow, flxEcols.ALAccountID_Paydays) = IIf(IsDBNull(rsDbAL(0).Item("AcTrnasID")), "", rsDbAL(0).Item("AcTrnasID"))
                    mTypeID = rsDbAL(0).Item("TrnasID")
                    ' The amount is evaluated as soon as the row is filled, so selecting a
                    ' description immediately produces its value and updated balances.
                    CalculateAddLessValue(mRow, False)
                End If

            End With

        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillDetails")

        Finally
            mDbAl.Dispose()
            rsDbAL = Nothing
            ShowProcess(False, String.Empty)
            Me.Cursor = Cursors.Default

        End Try

        Return mTypeID

    End Function

    Private Function CalculateAddLessValue(ByVal mRow As Integer, ByVal ForceToChange As Boolean) As Boolean

        Dim isChanged As Boolean = False
        Dim mFormulas() As String = Nothing
        Dim mFormulaCalculated As Boolean = False
        Dim mExpressionValue As Double = 0

        Try
            With flx_Entry
                ' Only positive TypeIDs are evaluated, so cheque rows (-1), rows with TypeID 0 and
                ' unmatched rows (-2) are left untouched.
                If Not IsNothing(.Item(mRow, flxEcols.TypeID)) And .Item(mRow, flxEcols.TypeID) > 0 Then
                    Me.Cursor = Cursors.WaitCursor
                    ShowProcess(True, "Calculating Add/Less Amount...")

                    If .Item(mRow, flxEcols.TypeID) > 0 Then
                        ' Credit and ALAmount are blanked first, so if the behaviour is neither
                        ' add, less nor tds, no stale value remains.
                        .Item(mRow, flxEcols.CrAmount) = ""
                        .Item(mRow, flxEcols.ALAmount) = ""

                        ' The first semicolon-separated part names the base of the formula:
                        ' "OnAmount", "Amount", or the Type description of another add/less row.
                        ' An expression without a semicolon yields one part and is rejected below.
                        mFormulas = .Item(mRow, flxEcols.Expression).ToString.Split(Chr(59)) 'Semi-colon(;)
                        If mFormulas.Length > 1 Then
                            Select Case mFormulas(0).ToUpper
                                ' The base is the previous row's Balance. It is copied into OutPut
                                ' and IntPerc only when IntPerc is zero and the row is not the
                                ' first, so an IntPerc the user has entered is kept.
                                Case "OnAmount".ToUpper
                                    If Val(.Item(mRow, flxEcols.IntPerc)) = 0 Then
                                        If mRow > 1 Then
                                            .Item(mRow, flxEcols.OutPut) = .Item(mRow - 1, flxEcols.Balance)
                                            .Item(mRow, flxEcols.IntPerc) = .Item(mRow, flxEcols.OutPut)
                                        End If
                                    End If

                                    ' The evaluator receives the grid, the rate from SideDays, the
                                    ' base from IntPerc, the full expression, the row, ALKind and
                                    ' the rounding setting.
                                    mExpressionValue = EvaluatEv.EvaluateExpression(flx_Entry, Val(.Item(mRow, flxEcols.SideDays)), Val(.Item(mRow, flxEcols.IntPerc)), CStr(.Item(mRow, flxEcols.Expression)), mRow, CStr(.Item(mRow, flxEcols.ALKind)), _RoundOffBills)
                                    ' The comparison ignores case. add writes the value as a
                                    ' credit, while less and tds write it as a debit, and both
                                    ' also record it in ALAmount.
                                    Select Case .Item(mRow, flxEcols.ALBehaviour).ToString.ToUpper
                                        Case "add".ToUpper
                                            .Item(mRow, flxEcols.CrAmount) = mExpressionValue
                                            .Item(mRow, flxEcols.ALAmount) = mExpressionValue

                                        Case "less".ToUpper, "tds".ToUpper
                                            .Item(mRow, flxEcols.DrAmount) = mExpressionValue
                                            .Item(mRow, flxEcols.ALAmount) = mExpressionValue
                                    End Select

                                    ' Balances are recomputed after the amount is written, so
                                    ' later rows see the new running balance.
                                    CalculateBalances()

                                ' The base is the gross bill amount from GetBillAmountAsGross
                                ' instead of the previous row's balance.
                                Case "Amount".ToUpper
                                    If Val(.Item(mRow, flxEcols.IntPerc)) = 0 Then
                                        If mRow > 1 Then
                                            .Item(mRow, flxEcols.OutPut) = GetBillAmountAsGross()
                                            .Item(mRow, flxEcols.IntPerc) = .Item(mRow, flxEcols.OutPut)
                                        End If
                                    End If
                                    mExpressionValue = EvaluatEv.EvaluateExpression(flx_Entry, Val(.Item(mRow, flxEcols.SideDays)), Val(.Item(mRow, flxEcols.IntPerc)), CStr(.Item(mRow, flxEcols.Expression)), mRow, CStr(.Item(mRow, flxEcols.ALKind)), _RoundOffBills)
                                    Select Case .Item(mRow, flxEcols.ALBehaviour).ToString.ToUpper
                                        Case "add".ToUpper
                                            .Item(mRow, flxEcols.CrAmount) = mExpressionValue
                                            .Item(mRow, flxEcols.ALAmount) = mExpressionValue

                                        Case "less".ToUpper, "tds".ToUpper
                                            .Item(mRow, flxEcols.DrAmount) = mExpressionValue
                                            .Item(mRow, flxEcols.ALAmount) = mExpressionValue
                                    End Select

                                    CalculateBalances()

                                ' Any other first part must equal the Type of an add/less row.
                                ' That row's ALAmount becomes the base, so the referenced
                                ' description has to be evaluated before this one.
                                Case Else
                                    ' Row 0 is skipped, as in the other row loops in this file.
                                    For iAlActualRow As Integer = 1 To .Rows.Count - 1
                                        If .Item(iAlActualRow, flxEcols.TypeID) >= 1 Then
                                            If mFormulas(0).ToUpper = .Item(iAlActualRow, flxEcols.Type).ToString.ToUpper Then
                                                mFormulaCalculated = True
                                                If Val(.Item(mRow, flxEcols.IntPerc)) = 0 Then
                                                    If mRow > 1 Then
                                                        .Item(mRow, flxEcols.OutPut) = .Item(iAlActualRow, flxEcols.ALAmount)
                                                        .Item(mRow, flxEcols.IntPerc) = .Item(mRow, flxEcols.OutPut)
                                                    End If
                                                End If
                                                mExpressionValue = EvaluatEv.EvaluateExpression(flx_Entry, Val(.Item(mRow, flxEcols.SideDays)), Val(.Item(mRow, flxEcols.IntPerc)), CStr(.Item(mRow, flxEcols.Expression)), mRow, CStr(.Item(mRow, flxEcols.ALKind)), _RoundOffBills)
                                                Select Case .Item(mRow, flxEcols.ALBehaviour).ToString.ToUpper
                                                    Case "add".ToUpper
                                                        .Item(mRow, flxEcols.CrAmount) = mExpressionValue
                                                        .Item(mRow, flxEcols.ALAmount) = mExpressionValue

                                                    Case "less".ToUpper, "tds".ToUpper
                                                        .Item(mRow, flxEcols.DrAmount) = mExpressionValue
                                                        .Item(mRow, flxEcols.ALAmount) = mExpressionValue
                                                End Select

                                                CalculateBalances()
                                                ' Only the first matching row is used as the base.
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    ' If no row matched, the user is told which description is
                                    ' required; the amounts stay blank.
                                    If Not mFormulaCalculated Then
                                        MessageBox.Show("Evaluation failed. " & mFormulas(0).ToUpper & " required to calculate " & .Item(mRow, flxEcols.Type).ToString.ToUpper & "." & ControlChars.CrLf & _
                                                        "Check Add/Less Description details of " & .Item(mRow, flxEcols.Type).ToString.ToUpper & "." _
                                  , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select

                        Else
                            Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateAddLessValue")

        Finally
            mFormulas = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default

        End Try

        Return isChanged

    End Function

    ''' <summary>
    ''' Sums CrAmount over rows with TypeID 0. A cheque row (-1) supplies the amount only while that
    ''' sum is still zero. For example, if the only row is a cheque row with credit 300, the result
    ''' is 300.
    ''' </summary>
    Private Function GetBillAmountAsGross() As Double
        Dim BillAMT As Double = 0
        Try
            With flx_Entry
                For mRows As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(mRows, flxEcols.TypeID)) Then
                        If .Item(mRows, flxEcols.TypeID) = 0 Then BillAMT += Val(.Item(mRows, flxEcols.CrAmount))
                        If BillAMT = 0 Then
                            ' Order matters: a cheque row met before any TypeID 0 row seeds the
                            ' total, and later TypeID 0 rows add to it.
                            If .Item(mRows, flxEcols.TypeID) = -1 Then BillAMT = Val(.Item(mRows, flxEcols.CrAmount))
                        End If
                    End If

                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetSelectedBillTotal")
        End Try
        Return BillAMT
    End Function

    ''' <summary>
    ''' Insert-at-last is always available. Insert-here needs at least one row besides row 0, and
    ''' remove needs a non-empty selection; the loop only tests whether any row is selected.
    ''' </summary>
    Private Sub SetContextMenu()
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.InsertRowAtLastToolStripMenuItem.Enabled = True
            Me.InsertRowAthereToolStripMenuItem.Enabled = False
            Me.RemoveCurrentRowToolStripMenuItem.Enabled = False

            With flx_Entry
                If .Rows.Count > 1 Then
                    Me.InsertRowAthereToolStripMenuItem.Enabled = True
                    For Each ROW As C1.Win.C1FlexGrid.Row In .Rows.Selected
                        Me.RemoveCurrentRowToolStripMenuItem.Enabled = True
                        Exit For
                    Next
                End If
                ' Focus returns to the grid after the menu items are set.
                .Focus()
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SetContextMenu")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RemoveSelectedRows()
        Dim mFirstTranId As Integer
        Dim isAlDeleted As Boolean = False
        Dim Firstloop As Integer = 0
        Try
            If flx_Entry.Rows.Count > 1 Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete
                ' rows.
                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    With flx_Entry
                        ' Redraw is turned off while rows are removed and turned back on before
                        ' the recalculations.
                        .Redraw = False
                        For Each ROW As C1.Win.C1FlexGrid.Row In .Rows.Selected
                            ' Once a selected cheque row (-1) is found, the flag is set and later
                            ' rows are not checked again.
                            If Firstloop = 0 Then
                                If Val(.Item(ROW.Index, flxEcols.TypeID)) = -1 Then
                                    isAlDeleted = True
                                    Firstloop = 1
                                End If
                            End If


                            .Rows.Remove(ROW.Index)
                        Next
                        .Redraw = True
                        ' After removal, bill info, balances and cheque numbering are refreshed in
                        ' this order. CheckAnyALDExists runs only if a cheque row was among the
                        ' removed rows.
                        RemoveAndAddBillInfo()
                        CalculateBalances()
                        IncrementChequeNo(mFirstTranId)
                        If isAlDeleted Then CheckAnyALDExists(True, 0)
                    End With
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' Serial numbers and totals are refreshed even when the user answers No or an error
            ' occurs.
            SetGrdSrNosAndTotals()
            mFirstTranId = 0
            isAlDeleted = False
            Firstloop = 0
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
