' Partial form class whose part here fills the trial balance grid flxtrbal, one account group at a
' time. Groups come from DTBLE_GROUPS and each group's account rows from DTBLE_TRIAL. Each group
' is passed through CheckGroupTotal, CheckGroupExisted and CheckGroupVisibility before LoadTrToGrd
' writes its rows, and SetSubTotal then adds the group total. After all groups are placed, the
' account-name column takes the width left over, and the totals grid flxtot copies flxtrbal's
' column layout before SetGrndTotal fills the grand total.
Partial Public Class trbalfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The type argument picks the columns shown and the mode passed to CheckGroupTotal and
    ''' LoadTrToGrd: 0 and any value above 2 pass mode 0, 1 passes mode 1, and 2 passes mode 2.
    ''' </summary>
    Private Sub LoadTrialBala(ByVal type As Integer)
        Dim intValue As Integer = 0
        ' The warning is cleared first, so it only appears when a group in this load is blocked.
        lbl_message.Text = ""
        Try
            'type
            '0-net,1-debit credit,2-opening/balance
            flxtrbal.Cols(bgrdCols.Credit).Visible = True
            flxtrbal.Cols(bgrdCols.Debit).Visible = True
            ' These values are passed to LoadTrToGrd and then to SetSubTotal. They are declared
            ' outside the loops, so any value not rewritten for a group carries over from the
            ' previous group.
            Dim intTotalRowIndex As Integer
            Dim intTotalColIndex As Integer
            Dim intTotalRowsToSkip As Integer
            Select Case type
                Case 0
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = False
                        .Cols(bgrdCols.Balance).Visible = False
                        ' Groups are handled in DTBLE_GROUPS row order, so that order sets the
                        ' order of the group blocks in the grid.
                        For Each drow As DataRow In DTBLE_GROUPS.Rows
                            ' A group that fails CheckGroupTotal for mode 0 is skipped entirely
                            ' and gets no rows, subtotal or warning.
                            If CheckGroupTotal(CStr(drow("ACGROUP")), 0) Then
                                If Not CheckGroupExisted(CStr(drow("ACGROUP"))) Then
                                    ' For a group not found by CheckGroupExisted, only rows whose
                                    ' ACGROUPID reads as 0 are loaded. Val gives 0 for text that
                                    ' does not start with a number, so those rows count as 0 too.
                                    If Val(drow("ACGROUPID")) = 0 Then
                                        ' Single quotes are doubled because DataTable.Select
                                        ' filters are quoted strings; for example, O'Neil becomes
                                        ' ACGROUP='O''Neil'. These groups always load with the
                                        ' summary flag False.
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 0, intTotalRowIndex, intTotalColIndex, False, intTotalRowsToSkip) Then
                                            ' A subtotal is only added when LoadTrToGrd returns
                                            ' True for the group.
                                            SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), False, intTotalRowsToSkip)
                                        End If
                                    End If
                                Else
                                    ' A known group that is not visible adds no rows, which means
                                    ' the grid totals will not balance; the label explains why.
                                    If CheckGroupVisibility(CStr(drow("ACGROUP"))) Then
                                        ' CheckGroupShowSummery is passed to both LoadTrToGrd and
                                        ' SetSubTotal, so the rows and the subtotal use the same
                                        ' summary setting.
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 0, intTotalRowIndex, intTotalColIndex, CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip) Then
                                            SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip)
                                        End If
                                    Else
                                        lbl_message.Text = "Some accounts are blocked to show (To check, Go Show Filters [F3]), so Trial Balance won't be tallied !"
                                    End If

                                End If
                            End If
                        Next
                    End With
                ' Same flow as case 0, but mode 1 is passed to CheckGroupTotal and LoadTrToGrd.
                Case 1
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = False
                        .Cols(bgrdCols.Balance).Visible = False
                        For Each drow As DataRow In DTBLE_GROUPS.Rows
                            If CheckGroupTotal(CStr(drow("ACGROUP")), 1) Then
                                If Not CheckGroupExisted(CStr(drow("ACGROUP"))) Then
                                    If Val(drow("ACGROUPID")) = 0 Then
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 1, intTotalRowIndex, intTotalColIndex, False, intTotalRowsToSkip) Then
                                            SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), False, intTotalRowsToSkip)
                                        End If
                                    End If
                                Else
                                    If CheckGroupVisibility(CStr(drow("ACGROUP"))) Then
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 1, intTotalRowIndex, intTotalColIndex, CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip) Then
                                            SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip)
                                        End If
                                    Else
                                        lbl_message.Text = "Some accounts are blocked to show, so Trial Balance won't be tallied !"
                                    End If

                                End If
                            End If
                        Next
                    End With
                ' Opening and Balance are shown next to Debit and Credit. This is the only branch
                ' that does not filter groups through CheckGroupTotal.
                Case 2
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = True
                        .Cols(bgrdCols.Balance).Visible = True
                        For Each drow As DataRow In DTBLE_GROUPS.Rows
                            If Not CheckGroupExisted(CStr(drow("ACGROUP"))) Then
                                If Val(drow("ACGROUPID")) = 0 Then
                                    If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 2, intTotalRowIndex, intTotalColIndex, False, intTotalRowsToSkip) Then
                                        SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), False, intTotalRowsToSkip)
                                    End If
                                End If
                            Else
                                If CheckGroupVisibility(CStr(drow("ACGROUP"))) Then
                                    If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 2, intTotalRowIndex, intTotalColIndex, CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip) Then
                                        SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip)
                                    End If
                                Else
                                    lbl_message.Text = "Some accounts are blocked to show, so Trial Balance won't be tallied !"
                                End If

                            End If
                        Next
                    End With
                ' A balance-only view: it uses the same mode 0 group flow as case 0, but shows
                ' Balance alone.
                Case Else
                    With flxtrbal
                        .Cols(bgrdCols.Opening).Visible = False
                        .Cols(bgrdCols.Credit).Visible = False
                        .Cols(bgrdCols.Debit).Visible = False
                        .Cols(bgrdCols.Balance).Visible = True
                        For Each drow As DataRow In DTBLE_GROUPS.Rows
                            If CheckGroupTotal(CStr(drow("ACGROUP")), 0) Then
                                If Not CheckGroupExisted(CStr(drow("ACGROUP"))) Then
                                    If Val(drow("ACGROUPID")) = 0 Then
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 0, intTotalRowIndex, intTotalColIndex, False, intTotalRowsToSkip) Then
                                            SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), False, intTotalRowsToSkip)
                                        End If
                                    End If
                                Else
                                    If CheckGroupVisibility(CStr(drow("ACGROUP"))) Then
                                        If LoadTrToGrd(DTBLE_TRIAL.Select("ACGROUP='" & CStr(drow("ACGROUP")).Replace("'", "''") & "'"), CStr(drow("ACGROUP")), 0, intTotalRowIndex, intTotalColIndex, CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip) Then
                                            SetSubTotal(intTotalRowIndex, intTotalColIndex, CStr(drow("ACGROUP")), CheckGroupShowSummery(CStr(drow("ACGROUP"))), intTotalRowsToSkip)
                                        End If
                                    Else
                                        lbl_message.Text = "Some accounts are blocked to show (To check, Go Show Filters [F3]), so Trial Balance won't be tallied !"
                                    End If

                                End If
                            End If
                        Next
                    End With
            End Select
            ' Adds up the widths of every visible column except the account name.
            Dim mnTotalWidth As Integer = 0
            For intCol As Integer = 0 To flxtrbal.Cols.Count - 1
                If flxtrbal.Cols(intCol).Visible Then
                    If flxtrbal.Cols(intCol).Index <> bgrdCols.AccName Then
                        mnTotalWidth += flxtrbal.Cols(intCol).Width
                    End If
                End If
            Next
            ' The account name takes the remaining grid width, less a 20 + 420 margin. For
            ' example, a width of 3000 with 1200 used by other columns gives 3000 - 1200 - 440 =
            ' 1360. The result can be negative on a narrow grid.
            flxtrbal.Cols(bgrdCols.AccName).Width = flxtrbal.Width - mnTotalWidth - 20 - 420

            ' The loop runs over flxtot's columns and reads flxtrbal by the same index, so flxtot
            ' must not have more columns than flxtrbal. Copying widths and visibility keeps the
            ' total cells lined up under the matching columns.
            For x As Integer = 0 To flxtot.Cols.Count - 1
                flxtot.Cols(x).Width = flxtrbal.Cols(x).Width
                flxtot.Cols(x).Visible = flxtrbal.Cols(x).Visible
            Next
            ' SetGrndTotal runs last, after all group rows and subtotals have been placed.
            SetGrndTotal()
        Catch ex As Exception
            ' Any error stops the rest of the load, including the column sizing and grand total,
            ' and is passed to Exceptions with this method's name.
            Exceptions(ex.Message, "LoadTrialBala")
        Finally
            ' The progress display is turned off whether the load succeeds or fails.
            ShowProcess(False, "")
        End Try
    End Sub
End Class
