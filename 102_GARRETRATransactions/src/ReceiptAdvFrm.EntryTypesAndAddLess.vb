' Fills and recalculates rows of the entry grid on the receipt form, based on the row's type id:
' -1 for a row that takes a cheque number, 0 to open the bill lister, and a positive id for an
' add/less item. RecoganizeEntryType chooses the path from the shared EntryTypeID field; an
' add/less row passes through ClearCols, then LoadALDetails, then CalculateAddLessValue, which
' evaluates the row's formula and then refreshes balances. The TypeID column written here is what
' later steps read to tell rows apart. The rest of the file enables the grid's row menu items and
' deletes selected rows, recomputing totals afterwards.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports RaldaDor.ClsRaldaDor
Imports GARRETRA.listers
Partial Public Class ReceiptAdvFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts on the value already in EntryTypeID rather than reading it from the row, so the caller
    ''' must set that field before calling.
    ''' </summary>
    Private Sub RecoganizeEntryType(ByVal mRow As Integer)
        Try

            With Me.flx_Entry
                Select Case Me.EntryTypeID
                    Case -1
                        Call Me.ClearCols(mRow)
                        Me.flx_Entry(mRow, Me.flxEcols.Bill_AlTransID) = -1
                        Me.flx_Entry(mRow, Me.flxEcols.TypeID) = -1
                        Call Me.IncrementChequeNo()
                        ' The prefill below runs only when the grid's Tag is False. For a later
                        ' row, the credit amount is seeded from the previous row's running
                        ' balance.
                        If .Tag = False Then
                            If mRow > 1 Then
                                Me.flx_Entry(mRow, Me.flxEcols.CrAmount) = Me.flx_Entry(mRow - 1, Me.flxEcols.Balance)
                            ElseIf mRow = 1 Then
                                ' On the first row, a negative party balance goes into credit and
                                ' any other balance into debit. Either amount is filled only when
                                ' it is still zero, so a figure the user typed is kept.
                                If Val(Me.lbl_txt_Prty_Bal.Text) < 0 Then

                                    If Val(Me.flx_Entry(mRow, Me.flxEcols.CrAmount)) = 0 Then Me.flx_Entry(mRow, Me.flxEcols.CrAmount) = Val(Me.lbl_txt_Prty_Bal.Text)

                                Else
                                    If Val(Me.flx_Entry(mRow, Me.flxEcols.DrAmount)) = 0 Then Me.flx_Entry(mRow, Me.flxEcols.DrAmount) = Val(Me.lbl_txt_Prty_Bal.Text)
                                End If
                            End If
                        End If
                        ' Moves the cursor to the bill/cheque number column so the user can type
                        ' it next.
                        .Col = Me.flxEcols.BillOrCheqno

                    Case 0
                        Call Me.ShowBillLister(True)
                    Case Else
                        Call Me.ClearCols(mRow)
                        ' LoadALDetails returns -2 when no definition matches, and that value is
                        ' then stored as the row's TypeID. CalculateAddLessValue only acts on
                        ' TypeIDs above zero, so an unmatched row gets no amount.
                        Me.EntryTypeID = Me.LoadALDetails(Me.flx_Entry(mRow, Me.flxEcols.Type), mRow)

                        Me.flx_Entry(mRow, Me.flxEcols.TypeID) = Me.EntryTypeID

                        .Col = Me.flxEcols.SideDays
                End Select

            End With

        Catch ex As Exception
            Call Me.Exceptions(ex.Message, "RecoganizeEntryType")
        End Try
    End Sub
    ''' <summary>
    ''' Resets every column from BillOrCheqno to the last one, so the columns to the left of it,
    ''' including the type text, are kept.
    ''' </summary>
    Private Sub ClearCols(ByVal mRow As Integer)
        Try
            With Me.flx_Entry
                For k As Integer = Me.flxEcols.BillOrCheqno To .Cols.Count - 1
                    ' The date column is reset to the form's date, not blanked.
                    If k = Me.flxEcols.BillOrCheqDate Then
                        .Item(mRow, k) = Me.txtmsk_Date.Text
                    ElseIf k = Me.flxEcols.DrAmount Then
                        ' A positive debit is kept (500 stays 500), while zero or negative debits
                        ' are cleared. Other columns get "" or 0 to match the column's data type.
                        If Val(.Item(mRow, Me.flxEcols.DrAmount)) <= 0 Then
                            If .Cols(k).DataType Is GetType(String) Then
                                .Item(mRow, k) = ""
                            Else
                                .Item(mRow, k) = 0
                            End If

                        End If

                    Else
                        If .Cols(k).DataType Is GetType(String) Then
                            .Item(mRow, k) = ""
                        Else
                            .Item(mRow, k) = 0
                        End If
                    End If
                Next k
                ' Runs after the reset so the bill information reflects the cleared row.
                Me.RemoveAndAddBillInfo()
            End With
        Catch ex As Exception
            Call Me.Exceptions(ex.Message, "ClearCols")
        End Try
    End Sub
    Private Function LoadALDetails(ByVal ALDesc As String, ByVal mRow As Integer) As Integer
        Dim mALTransId As Integer = -2
        Dim Dt As New DataTable
        Dim Dr() As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            Call Me.ShowProcess(True, "Loading Add/Less Descriptions...")
            ' Single quotes are doubled so the description can sit inside the quoted filter
            ' literal; O'Neil becomes O''Neil. Only the first matching row is used.
            Dr = Me._DSt_EntryTypes.Tables(0).Select("ALDescptn='" & Replace(ALDesc, "'", "''") & "'")

            With Me.flx_Entry
                If Dr.Length > 0 Then
                    ' The same id goes into both Bill_AlTransID and TypeID. TypeID has to be
                    ' positive before CalculateAddLessValue is called below, or that call does
                    ' nothing.
                    .Item(mRow, Me.flxEcols.Bill_AlTransID) = Dr(0).Item("TrnasID")
                    .Item(mRow, Me.flxEcols.TypeID) = Dr(0).Item("TrnasID")

                    ' Null database fields become "" or 0. The rate is put in the SideDays column,
                    ' and it is passed to the evaluator as its first numeric argument.
                    .Item(mRow, Me.flxEcols.Remarks) = IIf(IsDBNull(Dr(0).Item("ALRemark")) = True, "", Dr(0).Item("ALRemark"))
                    .Item(mRow, Me.flxEcols.SideDays) = IIf(IsDBNull(Dr(0).Item("RateAmount")) = True, 0, Dr(0).Item("RateAmount"))

                    .Item(mRow, Me.flxEcols.Expression) = IIf(IsDBNull(Dr(0).Item("ALFormula")) = True, "", Dr(0).Item("ALFormula"))
                    .Item(mRow, Me.flxEcols.ALBehaviour) = IIf(IsDBNull(Dr(0).Item("ALBehavior")) = True, "", Dr(0).Item("ALBehavior"))
                    .Item(mRow, Me.flxEcols.ALKind) = IIf(IsDBNull(Dr(0).Item("ALOutput")) = True, "", Dr(0).Item("ALOutput"))
                    .Item(mRow, Me.flxEcols.ALAccountID_Paydays) = IIf(IsDBNull(Dr(0).Item("AcTrnasID")) = True, "", Dr(0).Item("AcTrnasID"))
                    mALTransId = Dr(0).Item("TrnasID")
                    Call Me.CalculateAddLessValue(mRow, False)
                End If
            End With

        Catch ex As Exception
            Call Me.Exceptions(ex.Message, "LoadBillDetails")
        Finally
            Dt.Dispose()
            Erase Dr
            Call Me.ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return mALTransId
    End Function
    ''' <summary>
    ''' Takes the base amount from the text before the first ';' in the row's formula. "OnAmount"
    ''' uses the previous row's balance, "Amount" uses the gross from GetBillAmountAsGross, and any
    ''' other text must match the Type of another add/less row, whose ALAmount becomes the base.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer, ByVal ForceToChange As Boolean) As Boolean
        CalculateAddLessValue = False
        Dim arrResult() As String = Nothing
        Dim BillOrChqDateMended As Boolean = False
        Dim Result As Double = 0.0
        Try
            With Me.flx_Entry
                ' Rows with TypeID -1 or 0 are skipped, so only add/less rows are calculated.
                If Not IsNothing(.Item(mRow, Me.flxEcols.TypeID)) And .Item(mRow, Me.flxEcols.TypeID) > 0 Then
                    Me.Cursor = Cursors.WaitCursor
                    Call Me.ShowProcess(True, "Calculating Add/Less Amount...")
                    If .Item(mRow, Me.flxEcols.TypeID) > 0 Then
                        ' Clears the old debit and add/less amount first, so an earlier result
                        ' does not survive if the behaviour has changed.
                        .Item(mRow, Me.flxEcols.DrAmount) = ""
                        .Item(mRow, Me.flxEcols.ALAmount) = ""
                        arrResult = .Item(mRow, Me.flxEcols.Expression).ToString.Split(";"c)
                        ' A formula with no ';' splits into one part and is reported as invalid.
                        ' Names are compared in upper case, so "amount;..." matches the "Amount"
                        ' case.
                        If arrResult.Length > 1 Then
                            Select Case arrResult(0).ToUpper
                                Case "OnAmount".ToUpper
                                    ' The base is filled only when IntPerc is zero or empty and
                                    ' the row is not the first one, so a base the user typed in
                                    ' IntPerc is kept.
                                    If Val(.Item(mRow, Me.flxEcols.IntPerc)) = 0 Then
                                        If mRow > 1 Then
                                            .Item(mRow, Me.flxEcols.OutPut) = .Item(mRow - 1, Me.flxEcols.Balance)
                                            .Item(mRow, Me.flxEcols.IntPerc) = .Item(mRow, Me.flxEcols.OutPut)
                                        End If
                                    End If
                                    Result = Me.EvaluatEv.EvaluateExpression(Me.flx_Entry, Val(.Item(mRow, Me.flxEcols.SideDays)), Val(.Item(mRow, Me.flxEcols.IntPerc)), .Item(mRow, Me.flxEcols.Expression), mRow, .Item(mRow, Me.flxEcols.ALKind), _RoundOffBills)

                                    ' "add" results go to debit, while "less" and "tds" results go
                                    ' to credit. Any other behaviour leaves both amounts empty
                                    ' after the clearing above, and balances are recomputed
                                    ' anyway.
                                    Select Case .Item(mRow, Me.flxEcols.ALBehaviour).ToString.ToUpper
                                        Case "add".ToUpper
                                            .Item(mRow, Me.flxEcols.DrAmount) = Result
                                            .Item(mRow, Me.flxEcols.ALAmount) = Result
                                        Case "less".ToUpper, "tds".ToUpper
                                            .Item(mRow, Me.flxEcols.CrAmount) = Result
                                            .Item(mRow, Me.flxEcols.ALAmount) = Result
                                    End Select
                                    Call Me.CalculateBalances()
                                Case "Amount".ToUpper

                                    If Val(.Item(mRow, Me.flxEcols.IntPerc)) = 0 Then
                                        If mRow > 1 Then
                                            .Item(mRow, Me.flxEcols.OutPut) = Me.GetBillAmountAsGross
                                            .Item(mRow, Me.flxEcols.IntPerc) = .Item(mRow, Me.flxEcols.OutPut)
                                        End If
                                    End If
                                    Result = Me.EvaluatEv.EvaluateExpression(Me.flx_Entry, Val(.Item(mRow, Me.flxEcols.SideDays)), Val(.Item(mRow, Me.flxEcols.IntPerc)), .Item(mRow, Me.flxEcols.Expression), mRow, .Item(mRow, Me.flxEcols.ALKind), _RoundOffBills)

                                    Select Case .Item(mRow, Me.flxEcols.ALBehaviour).ToString.ToUpper
                                        Case "add".ToUpper
                                            .Item(mRow, Me.flxEcols.DrAmount) = Result
                                            .Item(mRow, Me.flxEcols.ALAmount) = Result
                                        Case "less".ToUpper, "tds".ToUpper
                                            .Item(mRow, Me.flxEcols.CrAmount) = Result
                                            .Item(mRow, Me.flxEcols.ALAmount) = Result
                                    End Select
                                    Call Me.CalculateBalances()
                                Case Else
                                    ' Searches every add/less row for one whose Type equals the
                                    ' formula's first part. For example, if the formula starts
                                    ' with DISCOUNT and a DISCOUNT row holds an ALAmount of 200,
                                    ' the base is 200. Only the first match is used.
                                    For kex As Integer = 1 To .Rows.Count - 1

                                        If .Item(kex, Me.flxEcols.TypeID) >= 1 Then
                                            If arrResult(0).ToUpper = .Item(kex, Me.flxEcols.Type).ToString.ToUpper Then
                                                BillOrChqDateMended = True

                                                If Val(.Item(mRow, Me.flxEcols.IntPerc)) = 0 Then
                                                    If mRow > 1 Then
                                                        .Item(mRow, Me.flxEcols.OutPut) = .Item(kex, Me.flxEcols.ALAmount)
                                                        .Item(mRow, Me.flxEcols.IntPerc) = .Item(mRow, Me.flxEcols.OutPut)
                                                    End If
                                                End If
                                                Result = Me.EvaluatEv.EvaluateExpression(Me.flx_Entry, Val(.Item(mRow, Me.flxEcols.SideDays)), Val(.Item(mRow, Me.flxEcols.IntPerc)), .Item(mRow, Me.flxEcols.Expression), mRow, .Item(mRow, Me.flxEcols.ALKind), _RoundOffBills)

                                                Select Case .Item(mRow, Me.flxEcols.ALBehaviour).ToString.ToUpper
                                                    Case "add".ToUpper
                                                        .Item(mRow, Me.flxEcols.DrAmount) = Result
                                                        .Item(mRow, Me.flxEcols.ALAmount) = Result
                                                    Case "less".ToUpper, "tds".ToUpper
                                                        .Item(mRow, Me.flxEcols.CrAmount) = Result
                                                        .Item(mRow, Me.flxEcols.ALAmount) = Result
                                                End Select
                                                Call Me.CalculateBalances()
                                                Exit For

                                            End If
                                        End If
                                    Next
                                    ' When no row matches, nothing is calculated and the user is
                                    ' told which description is needed.
                                    If BillOrChqDateMended = False Then
                                        MessageBox.Show("Evaluation failed. " & arrResult(0).ToUpper & " required to calculate " & .Item(mRow, Me.flxEcols.Type).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, Me.flxEcols.Type).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                        Else
                            Call Me.Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Call Me.Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            Erase arrResult
            Call Me.ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Adds up the debit of every row with TypeID 0. A TypeID -1 row counts only while the running
    ''' total is still zero. For example, rows [-1: 1000, 0: 500] give 1500, but rows [0: 500, -1:
    ''' 1000] give 500. An empty grid gives 0.
    ''' </summary>
    Private Function GetBillAmountAsGross() As Double
        GetBillAmountAsGross = 0.00
        Try
            With Me.flx_Entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(i, Me.flxEcols.TypeID)) Then
                        If .Item(i, Me.flxEcols.TypeID) = 0 Then
                            GetBillAmountAsGross += Val(.Item(i, Me.flxEcols.DrAmount))
                        End If

                        ' This check runs after each row, so it depends on row order as the
                        ' example above shows.
                        If GetBillAmountAsGross = 0.0 Then

                            If .Item(i, Me.flxEcols.TypeID) = -1 Then
                                GetBillAmountAsGross += Val(.Item(i, Me.flxEcols.DrAmount))
                            End If
                        End If
                    End If

                Next
            End With


        Catch ex As Exception
            Call Me.Exceptions(ex.Message, "GetSelectedBillTotal")
        End Try
    End Function
    ''' <summary>
    ''' Inserting at the end is always allowed. Inserting at a position needs at least one row after
    ''' row 0, which the loops in this file skip.
    ''' </summary>
    Private Sub SetContextMenu()
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.InsertRowAtLastToolStripMenuItem.Enabled = True
            Me.InsertRowAthereToolStripMenuItem.Enabled = False
            Me.RemoveCurrentRowToolStripMenuItem.Enabled = False

            With Me.flx_Entry
                If .Rows.Count > 1 Then
                    Me.InsertRowAthereToolStripMenuItem.Enabled = True

                    ' Removal is enabled once any row is selected, and the loop stops after the
                    ' first one.
                    For Each ro As C1.Win.C1FlexGrid.Row In .Rows.Selected
                        Me.RemoveCurrentRowToolStripMenuItem.Enabled = True
                        Exit For
                    Next
                End If
                .Focus()
            End With
        Catch ex As Exception
            Call Me.Exceptions(ex.Message, "SetContextMenu")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub RemoveSelectedRows()
        Dim k As Integer
        Dim flag As Boolean = False
        Dim cnt As Integer = 0
        Dim ro As C1.Win.C1FlexGrid.Row
        Try
            ' Does nothing when the grid has only row 0. The confirmation defaults to No.
            If Me.flx_Entry.Rows.Count > 1 Then

                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    With Me.flx_Entry
                        ' Redraw is turned off during removal and turned back on afterwards, so
                        ' the grid is not repainted once for each deleted row.
                        .Redraw = False
                        For Each ro In .Rows.Selected
                            ' The check stops after the first selected row with TypeID -1. After
                            ' that, the flag records that at least one such row was removed.
                            If cnt = 0 Then
                                If Val(.Item(ro.Index, Me.flxEcols.TypeID)) = -1 Then
                                    flag = True
                                    cnt = 1
                                End If
                            End If
                            .Rows.Remove(ro.Index)
                        Next

                        .Redraw = True
                        ' Bill information and balances are rebuilt after removal, because the
                        ' removed rows may have fed the balances of later rows.
                        Me.RemoveAndAddBillInfo()
                        Me.CalculateBalances()

                        ' CheckAnyALDExists is called only when a TypeID -1 row was among those
                        ' removed.
                        If flag = True Then Me.CheckAnyALDExists(True, 0)
                    End With
                End If

            End If
        Catch ex As Exception
            Call Me.Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' Serial numbers and totals are refreshed in Finally, so this also happens when the
            ' user cancels or the removal fails.
            Call Me.SetGrdSrNosAndTotals()
            k = Nothing
            flag = Nothing
            cnt = Nothing
            ro = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
