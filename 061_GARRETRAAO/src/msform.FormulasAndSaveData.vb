' Recomputes the formula columns of one row of the entry grid and refreshes the totals grid, then
' saves that row. Saving runs a fixed chain: formulas, validation, the bill master record, pending
' amounts, the transactions, and a final transaction save. Each step runs only if the one before
' it succeeded, and the progress bar advances by one after each of the four save steps. The grid
' and the Save button are disabled for the whole run and restored in Finally. Two helpers split a
' bill number into its digits and its other characters.
Imports GARRETRA.AO.CmnFunctions.CmnFunctions
Imports GARRETRA.AO.CmnFunctions.EvaluateExpression
Imports GARRETRA.AO.SysConfig.SysConfig
Imports GARRETRA.AO.DBFunctions.DBFunctions
Imports GARRETRA.AO.DBConnection.DBConnection
Imports GARRETRA.AO.Options.AOOptions
Imports GARRETRA.AO.CmnFunctions
Imports GARRETRA.AO.SystemTypes.M
Imports GARRETRA.AO.FixedAssets.FixedAssets
Partial Public Class msform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns are visited left to right, so a formula can read values already recomputed this pass
    ''' in columns to its left. UserData holds "|"-separated parts: part 3 is the formula, part 2 is
    ''' the totals flag, and part 1 decides whether Amount is zeroed. If a column has fewer than
    ''' four parts, the exception is reported and the remaining columns are skipped.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim Params() As String = Nothing
        Try
            With flx_entry
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 1 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not IsNothing(.Cols(i).UserData) Then
                            Params = .Cols(i).UserData.ToString().Split("|"c)
                            If Params(3).Trim.Length > 0 Then
                                ' The prefix test ignores case, so "iif{" also goes to the
                                ' multi-decision evaluator.
                                If Mid(Params(3).ToString(), 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(i).Name.ToUpper = "Amount".ToUpper Then
                                        ' Amount is evaluated only when a RATE column exists and
                                        ' this row's rate is above 0. If the rate is 0 or blank
                                        ' and part 1 is "0", Amount is forced to 0; otherwise it
                                        ' keeps its old value.
                                        If Not FindColumn("RATE") < 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_entry(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_entry, mRow, Params(3)), .Cols(i).Format)
                                            ElseIf Params(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_entry(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_entry, mRow, Params(3)), .Cols(i).Format)
                                    End If
                                ElseIf .Cols(i).Name.ToUpper = "Rate".ToUpper Then
                                    ' The Rate column ignores its formula text and takes the
                                    ' computed VAT rate, but it still reaches here only when that
                                    ' text is non-empty.
                                    flx_entry(mRow, i) = Format(EvaluatEv.ComputeItemVATRate(flx_entry, mRow, i, "30/06/2017", 0), .Cols(i).Format)
                                ElseIf .Cols(i).Name.ToUpper = "Amount".ToUpper Then
                                    If Not FindColumn("RATE") < 0 Then
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx_entry(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_entry, mRow, Params(3), "", 0, 0, False), .Cols(i).Format)
                                        ElseIf Params(1) = "0" Then
                                            .Item(mRow, "Amount") = 0
                                        End If
                                    End If
                                Else
                                    flx_entry(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_entry, mRow, Params(3), "", 0, 0, False), .Cols(i).Format)
                                End If
                            End If
                            ' The total is rebuilt from every data row, not only the edited one.
                            ' For example, rows holding 10 and 20.5 give 30.5, formatted with the
                            ' totals grid's column format.
                            If Params(2) = "1" Then
                                flx_ETotals(0, i) = 0.0
                                For j As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals(0, i) = Format(Val(flx_ETotals(0, i)) + Val(.Item(j, i)), flx_ETotals.Cols(i).Format)
                                Next
                            Else
                                ' Columns without the totals flag show a blank total rather than
                                ' 0.
                                flx_ETotals(0, i) = ""
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            Params = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Function SaveData(ByVal mrow As Integer) As Boolean
        Dim Res As Boolean = False
        Dim BillID As Integer = 0
        Dim VoucherNo As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            btn_save.Enabled = False
            flx_entry.Enabled = False
            ' The cash-sale state is set before anything is saved, so the later steps see it for
            ' this save.
            CASH_SALE = Check_Bill_Can_Clear()
            probar.Value = 0
            probar.Maximum = 4
            ' Formulas are recomputed first, so validation and every save step read current
            ' values.
            EvaluatateFormulaAndTotals(mrow)
            If ValidateRow((mrow)) = True Then
                probar.Visible = True
                lbl_pro_msg.Text = "Saving..."
                Application.DoEvents()
                BillID = SaveInBillMaster(mrow, VoucherNo)
                ' A bill ID of 0 or less stops the chain before anything else is written.
                If BillID > 0 Then
                    probar.Value += 1
                    Application.DoEvents()
                    ' The ID and voucher are written into the row because SaveTransactions
                    ' receives only the row index. The same voucher value also fills DESIGN_ID.
                    flx_entry(mrow, "BILLTRANSID") = BillID
                    flx_entry(mrow, "VOUCHER") = VoucherNo
                    flx_entry(mrow, "DESIGN_ID") = VoucherNo
                    ' UpdatePending rethrows on failure, which sends control to Catch and returns
                    ' False.
                    UpdatePending(mrow, BillID)
                    probar.Value += 1
                    Application.DoEvents()
                    If SaveTransactions(mrow) = True Then
                        probar.Value += 1
                        Application.DoEvents()
                        If SaveGARRETRATranssaction(mrow, BillID, VoucherNo) = True Then
                            Res = True
                            ' Blue text marks the row as saved.
                            flx_entry.GetCellRange(mrow, 1, mrow, flx_entry.Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                            probar.Value += 1
                            Application.DoEvents()
                            MessageBox.Show("Sale Voucher has been saved successfully." & vbCrLf & "Note the Voucher Number [ " & VoucherNo.ToString() & " ] for further reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            Res = False
            Exceptions(ex.Message, "SaveData")
        Finally
            ' Runs on success and failure alike, so the form is always usable again afterwards.
            probar.Visible = False
            lbl_pro_msg.Text = ""
            btn_save.Enabled = True
            flx_entry.Enabled = True
            flx_entry.Focus()
            Me.Cursor = Cursors.Default

        End Try
        Return Res
    End Function
    ''' <summary>
    ''' Each amount is written only when its column exists. A failure here is reported and raised
    ''' again, so SaveData stops.
    ''' </summary>
    Private Sub UpdatePending(ByVal mrow As Integer, ByVal billid As Integer)
        Dim SQry As String = ""
        Try
            With flx_entry
                If SearchColumns("RECD_AMT") = True Then
                    ' The value comes from the cell's displayed text through Val, so a blank cell
                    ' stores 0.
                    SQry = "UPDATE billmaster SET RecPayAmount=" & Val(.GetDataDisplay(mrow, "RECD_AMT")) & " WHERE TrnasID=" & billid & ";"
                    Services.ExecuteQuery(SQry, True, CONN)
                End If
                If SearchColumns("RG_AMT") = True Then
                    SQry = "UPDATE billmaster SET RG_AMT=" & Val(.GetDataDisplay(mrow, "RG_AMT")) & " WHERE TrnasID=" & billid & ";"
                    Services.ExecuteQuery(SQry, True, CONN)
                End If
                If SearchColumns("RG_PAID") = True Then
                    SQry = "UPDATE billmaster SET RG_PAID=" & Val(.GetDataDisplay(mrow, "RG_PAID")) & " WHERE TrnasID=" & billid & ";"
                    Services.ExecuteQuery(SQry, True, CONN)
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "UpdatePending")
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Keeps only the digit characters, after a leading "0". For example, "A12B3" builds "0123",
    ''' which gives 123. An empty input leaves "0", which gives 0.
    ''' </summary>
    Private Function GetNumeralBillNo(ByVal BNO As String) As Integer
        Dim RNO As String = "0"
        Dim CTRL As Object
        Try
            For i = 1 To BNO.Trim.Length
                CTRL = Mid(BNO.Trim, i, 1)
                If IsNumeric(CTRL) Then
                    RNO = RNO & CStr(CTRL)
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            CTRL = Nothing
        End Try
        ' More digits than an Integer holds give 0.
        Dim BillNo As Integer = 0
        Integer.TryParse(RNO, BillNo)
        Return BillNo
    End Function
    ''' <summary>
    ''' Keeps only the non-digit characters and upper-cases them. For example, "a12b3" gives "AB",
    ''' and an all-digit input gives an empty string.
    ''' </summary>
    Private Function GetStringBillNo(ByVal BNO As String) As String
        Dim RNO As String = ""
        Dim ctrl As String = ""
        Try
            For i = 1 To BNO.Trim.Length
                ctrl = Mid(BNO.Trim, i, 1)
                If Not IsNumeric(ctrl) Then
                    RNO = RNO & ctrl
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetStringBillNo")
        Finally
            ctrl = Nothing
        End Try
        Return RNO.ToUpper
    End Function
End Class
