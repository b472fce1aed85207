' Recomputes one row of the Add/Less grid flx_AddLess from the semicolon-separated Expression
' stored in that row, filling the row's base (OnAmount), its charge (ALAmount) and its running
' total (OutPut). The first expression element picks the base: the gross Amount in flx_ETotals,
' the OutPut of the row above, total pieces or quantity from GetTotalPCS/GetTotalQTY, or the
' ALAmount of an earlier row with a matching Description. Except in the AMOUNT branch, row 1
' builds its OutPut on the gross Amount and every later row on the OutPut of the row above, so
' rows must be recalculated from the top down. When the required gross Amount or referenced row is
' missing, the row's Remarks, TransID, RateAmount and Description are cleared, a warning is shown
' and False is returned.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Infragistics.Win.UltraWinGrid
Imports GARRETRA.Common.CommonClass.GlobalVariables
Imports GARRETRA.Common.CommonClass
Imports GARRETRA.Listers.Lister
Imports GARRETRA.Printing

Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' mRow is a row index of flx_AddLess, and the code treats 1 as the first data row. Any row
    ''' above 1 reads mRow - 1, so a row can only be evaluated correctly once the rows above it hold
    ''' their final OutPut.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' Sets the default result. Only the explicit Return True statements and the assignments in
        ' the description-lookup branch change it, so an invalid expression or a caught exception
        ' returns False.
        CalculateAddLessValue = False

        ' Holds the Expression cell split on ";". Element 0 is the only part this method inspects
        ' itself. The whole array, and its Length, are passed on to EvaluateExpression and
        ' GetAddLessOutPut.
        Dim sBehavVals() As String = Nothing
        ' Set only in the Case Else branch, when a row at or above mRow has a Description equal to
        ' the expression's first element.
        Dim sIsGstFound As Boolean = False
        Try
            ' The wait cursor is restored in the Finally block, which also runs for every Return
            ' inside the Try.
            Cursor = Cursors.WaitCursor

            With flx_AddLess
                ' Example: an Expression of "On Pieces;X" splits into two elements and selects the
                ' ON PIECES case. An Expression with no ";" gives a single element and is rejected
                ' by the Length check that follows.
                sBehavVals = .Item(mRow, flxALCols.Expression).ToString().Split(";"c)
                'FOR KG OR PIECES  Add/Less CALCULATION BASED ON QUANTITY OR PIECES
                If sBehavVals.Length > 1 Then 'if sigle element then it is wrong
                    ' The comparison is made on upper-cased text, so the keyword's case in the
                    ' Expression does not matter. Case labels are checked in order and the first
                    ' match wins.
                    Select Case sBehavVals(0).ToUpper
                        ' Percentage-style base. Row 1 works from the gross Amount, and later rows
                        ' work from the running total of the row above.
                        Case "OnAmount".ToUpper
                            'TO AFFECT IN ADD/LESS SUBTOTAL I HAVE CODED
                            If mRow = 1 Then
                                ' Val turns an empty or non-numeric gross Amount into 0, so a
                                ' blank total counts as missing.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0	'clear Transid
                                    .Item(mRow, flxALCols.RateAmount) = 0	'clear rate

                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString().ToUpper & "." & vbCrLf & _
                                                      "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString().ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                    ' Clearing Description after the message makes the user pick
                                    ' the Add/Less entry again once a gross Amount exists.
                                    .Item(mRow, flxALCols.Description) = "" 'Reset Add/Less Description column
                                    Return False
                                Else
                                    ' A non-zero OnAmount already in the row is kept, so a base
                                    ' typed by the user or loaded for editing survives a
                                    ' recalculation. Only an empty or zero base is seeded from the
                                    ' gross Amount.
                                    If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))

                                    ' TDS is matched exactly (case-insensitive) and is tested
                                    ' before GST. A behavior of exactly TDS therefore never
                                    ' reaches the GST branch. Only the TDS call passes True as the
                                    ' last argument of EvaluateExpression.
                                    If (.Item(mRow, flxALCols.Behavior)).ToString().ToUpper = "TDS".ToUpper Then 'TDS CALCULATION
                                        .Item(mRow, flxALCols.ALAmount) = _
                                            _COMN.GetAddlessRoundedValue( _
                                            Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                            EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), True), CONN, _
                                            COMPANY_DESIMALS_FORMAT)

                                    ElseIf (.Item(mRow, flxALCols.Behavior)).ToString().ToUpper.Contains("GST") Then
                                        ' A GST row that already has a non-zero ALAmount keeps it.
                                        ' Only a zero amount is evaluated through
                                        ' EvaluateExpression and GetAddlessRoundedValue.
                                        If .Item(mRow, flxALCols.ALAmount) = 0 Then .Item(mRow, flxALCols.ALAmount) = _
                                         _COMN.GetAddlessRoundedValue( _
                                         Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                         EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                         COMPANY_DESIMALS_FORMAT)

                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = _
                                            _COMN.GetAddlessRoundedValue( _
                                            Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                            EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                            COMPANY_DESIMALS_FORMAT)
                                    End If
                                    ' Row 1's running total is produced by GetAddLessOutPut from
                                    ' the gross Amount and this row's ALAmount, then formatted
                                    ' with COMPANY_DESIMALS_FORMAT. Later rows read this formatted
                                    ' OutPut back with CDbl.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                    Return True
                                End If
                            Else
                                ' For rows after the first, the base comes from the row above. GST
                                ' rows go through _COMN.GetGSTOnAmount, which receives the current
                                ' OnAmount and the previous row's OutPut.
                                If (.Item(mRow, flxALCols.Behavior)).ToString().ToUpper.Contains("GST") Then
                                    If Not EDITMODE Then
                                        ' Outside EDITMODE, the GST base is recomputed on every
                                        ' call, so it follows changes in the rows above.
                                        .Item(mRow, flxALCols.OnAmount) = _
                                       _COMN.GetGSTOnAmount(flx_AddLess, mRow, CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow - 1, flxALCols.OutPut)))
                                    Else
                                        ' In EDITMODE, a stored non-zero GST base is left as
                                        ' saved. It is recomputed only when it is zero or empty.
                                        If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then _
                                        .Item(mRow, flxALCols.OnAmount) = _
                                         _COMN.GetGSTOnAmount(flx_AddLess, mRow, CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow - 1, flxALCols.OutPut)))
                                    End If
                                Else
                                    ' Example: if row 2's OutPut is 11800 and row 3's OnAmount is
                                    ' 0, row 3's OnAmount becomes 11800. A non-zero value already
                                    ' present is left alone.
                                    If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then _
                                        .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If

                                ' Same three-way choice as for row 1: TDS evaluates with True, GST
                                ' keeps a non-zero existing amount, and everything else is always
                                ' re-evaluated.
                                If (.Item(mRow, flxALCols.Behavior)).ToString().ToUpper = "TDS" Then
                                    .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                            Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                            EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), True), CONN, _
                                            COMPANY_DESIMALS_FORMAT)
                                ElseIf (.Item(mRow, flxALCols.Behavior)).ToString().ToUpper.Contains("GST") Then
                                    ' As for row 1, a GST charge that is already non-zero is not
                                    ' replaced.
                                    If .Item(mRow, flxALCols.ALAmount) = 0 Then .Item(mRow, flxALCols.ALAmount) = _
                                         _COMN.GetAddlessRoundedValue( _
                                         Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                         EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                         COMPANY_DESIMALS_FORMAT)

                                Else
                                    .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                            Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                            EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                            COMPANY_DESIMALS_FORMAT)
                                End If
                                ' The running total for rows after the first builds on the
                                ' previous row's OutPut rather than the gross Amount. A change in
                                ' an earlier row therefore only reaches this row when this row is
                                ' recalculated as well.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                Return True
                            End If

                        ' Base is the gross Amount when OnAmount is zero or empty. Unlike the
                        ' ONAMOUNT case, this branch does not check for a zero gross Amount and
                        ' does not look at the row position.
                        Case "AMOUNT"
                            ' An OnAmount already present is kept, whatever row this is.
                            If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = _
                          Val(flx_ETotals.Item(0, "Amount"))

                            ' The only difference between the two calls is the True flag passed to
                            ' EvaluateExpression for TDS rows.
                            If (.Item(mRow, flxALCols.Behavior)).ToString().ToUpper = "TDS" Then
                                .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                                          Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                                          EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), True), CONN, _
                                                          COMPANY_DESIMALS_FORMAT)
                            Else
                                .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                                                       Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                                                       EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                                                       COMPANY_DESIMALS_FORMAT)
                            End If
                            ' In this branch, OutPut is always computed from the gross Amount,
                            ' even for rows after the first.
                            .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                            Return True

                        ' Per-piece charge. The charge is evaluated first, and the gross Amount
                        ' check only decides whether the row may be kept and how OutPut is based.
                        Case "On Pieces".ToUpper
                            'GOTO G_TOTAL CELL AND GET TOTAL NUMBER OF PIECES
                            If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = GetTotalPCS()
                            ' OnAmount here holds a count of pieces, not money, whenever it was
                            ' filled from GetTotalPCS.
                            .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                                            Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                                            EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                                            COMPANY_DESIMALS_FORMAT)
                            ' Only row 1 needs a non-zero gross Amount, because later rows take
                            ' their running total from the row above.
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0	'clear Transid
                                    .Item(mRow, flxALCols.RateAmount) = 0	'clear rate
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString().ToUpper & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString().ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""	'Reset Add/Less Description column
                                    Return False
                                Else
                                    ' Row 1's running total starts from the gross Amount.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                End If
                            Else

                                ' Later rows continue the running total from the row above.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                            End If
                            ' Reached by both row-1 success and every later row.
                            Return True
                        ' Same flow as ON PIECES, with the base count taken from GetTotalQTY.
                        Case "On Quantity".ToUpper
                            ' Uses the displayed text of OnAmount, so a blank or negative display
                            ' value is replaced by the total quantity.
                            If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = GetTotalQTY()

                            ' EvaluateExpression receives the quantity-based OnAmount together
                            ' with RateAmount and the split expression.
                            .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                                            Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                                            EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                                            COMPANY_DESIMALS_FORMAT)
                            ' As with pieces, a zero gross Amount rejects only row 1.
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString().ToUpper & "." & vbCrLf & _
                                                      "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString().ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = ""
                                    Return False
                                Else
                                    ' Row 1's OutPut uses the gross Amount as its base.
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else

                                ' Rows after the first use the previous OutPut as their base.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            Return True
                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString().ToUpper & "." & vbCrLf &
                                                      "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString().ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                Return False
                            Else

                                .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)  'money format

                                If (.Item(mRow, flxALCols.Behavior)).ToString().ToUpper = "TDS".ToUpper Then
                                    .Item(mRow, flxALCols.ALAmount) = _
                                        _COMN.GetAddlessRoundedValue( _
                                        Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                        EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), True), CONN, _
                                        COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.ALAmount) = _
                                        _COMN.GetAddlessRoundedValue( _
                                        Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                        EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                        COMPANY_DESIMALS_FORMAT)
                                End If
                                If mRow = 1 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                    Return True
                                Else
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                    Else
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                    End If
                                    Return True
                                End If
                            End If
                        ' Any other first element is taken as the Description of another Add/Less
                        ' row whose ALAmount becomes this row's base. Example: an Expression
                        ' starting with "FREIGHT" needs a row described as FREIGHT at or above
                        ' mRow.
                        Case Else
                            'FIND DESCRIPTION EXIST IN ADD/LESS GRID
                            For i As Integer = mRow To 1 Step -1
                                ' The search starts at mRow itself and walks upward, so the
                                ' nearest matching row wins. Rows below mRow are never considered.
                                If (.Item(i, flxALCols.Description)).ToString().ToUpper = sBehavVals(0).ToUpper Then
                                    sIsGstFound = True
                                    ' Only an empty, zero or negative base is replaced by the
                                    ' referenced row's ALAmount. A stored base is kept.
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = .Item(i, flxALCols.ALAmount)

                                    ' The referenced row only supplies the base. The running total
                                    ' still starts from the gross Amount for row 1, or from the
                                    ' row above otherwise.
                                    If mRow = 1 Then
                                        .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                        Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                        EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                        COMPANY_DESIMALS_FORMAT)
                                        ' Sets the result instead of returning, so the loop can be
                                        ' left with Exit For and the found flag checked
                                        ' afterwards.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                        CalculateAddLessValue = True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = _COMN.GetAddlessRoundedValue( _
                                        Val(.GetDataDisplay(mRow, flxALCols.TransID)), _
                                        EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), sBehavVals, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), CONN, _
                                        COMPANY_DESIMALS_FORMAT)
                                        ' For rows after the first, the running total continues
                                        ' from the row above, not from the referenced row.
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), sBehavVals.Length), COMPANY_DESIMALS_FORMAT) 'EDITED
                                        CalculateAddLessValue = True
                                    End If
                                    ' Stops at the first, nearest match, so duplicate Descriptions
                                    ' further up are ignored.
                                    Exit For
                                End If
                            Next
                            ' No matching row was found, so the referenced charge must be added
                            ' above this row before this one can be evaluated.
                            If sIsGstFound = False Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                ' The message names the missing Description, taken from the first
                                ' expression element, rather than the gross Amount.
                                MessageBox.Show("Evaluation Failed. " & sBehavVals(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString().ToUpper & "." & vbCrLf & _
                                                      "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString().ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                ' Before returning, focus is moved to the Description column so
                                ' the user can choose again.
                                Return False
                            Else
                                ' The return value was already set to True inside the loop.
                                Return True
                            End If
                    End Select
                Else
                    ' A single-element expression falls through here. The function then returns
                    ' the False set at the start.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With
        Catch ex As Exception
            ' Any runtime error, such as a non-numeric cell passed to CDbl, is handed to
            ' Exceptions. The result stays False unless it had already been set to True.
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            ' Runs on every exit path, including the Return statements inside the Try.
            sBehavVals = Nothing
            ' Restores the cursor set at the start, whether the row was evaluated, rejected or
            ' failed.
            Cursor = Cursors.Default
        End Try
    End Function

End Class
