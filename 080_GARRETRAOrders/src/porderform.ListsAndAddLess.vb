' Fills the form's lookup lists and runs helpers for the add/less grid and the item grid. The
' haste and transporter combos, the add/less description dropdown and its cached DTBLE_ADDLESS
' table are loaded from Services calls. LoadAddLess must run before SearchAddLessDescription,
' which looks descriptions up in that cache to fill the rest of an add/less row. ClearCellData,
' CheckDuplicateALDesc and RemoveSelectedRows keep the grids consistent, and MoveToNextCol picks
' the next editable column to move to. EvaluatateFormulaAndTotals recomputes flx_Entry formula
' columns and the flx_ETotals totals row, and RemoveSelectedRows reruns it after removals.
Partial Public Class porderform
    Inherits System.Windows.Forms.Form


#Region "Procedures and Functions of Main Form "

    ''' <summary>
    ''' Refills cmb_haste from the first table returned by Services.GetHaste, adding one entry per
    ''' row that pairs HasteDesc with its TrnasID. The returned string is always empty, and errors
    ''' go to Exceptions instead of propagating.
    ''' </summary>
    Private Function LoadHaste() As String
        Dim mResult As String = ""
        Dim mDtable As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor
            mDtable = Services.GetHaste(CONN).Tables(0)

            With Me.cmb_haste

                ' BeginUpdate and EndUpdate suspend repainting, so the combo redraws once after
                ' the whole list has been added.
                .BeginUpdate()
                .Items.Clear()

                For Each mRow As DataRow In mDtable.Rows

                    .Items.Add(New ItemData1(mRow.Item("HasteDesc"), mRow.Item("TrnasID"), ""))

                Next

                .EndUpdate()

            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadHaste")
        Finally
            mDtable.Dispose()

            Me.Cursor = Cursors.Default
        End Try
        Return mResult


    End Function

    ''' <summary>
    ''' Follows the same pattern as LoadHaste for cmb_transport, showing TrnsName and keeping
    ''' TrnasID with each entry. It always returns an empty string.
    ''' </summary>
    Private Function LoadTransporter() As String
        Dim mResult As String = ""
        Dim mDtable As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor

            mDtable = Services.GetTransporterMaster(CONN).Tables(0)

            With Me.cmb_transport

                .BeginUpdate()
                .Items.Clear()

                For Each mRow As DataRow In mDtable.Rows

                    .Items.Add(New ItemData1(mRow.Item("TrnsName"), mRow.Item("TrnasID"), ""))
                Next

                .EndUpdate()
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadTransporter")
        Finally
            mDtable.Dispose()

            Me.Cursor = Cursors.Default
        End Try
        Return mResult

    End Function


#End Region

#Region "Add/Less"


    ''' <summary>
    ''' Reloads the add/less master into DTBLE_ADDLESS and turns its descriptions into the dropdown
    ''' list of the Description column of flx_AddLess, then returns that list. Example: the
    ''' descriptions Freight and Discount give "|FREIGHT|DISCOUNT|".
    ''' </summary>
    Private Function LoadAddLess() As String
        ' The leading pipe follows the C1FlexGrid ComboList convention for an editable dropdown,
        ' so users can type a value as well as pick one.
        Dim mResult As String = "|"


        Try
            Me.Cursor = Cursors.WaitCursor

            ' The list is blanked first, so a failed reload leaves the column without a dropdown
            ' rather than with the old entries.
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""

            ' Reset clears the old table's rows and schema before the variable is pointed at the
            ' fresh table.
            DTBLE_ADDLESS.Reset()

            DTBLE_ADDLESS = Services.GetAddLessDescriptionInfo(COMPANY_ID, False, CONN).Tables(0)

            For Each dRow As DataRow In DTBLE_ADDLESS.Rows

                ' Descriptions are uppercased, so the dropdown shows them in capitals.
                ' SearchAddLessDescription later matches them against ALDescptn through
                ' DataTable.Select, which follows the table's CaseSensitive setting.
                mResult &= dRow.Item("ALDescptn").ToString.ToUpper & "|"

            Next


            flx_AddLess.Cols(flxALCols.Description).ComboList = mResult

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            Me.Cursor = Cursors.Default

        End Try
        Return mResult

    End Function

    ''' <summary>
    ''' Resets one cell of flx_Entry or flx_AddLess to its empty value: string columns become "" and
    ''' all other types become 0. Row 0 and column 0 are refused with a message. A grid with only
    ''' its fixed row is ignored, and so is a column whose display back color is _BCKCOLOR, the
    ''' locked shade. A grid with any other name is left unchanged.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try

            Select Case flx.Name.ToUpper

                Case "flx_Entry".ToUpper
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub

                    If flx_Entry.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then
                        Exit Sub
                    End If

                    Me.Cursor = Cursors.WaitCursor

                    If mRow >= 1 AndAlso mCol > 0 Then

                        If flx_Entry.Cols(mCol).DataType Is GetType(System.String) Then
                            ' Clearing the item description also clears ItemCode, so the row no
                            ' longer refers to the old item.
                            If flx_Entry.Cols(mCol).Name = "Desc1" Then
                                flx_Entry.Cols(mCol)(mRow) = ""
                                flx_Entry.Cols("ItemCode")(mRow) = ""
                            Else
                                flx_Entry(mRow, mCol) = ""
                            End If
                        Else

                            flx_Entry(mRow, mCol) = 0

                        End If

                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                        Exit Sub
                    End If


                Case "flx_AddLess".ToUpper
                    If flx_AddLess.Rows.Count <= 1 Then Exit Sub

                    If flx_AddLess.Cols(mCol).StyleDisplay.BackColor = _BCKCOLOR Then
                        Exit Sub
                    End If

                    Me.Cursor = Cursors.WaitCursor

                    If mRow >= 1 AndAlso mCol > 0 Then

                        If flx_AddLess.Cols(mCol).DataType Is GetType(System.String) Then
                            ' Clearing an add/less description also zeroes TransID and ACTransID,
                            ' the ids that SearchAddLessDescription copied in for it.
                            If mCol = flxALCols.Description Then
                                flx_AddLess(mRow, mCol) = ""
                                flx_AddLess(mRow, flxALCols.TransID) = 0
                                flx_AddLess(mRow, flxALCols.ACTransID) = 0

                            Else
                                flx_AddLess(mRow, mCol) = ""
                            End If

                        Else

                            flx_AddLess(mRow, mCol) = 0

                        End If

                    Else
                        MsgBox("There is no Cell referred, which to be cleared.", MsgBoxStyle.Information, My.Application.Info.Title)
                        Exit Sub
                    End If

            End Select

        Catch ex As Exception
            Call Exceptions(ex.Message, "ClearCellData")
        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Returns True, and tells the user, when another row of flx_AddLess already holds
    ''' mDescription. The comparison ignores case, and it skips empty cells and row mRow itself.
    ''' Example: typing discount in row 3 while row 1 shows DISCOUNT returns True, but retyping it
    ''' in row 1 returns False.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        Dim mResult As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For r As Integer = 1 To .Rows.Count - 1

                    If IsNothing(.Item(r, flxALCols.Description)) Then Continue For

                    If r = mRow Then Continue For

                    If .Item(r, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                        mResult = True
                        MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                        Exit For
                    End If
                Next

            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally
            Me.Cursor = Cursors.Default

        End Try
        Return mResult


    End Function

    ''' <summary>
    ''' Fills row mRow of flx_AddLess from the DTBLE_ADDLESS entry whose ALDescptn equals
    ''' ALDescription, so LoadAddLess must already have filled that cache. A duplicate description
    ''' is cleared through ClearCellData instead, and an unknown description only shows a warning.
    ''' </summary>
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        If CheckDuplicateALDesc(ALDescription, mRow) = True Then
            ClearCellData(Me.flx_AddLess, mRow, flxALCols.Description)
            Exit Sub
        End If

        Dim daRows As DataRow()
        Dim YY As New DataSet

        Dim fExpression As String = ""

        Dim alDtable As DataTable = Nothing

        ' Registers the named styles used below. NonEditable uses _BCKCOLOR, the shade that
        ' ClearCellData and MoveToNextCol treat as locked, and Editable uses white.
        Dim alNEstyle As C1.Win.C1FlexGrid.CellStyle = flx_AddLess.Styles.Add("NonEditable")
        alNEstyle.BackColor = _BCKCOLOR
        alNEstyle.ForeColor = System.Drawing.Color.Black

        Dim alEditstyle As C1.Win.C1FlexGrid.CellStyle = flx_AddLess.Styles.Add("Editable")
        alEditstyle.BackColor = System.Drawing.Color.White
        alEditstyle.ForeColor = System.Drawing.Color.Black


        Try
            Me.Cursor = Cursors.WaitCursor

            ' Single quotes are doubled so that a description containing an apostrophe still forms
            ' a valid Select filter. Only the first matching row is used.
            daRows = DTBLE_ADDLESS.Select("ALDescptn='" & If(ALDescription, "").Replace("'", "''") & "'")
            If daRows.Length > 0 Then
                Dim mStrArray() As String
                With Me.flx_AddLess

                    .Item(mRow, flxALCols.TransID) = daRows(0).Item("TrnasID")
                    .Item(mRow, flxALCols.Description) = daRows(0).Item("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = daRows(0).Item("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = daRows(0).Item("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = daRows(0).Item("ALSourceVal")
                    ' ALFormula is a semicolon-separated value, and its first part decides whether
                    ' OnAmount can be edited. Example: a formula starting with OnAmount; makes the
                    ' OnAmount cell white, while any other start gives it the locked shade.
                    mStrArray = daRows(0).Item("ALFormula").ToString.Split(";")

                    If mStrArray(0).ToUpper = "OnAmount".ToUpper Then
                        .GetCellRange(mRow, flxALCols.OnAmount).Style = .Styles("Editable")
                    Else
                        .GetCellRange(mRow, flxALCols.OnAmount).Style = .Styles("NonEditable")
                    End If

                    ' TDS entries take the rate from PARTY_TDS_PERC instead of from the master's
                    ' RateAmount.
                    If daRows(0).Item("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        .Item(mRow, flxALCols.RateAmount) = PARTY_TDS_PERC

                    Else
                        .Item(mRow, flxALCols.RateAmount) = daRows(0).Item("RateAmount")

                    End If

                    .Item(mRow, flxALCols.Remarks) = daRows(0).Item("ALRemark")
                    .Item(mRow, flxALCols.ACTransID) = daRows(0).Item("AcTrnasID")
                    .Item(mRow, flxALCols.Kind) = daRows(0).Item("ALOutput")

                    ' For non-TDS entries, an ALAcPosting of "1" makes PostInAC an editable,
                    ' ticked checkbox, and any other value locks it with no checkbox. TDS entries
                    ' always keep it locked but still show the tick when ALAcPosting is "1".
                    If daRows(0).Item("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                        If daRows(0).Item("ALAcPosting") = "1" Then
                            .GetCellRange(mRow, flxALCols.PostInAC).Style = .Styles("Editable")
                            .GetCellRange(mRow, flxALCols.PostInAC).Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked

                        Else
                            .GetCellRange(mRow, flxALCols.PostInAC).Style = .Styles("NonEditable")
                            .GetCellRange(mRow, flxALCols.PostInAC).Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If
                    Else
                        .GetCellRange(mRow, flxALCols.PostInAC).Style = .Styles("NonEditable")
                        If daRows(0).Item("ALAcPosting") = "1" Then
                            .GetCellRange(mRow, flxALCols.PostInAC).Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                        Else
                            .GetCellRange(mRow, flxALCols.PostInAC).Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If

                    End If

                    .GetCellRange(mRow, flxALCols.OutPut).Style = .Styles("NonEditable")
                    .Item(mRow, flxALCols.CalWithBill) = daRows(0).Item("ALCalWithBillAmt")


                    ' The locked style is applied to the whole ALAmount column, not only to this
                    ' row.
                    .Cols(flxALCols.ALAmount).Style = .Styles("NonEditable")


                End With
            Else
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            End If

        Catch ex As Exception
            Call Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            daRows = Nothing
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Removes rows from flx. With mrRow 0 it asks first and then removes every selected row;
    ''' otherwise it removes row mrRow without asking. The Finally block runs on every exit,
    ''' including a No answer or a grid with only its fixed row. It renumbers flx, then either
    ''' recomputes every flx_Entry row and the net amount or, when no item rows remain, blanks the
    ''' totals grids and zeroes the net amounts.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try
            If flx.Rows.Count <= 1 Then Exit Sub

            If mrRow = 0 Then
                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    With flx
                        ' Redraw is turned off so the grid repaints once, after all the removals.
                        .Redraw = False
                        For Each r As C1.Win.C1FlexGrid.Row In .Rows.Selected
                            .Rows.Remove(r.Index)
                        Next
                        .Redraw = True
                    End With
                End If
            Else
                flx.Rows.Remove(mrRow)
            End If

        Catch ex As Exception
            Call Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            Call SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default

            If flx_Entry.Rows.Count > 1 Then
                ' Each row's formulas are re-evaluated, and CalculateNETAmount runs again after
                ' each row.
                For a As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(a)
                    CalculateNETAmount(True)
                Next
            Else
                For X As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals(0, X) = ""
                Next
                ' With no item rows left, the add/less totals row gets blank text and merging is
                ' enabled, so those blank cells can merge.
                flx_AlTotal(0, flxALCols.OutPut) = " "
                flx_AlTotal(0, flxALCols.Remarks) = " "
                flx_AlTotal.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

                flx_AlTotal.Rows(0).AllowMerging = True

                NET_AMOUNT = 0.0
                ACTUAL_NET_AMOUNT = 0.0
                ' COMPANY_DESIMALS_FORMAT sets how many decimals the zero is shown with.
                txt_netamt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)

            End If


        End Try

    End Sub

    ''' <summary>
    ''' Searches left to right for the first visible column after mccol whose cell in row mcrow is
    ''' not shaded _BCKCOLOR, and returns its index. The last column is never returned: reaching it
    ''' gives -1 on the last row and -2 on any other row. The result is 0 when mccol is already at
    ''' or past the last column, and an exception ends the search with the value found so far.
    ''' Example: with 6 columns, mccol 1, column 2 hidden, column 3 shaded and column 4 white, the
    ''' result is 4.
    ''' </summary>
    Private Function MoveToNextCol(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        Dim Result As Integer = 0
        Try

            With flx
                For X As Integer = mccol + 1 To .Cols.Count - 1

                    ' The last column marks the end of the row: -1 means the end of the grid, and
                    ' -2 means another row follows.
                    If X = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            Result = -1
                            Exit For
                        Else
                            Result = -2
                            Exit For

                        End If

                    Else
                        If .Cols(X).Visible = False Then
                            ' Hidden and shaded columns are skipped by searching again from them,
                            ' and the loop then carries on, so the first usable column still wins.
                            Result = MoveToNextCol(flx, mcrow, X)
                        Else
                            Dim cr As C1.Win.C1FlexGrid.CellRange = flx.GetCellRange(mcrow, X)
                            If cr.StyleDisplay.BackColor <> _BCKCOLOR Then
                                Result = X
                                Exit For
                            Else

                                Result = MoveToNextCol(flx, mcrow, X)
                            End If
                            cr = Nothing
                        End If

                    End If

                Next
            End With
        Catch ex As Exception

        End Try
        Return Result

    End Function

    ''' <summary>
    ''' Recomputes row mRow of flx_Entry from the formula stored in each visible column's UserData,
    ''' a pipe-separated value. Part 3 is the formula, part 2 is "1" when the column is totalled,
    ''' and part 1 is "0" when Amount must be zeroed if Rate is not positive. It then refreshes
    ''' flx_ETotals for each column that has UserData.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim mStrArray() As String = Nothing

        Try
            With Me.flx_Entry
                Me.Cursor = Cursors.WaitCursor
                For mCol As Integer = 1 To .Cols.Count - 1
                    If .Cols(mCol).Visible = True Then
                        If Not IsNothing(.Cols(mCol).UserData) Then
                            mStrArray = .Cols(mCol).UserData.ToString.Split("|")
                            If mStrArray(3).Trim.Length > 0 Then


                                ' Formulas starting with IIF{ go to
                                ' EvaluateMultipleDecisionExpression. All other formulas go to
                                ' EvaluateExpression, except the Rate column, whose value
                                ' ComputeItemVATRate derives.
                                If Mid(mStrArray(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(mCol).Name.ToUpper = "Amount".ToUpper Then
                                        ' Amount is computed only when a Rate column exists and
                                        ' this row's Rate is above zero. If Rate is not positive,
                                        ' Amount becomes 0 when part 1 is "0". Without a Rate
                                        ' column, Amount is left unchanged.
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, mStrArray(3)), .Cols(mCol).Format)
                                            Else

                                                If mStrArray(1) = "0" Then
                                                    .Item(mRow, "Amount") = 0
                                                End If
                                            End If

                                        End If

                                    Else
                                        flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, mStrArray(3)), .Cols(mCol).Format)
                                    End If

                                Else
                                    If .Cols(mCol).Name.ToUpper = "Rate".ToUpper Then
                                        flx_Entry(mRow, mCol) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, mCol, "30/06/2017", 0), .Cols(mCol).Format)

                                    ElseIf .Cols(mCol).Name.ToUpper = "Amount".ToUpper Then
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, mStrArray(3), "", 0.0, 0.0, False), .Cols(mCol).Format)
                                            Else
                                                If mStrArray(1) = "0" Then
                                                    .Item(mRow, "Amount") = 0
                                                End If
                                            End If
                                        End If

                                    Else
                                        flx_Entry(mRow, mCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, mStrArray(3), "", 0.0, 0.0, False), .Cols(mCol).Format)
                                    End If

                                End If

                            End If

                            ' Totals are rebuilt by summing the column over all rows, not only
                            ' mRow, so calling this for any row gives correct totals. Example:
                            ' values 10 and 5.5 with the format 0.00 give 15.50.
                            If mStrArray(2) = "1" Then
                                flx_ETotals(0, mCol) = 0.0

                                For i As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals(0, mCol) = Format(Val(flx_ETotals(0, mCol)) + Val(.Item(i, mCol)), flx_ETotals.Cols(mCol).Format)
                                Next
                            Else
                                ' Columns not flagged for totals get a blank totals cell.
                                flx_ETotals(0, mCol) = ""
                            End If

                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            mStrArray = Nothing
            Me.Cursor = Cursors.Default

        End Try

    End Sub


#End Region

End Class
