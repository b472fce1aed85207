' Handles editing in the entry grid flx_entry. After each cell edit it fills linked ID columns
' from account listers or from add/less master data, then validates the row. It then moves the
' cursor to the next editable column, and saves the row when the end of the row is reached.
' MoveToNextCol picks the next stop by skipping hidden columns and cells painted BCKCOLOR, and its
' -1/-2 results tell the edit handler whether to add a new row or step to the next one.
' CalculateAddLess looks up the add/less rule through GetAddLessData and writes the charge and the
' final AMOUNT back into the row. BeforeEdit locks the other columns until the row has an account
' ID, and AfterRowColChange shows or hides the account tip panel.
Imports System.Math, System.Data.OleDb, System.Drawing.Printing, System.Object
Imports GARRETRA.Options, GARRETRA.Common, GARRETRA.AO.Enumerations, GARRETRA.AO.Utility
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid.UltraGridRow
Imports Infragistics.Win.UltraWinComboBox.UltraComboBox

Partial Public Class msform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every exit path, including each Exit Sub inside the column cases, runs the Finally block. So
    ''' formulas, totals and the add/less charge are recomputed after any edit.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_entry.AfterEdit
        Try
            With flx_entry
                Dim mx As Integer
                Select Case .Cols(e.Col).Name.ToUpper
                    Case "VOUCHER"
                        ' A passing VOUCHER validation jumps straight to PARTY. A failure falls
                        ' through to the normal next-column move.
                        If ValidateRow(e.Row, DFILEDS.VOUCHER) = True Then
                            .Col = .Cols("PARTY").Index
                            Exit Sub
                        End If
                    Case "PARTY"
                        Dim frm As New accountLister.listerfrm, dtselect As New DataTable
                        Try
                            ' The typed cell text is the lister's search text. The first returned
                            ' row supplies the display name, and its TrnasID becomes AL_AC_ID,
                            ' which BeforeEdit requires to be non-zero before the rest of the row
                            ' can be edited.
                            dtselect = frm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.MasterBase, .GetDataDisplay(e.Row, "PARTY"), "0", COMPANY_ID, CONN, 0, Val(txt_account.Tag), accountLister.listerfrm.BillEnum.All, "", accountLister.listerfrm.BillStatEnum.All, False, False, "", False, True, False)
                            If dtselect.Rows.Count > 0 Then
                                .SetData(e.Row, "PARTY", dtselect.Rows(0).Item("Account"))
                                .SetData(e.Row, "AL_AC_ID", Val(dtselect.Rows(0).Item("TrnasID")))
                                ' The tip panel is placed 3 pixels below the current cell and
                                ' lined up with the PARTY column. The grid and gp_entry offsets
                                ' are added to the cell position.
                                ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, Val(.GetDataDisplay(e.Row, "AL_AC_ID")))
                            Else
                                ' An empty selection clears both name and ID, which keeps the
                                ' other columns of the row locked in BeforeEdit.
                                .SetData(e.Row, "PARTY", "")
                                .SetData(e.Row, "AL_AC_ID", 0)
                            End If
                        Catch ex As Exception
                            Exceptions(ex.Message, "Load Source Account Lister")
                        Finally
                            ' dtselect holds whatever LoadLister returned, or the initial empty
                            ' table if it threw. Either way it is disposed along with the lister
                            ' form.
                            dtselect.Dispose()
                            frm.Dispose()
                        End Try
                        If ValidateRow(e.Row, DFILEDS.PARTY) = True Then
                            .Col = .Cols("DESIGN_IMG").Index
                            Exit Sub
                        End If
                    Case "BROKER"
                        Dim frm As New accountLister.listerfrm, dtselect As New DataTable
                        Try
                            ' The broker lookup works like PARTY but searches by the edited cell's
                            ' text and stores the ID in BCD. It shows no tip and always continues
                            ' to the next-column move.
                            dtselect = frm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.MasterBase, .GetDataDisplay(e.Row, e.Col), "0", COMPANY_ID, CONN, 0, Val(txt_account.Tag), accountLister.listerfrm.BillEnum.All, "", accountLister.listerfrm.BillStatEnum.All, False, False, "", False, True, False)
                            If dtselect.Rows.Count > 0 Then
                                .SetData(e.Row, "BROKER", dtselect.Rows(0).Item("Account"))
                                .SetData(e.Row, "BCD", Val(dtselect.Rows(0).Item("TrnasID")))
                            Else
                                .SetData(e.Row, "BROKER", "")
                                .SetData(e.Row, "BCD", 0)
                            End If
                        Catch ex As Exception
                            Exceptions(ex.Message, "Load Broker Lister")
                        Finally
                            dtselect.Dispose()
                            frm.Dispose()
                        End Try
                    Case "DESIGN_IMG"
                        ' The sense here is inverted: a failed BILL validation sends the cursor to
                        ' BILLDT, and a success proceeds normally.
                        If ValidateRow(e.Row, DFILEDS.BILL) = False Then
                            .Col = .Cols("BILLDT").Index
                            Exit Sub
                        End If
                    Case "BILLDT"
                        ' A failed bill date check leaves the cursor where it is.
                        If ValidateRow(e.Row, DFILEDS.BILLDATE) = False Then
                            Exit Sub
                        End If
                    Case "AL_DESC"
                        ' Any description other than NONE is looked up. CalculateAddLess returns
                        ' False only after an exception; an unknown description still returns
                        ' True.
                        If .GetDataDisplay(e.Row, e.Col).ToUpper <> "NONE" Then
                            If CalculateAddLess(e.Row) = True Then
                            Else
                                MessageBox.Show("Add/Less description not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        Else
                            ' NONE clears the add/less IDs, rate, charge and discount base, sets
                            ' POST to "0" and KIND to TDS.
                            flx_entry.SetData(e.Row, "PARTY_ID", 0)
                            flx_entry.SetData(e.Row, "AL_ID", 0)
                            flx_entry.SetData(e.Row, "VATPERCENTAGE", 0)
                            flx_entry.SetData(e.Row, "VATAMT", 0)
                            flx_entry.SetData(e.Row, "DISAMT", 0)
                            flx_entry.SetData(e.Row, "POST", "0")
                            flx_entry.SetData(e.Row, "KIND", "TDS")
                        End If
                End Select
                ' -2 means the end of a row that is not the last one: after a successful save the
                ' cursor goes to PARTY on the next row. -1 means the end of the last row, and a
                ' successful save appends a new row. A failed save leaves the cursor in place. Any
                ' other value is the column to move to.
                mx = MoveToNextCol(e.Row, e.Col)
                If mx = -2 Then
                    If SaveData(e.Row) = True Then
                        .Focus()
                        .Row = e.Row + 1
                        .Col = .Cols("PARTY").Index
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                ElseIf mx = -1 Then
                    If SaveData(e.Row) = True Then
                        InsertNewRow(True)
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                Else
                    .Col = mx
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            ' Errors are reported under the caption AE, and the Finally block still recalculates.
            Exceptions(ex.Message, "AE")
        Finally
            EvaluatateFormulaAndTotals(e.Row)
            If SearchColumns("AL_DESC") = True Then CalculateAddLess(e.Row)
        End Try
    End Sub

    Private Function GetAddLessData(ByVal pALDesc As String) As DataTable
        Dim mCmd = ""
        ' The return value is an empty table before the query runs, so a failed query yields a
        ' table with no rows rather than Nothing.
        GetAddLessData = New DataTable
        Try
            ' Nothing becomes an empty string and is escaped with MySqlHelper.EscapeString before
            ' it goes into the quoted literal. Whole matching addless_master rows are returned.
            mCmd = "select * from addless_master where (ALDescptn='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(pALDesc, "")) & "');"
            GetAddLessData = Services.ExecuteQuery(mCmd, CONN).Tables(0)
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessData")
        End Try
    End Function

    Private Function CalculateAddLess(ByVal mRow As Integer) As Boolean
        CalculateAddLess = False
        Dim dtALDesc As DataTable, mVal As Double
        ' The lookup sits outside the Try, but GetAddLessData traps its own errors and returns an
        ' empty table instead.
        dtALDesc = GetAddLessData(flx_entry.GetDataDisplay(mRow, "AL_DESC"))
        Dim mALOutput, mALBehavior, mALLogic, mACPosting As String,
            mTrnasID, mACTrnasID, mRoundedDecmls As Integer,
            mRateAmount, mGross, mDis As Double
        Try
            If dtALDesc.Rows.Count > 0 Then
                mGross = Val(flx_entry.GetDataDisplay(mRow, "GROSSAMT"))
                mDis = Val(flx_entry.GetDataDisplay(mRow, "DISAMT"))
                mALOutput = dtALDesc.Rows(0).Item("ALOutput")
                mALBehavior = dtALDesc.Rows(0).Item("ALBehavior")
                mALLogic = dtALDesc.Rows(0).Item("rndmode")
                ' mACPosting is a String, so the numeric value of ALAcPosting is kept in text form
                ' and written to POST.
                mACPosting = Val(dtALDesc.Rows(0).Item("ALAcPosting"))
                mTrnasID = Val(dtALDesc.Rows(0).Item("TrnasID"))
                mACTrnasID = Val(dtALDesc.Rows(0).Item("AcTrnasID"))
                mRoundedDecmls = Val(dtALDesc.Rows(0).Item("rmddesml"))
                mRateAmount = Val(dtALDesc.Rows(0).Item("RateAmount"))


                ' A zero DISAMT is treated as a charge base equal to the full gross, so GROSSAMT
                ' is copied in and read back. For example, gross 1000 with DISAMT 0 gives a base
                ' of 1000.
                If mDis = 0 Then flx_entry.SetData(mRow, "DISAMT", mGross)
                mDis = Val(flx_entry.GetDataDisplay(mRow, "DISAMT"))

                ' PARTY_ID receives the posting account's AcTrnasID, and AL_ID receives the master
                ' row's own TrnasID.
                flx_entry.SetData(mRow, "PARTY_ID", mACTrnasID)
                flx_entry.SetData(mRow, "AL_ID", mTrnasID)
                ' A non-zero percentage already on the row is kept, and the table rate fills the
                ' cell only when it is zero. The charge below is computed from this cell's rate.
                If Val(flx_entry.GetData(mRow, "VATPERCENTAGE")) = 0 Then flx_entry.SetData(mRow, "VATPERCENTAGE", mRateAmount)
                mRateAmount = Val(flx_entry.GetData(mRow, "VATPERCENTAGE"))

                flx_entry.SetData(mRow, "POST", mACPosting)
                flx_entry.SetData(mRow, "KIND", mALBehavior)

                ' PERCENTAGE divides by 100: base 1000 at rate 5 gives 50. DEFAULT multiplies
                ' directly: base 10 at rate 2.5 gives 25. Any other output type leaves mVal at 0.
                Select Case mALOutput.ToUpper
                    Case "PERCENTAGE"
                        mVal = (mDis * mRateAmount) / 100
                        ' ROUND-OFF and ROUND-UP round to the master's rmddesml decimal count
                        ' through GetRoundedValue. Any other mode rounds to 2 places with
                        ' Math.Round, which rounds midpoints to even.
                        Select Case mALLogic.ToUpper
                            Case "ROUND-OFF"
                                mVal = _COMNFNC.GetRoundedValue(GARRETRA.Common.Enumerations.RndMode.RoundOff, mRoundedDecmls, mVal, "0.00")
                            Case "ROUND-UP"
                                mVal = _COMNFNC.GetRoundedValue(GARRETRA.Common.Enumerations.RndMode.RoundUp, mRoundedDecmls, mVal, "0.00")
                            Case Else
                                mVal = Math.Round(mVal, 2)
                        End Select
                    Case "DEFAULT"
                        mVal = mDis * mRateAmount
                        Select Case mALLogic.ToUpper
                            Case "ROUND-OFF"
                                mVal = _COMNFNC.GetRoundedValue(GARRETRA.Common.Enumerations.RndMode.RoundOff, mRoundedDecmls, mVal, "0.00")
                            Case "ROUND-UP"
                                mVal = _COMNFNC.GetRoundedValue(GARRETRA.Common.Enumerations.RndMode.RoundUp, mRoundedDecmls, mVal, "0.00")
                            Case Else
                                mVal = Math.Round(mVal, 2)
                        End Select
                End Select

                flx_entry.SetData(mRow, "VATAMT", mVal)
                ' The charge is computed on DISAMT but applied to GROSSAMT. TDS leaves AMOUNT at
                ' gross, LESS subtracts (1000 - 50 = 950), and every other behavior adds (1000 +
                ' 50 = 1050).
                Select Case mALBehavior.ToUpper
                    Case "TDS"
                        flx_entry.SetData(mRow, "AMOUNT", mGross)
                    Case "LESS"
                        flx_entry.SetData(mRow, "AMOUNT", mGross - mVal)
                    Case Else
                        flx_entry.SetData(mRow, "AMOUNT", mGross + mVal)
                End Select
                CalculateAddLess = True
            Else
                ' With no matching master row, AMOUNT simply mirrors GROSSAMT and the call still
                ' counts as success.
                flx_entry.SetData(mRow, "AMOUNT", flx_entry.GetData(mRow, "GROSSAMT"))
                CalculateAddLess = True
            End If
        Catch ex As Exception
            ' Any failure while reading the master row or writing grid cells ends here, and the
            ' call returns False.
            CalculateAddLess = False
            Exceptions(ex.Message, "CalculateAddLess")
        Finally
            dtALDesc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the next editable column after mccol, or -1/-2 at the end of the row.
    ''' Example: with columns 0 to 6, current column 2, column 3 hidden, 4 locked and 5 editable,
    ''' the result is 5. If 5 were also locked, the scan reaches 6 and returns -1 or -2.
    ''' </summary>
    Private Function MoveToNextCol(ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        MoveToNextCol = 0
        ' Errors are swallowed, and the value set so far is returned (0 by default).
        Try
            With flx_entry
                ' A hidden or BCKCOLOR cell is skipped by recursing from that column, which
                ' restarts the scan one column further on.
                For ix As Integer = (mccol + 1) To .Cols.Count - 1
                    ' The last column is never a stop. Reaching it gives -1 on the grid's last row
                    ' and -2 on any other row. If mccol is already the last column, the loop never
                    ' runs and 0 is returned.
                    If ix = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            MoveToNextCol = -1
                        Else
                            MoveToNextCol = -2
                        End If
                    ElseIf (.Cols(ix).Visible = False) Then
                        MoveToNextCol = MoveToNextCol(mcrow, ix)
                        Exit For
                    Else
                        Dim crange = .GetCellRange(mcrow, ix)
                        If crange.StyleDisplay.BackColor <> BCKCOLOR Then
                            MoveToNextCol = ix
                            Exit For
                        Else
                            MoveToNextCol = MoveToNextCol(mcrow, ix)
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Function

    Private Sub flx_entry_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_entry.AfterRowColChange

        ' Row 0 is the header row, so moves onto it are ignored.
        If e.NewRange.r1 > 0 Then
            Try
                If (e.NewRange.c1 = flx_entry.Cols("BILLDT").Index) Then
                    ' Landing on the BILLDT column immediately sends an Enter keystroke to the
                    ' active window.
                    SendKeys.Send("{ENTER}")
                End If

                With flx_entry
                    ' The option is read again from the defaultsas settings on every cursor move,
                    ' and Using disposes it.
                    Using OGet As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                        ' With the option set to "1", the tip follows row changes only. A new row
                        ' shows the tip if it has an account ID and hides it otherwise, while
                        ' moves within the same row leave it untouched.
                        If OGet.CO_ALSW_AC_TIPS_ENTS = "1" Then
                            If e.NewRange.r1 <> e.OldRange.r1 Then
                                If Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")) > 0 Then
                                    ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")))
                                Else
                                    ShowACTips(False, 0, 0, 0)
                                End If
                            End If
                        Else
                            ' Otherwise the tip shows only while the cursor is in the PARTY column
                            ' of a row that has an account ID.
                            If e.NewRange.c1 = .Cols("PARTY").Index Then
                                If Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")) > 0 Then
                                    ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")))
                                Else
                                    ShowACTips(False, 0, 0, 0)
                                End If
                            Else
                                ShowACTips(False, 0, 0, 0)
                            End If
                        End If
                    End Using
                End With

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub flx_entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_entry.BeforeEdit
        Try
            With flx_entry
                ' Header row edits are not checked.
                If e.Row = 0 Then Exit Sub
                ' PARTY is always editable. Every other column is refused when its column style is
                ' painted BCKCOLOR, or when the row has no AL_AC_ID yet. So an account must be
                ' chosen before the rest of the row can be filled.
                If e.Col <> .Cols("PARTY").Index Then
                    If .Cols(e.Col).StyleDisplay.BackColor = BCKCOLOR Then
                        e.Cancel = True
                    ElseIf Val(.GetDataDisplay(e.Row, "AL_AC_ID")) = 0 Then
                        e.Cancel = True
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "BE")
        End Try
    End Sub

End Class
