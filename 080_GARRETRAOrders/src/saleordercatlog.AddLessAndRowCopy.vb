' Evaluates the Add/Less charge rows of the order form and handles keys, copy and paste for the
' item entry grid. Each Add/Less row's Expression cell is a semicolon-separated list whose first
' field names the base: the gross amount, or another row's Description. That base goes to
' EvaluatEv to fill the row's ALAmount and then its OutPut, and later rows chain from earlier
' OutPut values. CopyRow and PasteRow share the CopiedString field, so a copy must come before a
' paste.
Imports GARRETRA.Listers.Utilities
Imports GARRETRA.Transactions.Utilities
Imports GARRETRA.Printing.PrintOptions
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports GARRETRA.Transactions.TransactionEnumerations
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region "Variables"
    
#End Region

#Region "Add / Less"

    ''' <summary>
    ''' Works on one row of flx_AddLess and returns True only when that row gets a value. On any
    ''' failure it clears the row's Remarks, TransID, RateAmount and Description, so the user must
    ''' pick the charge again. The warning is built before Description is cleared, so it can still
    ''' name the charge.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        CalculateAddLessValue = False
        Dim mResult() As String = Nothing
        Dim bFound As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' The first field picks the base, compared in upper case so case does not matter.
                ' Fewer than two fields is rejected below as an invalid expression.
                mResult = .Item(mRow, flxALCols.Expression).ToString.Split(";"c)
                If mResult.Length > 1 Then
                    Select Case mResult(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' The first Add/Less row has no row above it, so it takes its base
                            ' from the gross amount in row 0 of flx_ETotals.
                            If mRow = 1 Then
                                ' VB.Val returns 0 for a blank or non-numeric total, so an empty
                                ' gross amount fails the same way as a zero one.
                                If VB.Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                        & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                        & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                    .Item(mRow, flxALCols.Description) = ""
                                    CalculateAddLessValue = False
                                Else
                                    ' A blank OnAmount cell reads as 0 through VB.Val, so only a
                                    ' missing or non-positive base is replaced, and a positive
                                    ' value typed by the user is kept.
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = VB.Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    ' ALAmount and OutPut are stored as strings formatted with
                                    ' COMPANY_DESIMALS_FORMAT and are read back with CDbl in later
                                    ' calls. OutPut must therefore be computed after ALAmount on
                                    ' the same row.
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            Else
                                ' Later rows chain from the row above. For example, if row 1's
                                ' OutPut is 1180 and row 2's OnAmount is blank, row 2 gets 1180 as
                                ' its base, and GetAddLessOutPut gets 1180 as the running amount.
                                If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = VB.Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            End If

                        ' "Amount" always needs a non-zero gross total, whatever the row position.
                        ' On failure the cursor also moves to the Description column.
                        Case "Amount".ToUpper
                            If VB.Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                ' For TDS rows, the default base comes from
                                ' EvaluatEv.CalculateTDSOnAmount, not from the raw gross amount.
                                ' This is also the only case that passes True as the last argument
                                ' of EvaluateExpression.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, VB.Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = VB.Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                End If

                                ' On the first row the running amount handed to GetAddLessOutPut
                                ' is this row's own OnAmount.
                                If mRow = 1 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                Else
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' For rows after the first, the OutPut left in the cell is the
                                    ' one computed here from the gross total in flx_ETotals.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            End If

                        ' Any other first field is taken as the Description of another Add/Less
                        ' row. The search starts at the current row and moves up, so the nearest
                        ' match wins when the name appears more than once.
                        Case Else

                            For mChkRow As Integer = mRow To 1 Step -1
                                If .Item(mChkRow, flxALCols.Description).ToString.ToUpper = mResult(0).ToUpper Then
                                    bFound = True
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        ' The base is the matched row's ALAmount, not its OutPut.
                                        ' For example, if row 2 is "FREIGHT" with ALAmount 50 and
                                        ' row 3's expression starts with "Freight", row 3 gets 50
                                        ' as its OnAmount.
                                        .Item(mRow, flxALCols.OnAmount) = .Item(mChkRow, flxALCols.ALAmount)
                                    End If

                                    If mRow = 1 Then
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    End If
                                    Exit For
                                End If
                            Next
                            ' No row at or above this one carries the named Description, so the
                            ' referenced charge must be entered first.
                            If Not bFound Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & mResult(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                CalculateAddLessValue = True
                            End If
                    End Select
                Else
                    ' Exceptions receives the message and this method's name, and the return value
                    ' stays False.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            ' The Finally block restores the cursor even when evaluation throws.
            mResult = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Handles keys for the item entry grid. Errors go to Exceptions under a short tag.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown
        Try
            With flx_Entry
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' With BARCODE_ENTRY off, the key field is desc1; with it on, the key
                        ' field is itcode. Escape sends a Tab only when the current row's key
                        ' field is empty.
                        If Not BARCODE_ENTRY Then
                            If .Col = .Cols("desc1").Index Then
                                If .Item(.Row, "desc1") = "" Then
                                    SendKeys.Send("{TAB}")
                                End If
                            End If
                        Else
                            If .Col = .Cols("itcode").Index Then
                                If .Item(.Row, "itcode") = "" Then
                                    SendKeys.Send("{TAB}")
                                End If
                            End If
                        End If

                    Case Keys.Apps
                        ' The Apps key opens the grid's context menu from the keyboard.
                        SetContextMenu(True)
                    Case Keys.Insert And Not e.Shift
                        InsertNewRowAtLast(flx_Entry)
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
                    Case Keys.Delete And Not e.Shift
                        ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_Entry, 0)
                    Case Keys.T And e.Control ' Ctrl+T
                        CopyRow()
                    Case Keys.V And e.Control ' Ctrl+V
                        PasteRow()
                    Case Keys.F And e.Control ' Ctrl+F
                        ' The formula viewer is created for each request and disposed right after
                        ' it shows the current column's formula.
                        Dim eptEx As New EPTEngineEv.EPTEngneEvx
                        eptEx.ShowColumnFormula(flx_Entry, flx_Entry.Col)
                        eptEx.Dispose()
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # KDn")
        Finally

        End Try
    End Sub

    Private Sub CreateNewItem(ByVal mRow As Integer)

    End Sub
 
    ''' <summary>
    ''' Copies columns 1 to the last, each followed by a null character, skipping column 0.
    ''' </summary>
    Private Sub CopyRow()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Resetting the field first stops a new copy from being added onto the text of an
            ' earlier one. Only the current row is copied.
            CopiedString = ""
            For mCount As Integer = 1 To flx_Entry.Cols.Count - 1
                CopiedString = CopiedString & flx_Entry.Item(flx_Entry.Row, mCount) & ControlChars.NullChar
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CopyRow")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the row held in CopiedString as a new row of flx_Entry, then refreshes serial numbers
    ''' and totals.
    ''' </summary>
    Private Sub PasteRow()
        Try
            ' An empty CopiedString means nothing has been copied since CopyRow last ran.
            If CopiedString = "" Then
                MessageBox.Show("Copy any row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf flx_Entry.Rows.Count > 1 Then
                Me.Cursor = Cursors.WaitCursor
                Dim mNewRow As Row

                ' Splitting on the null character reverses CopyRow's format, giving one field per
                ' copied column plus one trailing empty field.
                Dim mStr() As String = CopiedString.Split(ControlChars.NullChar)
                mNewRow = flx_Entry.Rows.Insert(flx_Entry.Row)


                For mCount As Integer = 1 To flx_Entry.Cols.Count - 1
                    ' Column 1 maps to field 0. The trailing separator leaves one extra empty field, so
                    ' the indexing stays in range while the column count matches the count at copy
                    ' time.
                    flx_Entry.Item(mNewRow.Index, mCount) = mStr(mCount - 1)
                Next
                ' Selection moves to the pasted row's first data column.
                flx_Entry.Row = mNewRow.Index
                flx_Entry.Col = 1

                ' Serial numbers are renumbered first because the insert shifted later rows. The
                ' new row's formulas and totals are then evaluated, and the net amount is
                ' recomputed last.
                SetGrdSrNos(flx_Entry)
                EvaluatateFormulaAndTotals(mNewRow.Index)
                CalculateNETAmount(True)
            Else
                Me.Cursor = Cursors.WaitCursor
                Dim mNewRow As Row

                Dim mStr() As String = CopiedString.Split(ControlChars.NullChar)

                ' Add appends a row at the end of the grid, and the same field mapping and refresh
                ' steps follow.
                mNewRow = flx_Entry.Rows.Add()
                For mCount As Integer = 1 To flx_Entry.Cols.Count - 1
                    flx_Entry.Item(mNewRow.Index, mCount) = mStr(mCount - 1)
                Next
                flx_Entry.Row = mNewRow.Index
                flx_Entry.Col = 1
                SetGrdSrNos(flx_Entry)
                EvaluatateFormulaAndTotals(mNewRow.Index)
                CalculateNETAmount(True)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PasteRow")
        Finally
            ' The cursor is reset in Finally, so every path through the method ends with the
            ' default cursor, including the early message path.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
