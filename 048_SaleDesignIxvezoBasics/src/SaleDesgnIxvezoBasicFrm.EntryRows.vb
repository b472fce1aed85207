' Handles row editing for a sale entry form's item grid (flx_Entry) and its add/less grid
' (flx_AddLess). Key presses and context-menu clicks lead to shared helpers that insert, remove,
' clear, copy and paste rows. CopyRow stores the current row in the form-level CopiedString, and
' PasteRow later splits that string back into a new row. Every insert, paste and removal is
' followed by SetGrdSrNos to renumber rows, and paste and removal also re-run
' EvaluatateFormulaAndTotals and CalculateNETAmount so the totals match the grid. The file also
' runs the popup calendar for the date box, highlights focused buttons, and loads a newly added
' account into the header fields and the misc grid.
Imports System.Data.OleDb
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports InnovativeAC
Imports printdilog
Imports VB = Microsoft.VisualBasic

Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each modified case uses a bitwise And with a Boolean, where True counts as -1 (all bits set)
    ''' and False as 0. With Shift up, "Keys.Insert And Not e.Shift" equals Keys.Insert and
    ''' "Keys.Insert And e.Shift" equals 0, so only the first Insert case can match. With Shift
    ''' down, the values swap. Ctrl+T, Ctrl+V and Ctrl+F work the same way and become 0 when Control
    ''' is not held.
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_Entry.KeyDown
        Try
            With flx_Entry
                Select Case e.KeyCode
                    Case Keys.Escape
                        ' Escape in an empty DESG cell sends a Tab keystroke so focus moves on
                        ' instead of staying in the blank description.
                        If .Col = .Cols("DESG").Index Then
                            If .Item(.Row, "DESG") = "" Then
                                Call SendKeys.Send("{TAB}")
                            End If
                        End If
                    Case Keys.Apps
                        Call SetContextMenu(True)
                    Case Keys.Insert And Not e.Shift
                        Call InsertNewRowAtLast(flx_Entry)
                    Case Keys.Insert And e.Shift
                        Call InsertNewRowAtHere(flx_Entry, .Row)
                    Case Keys.Delete And Not e.Shift
                        Call ClearCellData(flx_Entry, .Row, .Col)

                    Case Keys.Delete And e.Shift
                        Call RemoveSelectedRows(flx_Entry)

                    Case Keys.T And e.Control
                        Call CopyRow()
                    Case Keys.V And e.Control
                        Call PasteRow()
                    Case Keys.F And e.Control
                        ' The engine object is created for a single call, shows the formula of the
                        ' current column, and is disposed straight away.
                        Dim EPTX As New EPTEngineEv.EPTEngneEvx()
                        Call EPTX.ShowColumnFormula(flx_Entry, flx_Entry.Col)
                        Call EPTX.Dispose()
                End Select
            End With
        Catch ex As Exception
            ' Errors are reported through Exceptions with a short location tag and are not
            ' rethrown, so a failing shortcut leaves the grid as it was at the point of failure.
            Call Exceptions(ex.Message, "fEntry # KDn")
        End Try
    End Sub
#Region "Private sub - Shortcut Key Functionality  - Copy Row "
    Private Sub CreateNewItem(ByVal mRow As Integer)

    End Sub
    ''' <summary>
    ''' The row is kept only in the form-level CopiedString and is not placed on the system
    ''' clipboard, so it can be pasted only inside this form.
    ''' </summary>
    Private Sub CopyRow()
        Try
            Cursor = Cursors.WaitCursor
            ' Column 0 holds the serial number and is not copied. A grid with columns 0 to 3 gives
            ' v1, v2 and v3, each followed by a null character.
            CopiedString = ""
            With flx_Entry
                For i As Integer = 1 To .Cols.Count - 1
                    ' The & operator turns an empty cell into an empty string, so blank cells
                    ' still take their place between separators. A value that itself contains a
                    ' null character would split into two parts on paste.
                    CopiedString = CopiedString & .Item(.Row, i) & ControlChars.NullChar
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CopyRow")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub PasteRow()

        Try
            ' When the grid has more than one column, a copied row always contains at least one
            ' null character. An empty string therefore means CopyRow has not run yet.
            If CopiedString = "" Then
                MessageBox.Show("Copy any row before paste.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Row 0 is the header, so more than one row means data rows exist. The pasted row is
            ' then inserted at the current row; otherwise it is appended as the first data row.
            If flx_Entry.Rows.Count > 1 Then
                Cursor = Cursors.WaitCursor
                Dim objRow As Row
                ' CopyRow ends every value with a null character, so the split gives one more
                ' element than there are copied columns. Element i-1 goes to column i.
                Dim ArrayofString() As String = CopiedString.Split(ControlChars.NullChar)
                With flx_Entry
                    ' Rows.Insert places the new row at the current index and pushes the current
                    ' row down by one. For example, pasting while on row 3 moves the old row 3 to
                    ' row 4.
                    objRow = .Rows.Insert(flx_Entry.Row)
                    For i As Integer = 1 To .Cols.Count - 1 'Skip first col cause it is NO
                        .Item(objRow.Index, i) = ArrayofString(i - 1)
                    Next
                    .Row = objRow.Index
                    .Col = 1
                    ' The steps run in this order: renumber serials first, then evaluate the new
                    ' row's formulas, then recompute the net amount from the updated rows.
                    Call SetGrdSrNos(flx_Entry)
                    Call EvaluatateFormulaAndTotals(objRow.Index)
                    Call CalculateNETAmount(True)

                End With
            Else
                Cursor = Cursors.WaitCursor
                Dim objRow As Row
                Dim ArrayofString() As String = CopiedString.Split(ControlChars.NullChar)
                With flx_Entry
                    objRow = .Rows.Add()
                    For i As Integer = 1 To .Cols.Count - 1 'Skip first col cause it is NO
                        .Item(objRow.Index, i) = ArrayofString(i - 1)
                    Next
                    .Row = objRow.Index
                    .Col = 1
                    Call SetGrdSrNos(flx_Entry)
                    Call EvaluatateFormulaAndTotals(objRow.Index)
                    Call CalculateNETAmount(True)
                End With
            End If
        Catch exp As Exception
            Call Exceptions(exp.Message, "PasteRow")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The grid is chosen by upper-cased name, so only the two named grids are handled and any
    ''' other grid is ignored.
    ''' </summary>
    Private Sub ClearCellData(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer)
        Try
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    ' A grid with only its header row has no cell to clear.
                    If flx_Entry.Rows.Count <= 1 Then Exit Sub

                    ' Columns whose display back colour equals _bckColor are left unchanged.
                    If flx_Entry.Cols.Item(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub

                    Cursor = Cursors.WaitCursor
                    ' Row 0 (header) and column 0 (serial number) cannot be cleared. Reaching this
                    ' check with either gives the information message.
                    If mRow >= 1 AndAlso mCol > 0 Then
                        ' String columns are cleared to an empty string and all other data types
                        ' to 0, so numeric cells never hold text.
                        If CType(flx_Entry.Cols.Item(mCol), C1.Win.C1FlexGrid.RowCol).DataType Is GetType(System.String) Then
                            ' Clearing the description also blanks ItemCode, so a row never keeps
                            ' a code without its description.
                            If flx_Entry.Cols.Item(mCol).Name = "Desc1" Then
                                flx_Entry.Cols.Item(mCol).Item(mRow) = ""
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
                    If flx_AddLess.Rows.Count <= 1 Then Exit Sub

                    If flx_AddLess.Cols.Item(mCol).StyleDisplay.BackColor = _bckColor Then Exit Sub

                    Cursor = Cursors.WaitCursor
                    If mRow >= 1 AndAlso mCol > 0 Then
                        If CType(flx_AddLess.Cols.Item(mCol), C1.Win.C1FlexGrid.RowCol).DataType Is GetType(System.String) Then
                            ' Clearing the add/less description also zeroes TransID and ACTransID,
                            ' so the row no longer points at the entry it named.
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
    ''' EntryPad True sets up the item grid menu; False sets up the add/less grid menu. Each branch
    ''' first sets items to a base state, then enables the rest only when data rows exist. The Copy
    ''' and Paste items stay disabled here.
    ''' </summary>
    Private Sub SetContextMenu(ByVal EntryPad As Boolean)
        Try
            Cursor = Cursors.WaitCursor
            If EntryPad = True Then
                Me.InsertRowAtLastToolStripMenuItem.Enabled = True
                Me.InsertRowAthereToolStripMenuItem.Enabled = False
                Me.RemoveCurrentRowToolStripMenuItem.Enabled = False
                Me.ClearCurrentCellDataToolStripMenuItem.Enabled = False
                Me.CopyRowToolStripMenuItem.Enabled = False
                Me.PasteRowToolStripMenuItem.Enabled = False
                With flx_Entry
                    If .Rows.Count > 1 Then
                        Me.InsertRowAthereToolStripMenuItem.Enabled = True
                        Me.ClearCurrentCellDataToolStripMenuItem.Enabled = True
                        ' The loop only tests whether any row is selected. On the first selected
                        ' row it enables Remove and exits.
                        For Each aRow As Row In .Rows.Selected
                            Me.RemoveCurrentRowToolStripMenuItem.Enabled = True
                            Exit For
                        Next
                    End If
                    .Focus()
                End With

            Else
                With Me.mitm_InsertLast
                    .Enabled = True
                End With
                With Me.mitm_Inserthere
                    .Enabled = False
                End With
                With Me.mitm_Removerow
                    .Enabled = False
                End With
                With Me.RecalculateWithDefaultvaluesToolStripMenuItem
                    .Enabled = False
                End With

                With flx_AddLess
                    If .Rows.Count > 1 Then
                        Me.mitm_Inserthere.Enabled = True
                        Me.RecalculateWithDefaultvaluesToolStripMenuItem.Enabled = True
                        For Each aRow As Row In .Rows.Selected
                            Me.mitm_Removerow.Enabled = True
                            Exit For
                        Next
                    End If
                    .Focus()
                End With
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "SetContextMenu")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CopyRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyRowToolStripMenuItem.Click
        Call CopyRow()
    End Sub

    Private Sub PasteRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteRowToolStripMenuItem.Click
        Call PasteRow()
    End Sub

    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertRowAthereToolStripMenuItem.Click
        Call InsertNewRowAtHere(flx_Entry, flx_Entry.Row)
    End Sub

    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertRowAtLastToolStripMenuItem.Click
        Call InsertNewRowAtLast(flx_Entry)
    End Sub

    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveCurrentRowToolStripMenuItem.Click
        Call RemoveSelectedRows(flx_Entry)
    End Sub

    Private Sub ClearCurrentCellDataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearCurrentCellDataToolStripMenuItem.Click
        Call ClearCellData(flx_Entry, flx_Entry.Row, flx_Entry.Col)
    End Sub

    ''' <summary>
    ''' Hiding the calendar when it loses focus keeps it from staying open over the form.
    ''' </summary>
    Private Sub MCalendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MCalendar.LostFocus
        MCalendar.SendToBack()
        MCalendar.Visible = False
    End Sub
    ''' <summary>
    ''' The item grid places the cursor in the DESG column and any other grid in column 1, after the
    ''' new row is appended at the bottom.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)

        Try
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        ' When data rows already exist, ValidateRow must pass before a new row is
                        ' added. With only the header row, no check is made.
                        If ValidateRow(flx) = False Then Exit Sub

                        Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        flx.Col = FindColumn("DESG")
                    Else
                        Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        flx.Col = FindColumn("DESG")
                    End If
                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) = False Then Exit Sub

                        Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        flx.Col = 1
                    Else
                        Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add().Index
                        flx.Col = 1
                    End If
            End Select
        Catch ex As Exception
            Call Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Renumbering runs in Finally, so it also happens after a failed validation or an
            ' error.
            Call SetGrdSrNos(flx)
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub InsertNewRowAtHere(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer)
        Try
            ' mRow 0 is the header row, where no insert is possible, so the user is pointed to
            ' Insert at Last.
            If mRow >= 1 Then
                Select Case flx.Name.Trim.ToUpper
                    Case "flx_Entry".ToUpper
                        If flx.Rows.Count > 1 Then
                            If ValidateRow(flx) = False Then Exit Sub

                            Cursor = Cursors.WaitCursor
                            ' The new row takes index mRow and the old row at that index moves
                            ' down by one.
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Col = FindColumn("DESG")
                        Else
                            Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Col = FindColumn("DESG")
                        End If
                    Case Else
                        If flx.Rows.Count > 1 Then
                            If ValidateRow(flx) = False Then Exit Sub

                            Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Col = 1
                        Else
                            Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Insert(mRow).Index
                            flx.Col = 1
                        End If
                End Select
            Else
                MsgBox("Insert a row by using Insert Key or Right Click here and click on 'Insert Row at Last' option.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Exceptions(ex.Message, "InsertNewRowAtHere")
        Finally
            Call SetGrdSrNos(flx)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' mrRow 0 (the default) asks for confirmation and removes every selected row. A non-zero mrRow
    ''' removes just that row with no prompt and no REMOVE_IMAGES call.
    ''' </summary>
    Private Sub RemoveSelectedRows(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal mrRow As Integer = 0)
        Try

            If flx.Rows.Count() <= 1 Then Exit Sub
            If mrRow = 0 Then
                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Cursor = Cursors.WaitCursor
                    With flx
                        ' Redraw is turned off while rows are removed so the grid repaints once at
                        ' the end.
                        .Redraw = False
                        For Each aRow As Row In .Rows.Selected
                            ' REMOVE_IMAGES gets the row index before the row is removed, while
                            ' the index still refers to that row.
                            Call REMOVE_IMAGES(aRow.Index)
                            .Rows.Remove(aRow.Index)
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
            Cursor = Cursors.Default
            ' This Finally block runs even when the user answers No. Whenever data rows remain,
            ' every row is re-evaluated and the net amount is recomputed after each one.
            If flx_Entry.Rows.Count > 1 Then
                For mRowOriginal As Integer = 1 To flx_Entry.Rows.Count - 1
                        Call EvaluatateFormulaAndTotals(mRowOriginal)
                        Call CalculateNETAmount(True)
                Next
            Else
                ' With no data rows left, the totals grids are blanked and the net amounts and
                ' label are reset to zero.
                For iCol As Integer = 0 To flx_ETotals.Cols.Count - 1
                    flx_ETotals.Item(0, iCol) = ""
                Next
                flx_AlTotal.Item(0, flxALCols.OutPut) = " "
                flx_AlTotal.Item(0, flxALCols.Remarks) = " "

                ' Merging is set to Free for the grid and switched on for totals row 0, so the
                ' blanked cells can be shown merged.
                flx_AlTotal.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                CType(flx_AlTotal.Rows.Item(0), C1.Win.C1FlexGrid.RowCol).AllowMerging = True
                NET_AMOUNT = 0
                ACTUAL_NET_AMOUNT = 0
                lbl_NetAmount.Text = "Amount : 0.00"
            End If
        End Try
    End Sub
#End Region

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Close()
    End Sub

    ''' <summary>
    ''' Each call creates a new Tahoma 8 font; entering a button turns it bold and red.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Dim fBold As New Font("tahoma", 8, FontStyle.Bold)
        Try
            btn.ForeColor = Color.Red
            btn.Font = fBold
        Catch ex As Exception
            Call Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving a button returns it to regular black Tahoma 8.
    ''' </summary>
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Dim fBold As New Font("tahoma", 8, FontStyle.Regular)

        Try
            btn.ForeColor = Color.Black
            btn.Font = fBold
        Catch ex As Exception
            Call Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        End Try
    End Sub

    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateChanged
        ' Formatting the end date as dd/MM/yyyy and parsing it again keeps only the date part.
        ' Date.Parse reads the text with the current culture.
        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))

    End Sub

    ''' <summary>
    ''' Picking a date hides the calendar, writes the date into txtmsk_Date and returns focus there.
    ''' </summary>
    Private Sub MCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCalendar.DateSelected
        MCalendar.SendToBack()
        MCalendar.Visible = False

        _SelectedDate = Date.Parse(Format(e.End.Date, "dd/MM/yyyy"))
        txtmsk_Date.Text = _SelectedDate
        txtmsk_Date.Focus()
    End Sub
    ''' <summary>
    ''' Escape (27) closes the calendar without changing the date box. Enter (13) closes it and
    ''' writes _SelectedDate, as last set by DateChanged, into the date box.
    ''' </summary>
    Private Sub MCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MCalendar.KeyPress
        If Asc(e.KeyChar) = 27 Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Focus()
        ElseIf Asc(e.KeyChar) = 13 Then
            MCalendar.SendToBack()
            MCalendar.Visible = False
            txtmsk_Date.Text = _SelectedDate
            txtmsk_Date.Focus()
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all six buttons, so each button gets the same focus highlight.
    ''' </summary>
    Private Sub btn_Close_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Enter, btn_Next.Enter, btn_Print.Enter, btn_Previous.Enter, btn_Refresh.Enter, btn_Save.Enter
        Call ChangeBtnColorOnEnter(DirectCast(sender, Button))
    End Sub

    Private Sub btn_Close_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Leave, btn_Next.Leave, btn_Print.Leave, btn_Previous.Leave, btn_Refresh.Leave, btn_Save.Leave
        Call ChangeBtnColorOnLeave(DirectCast(sender, Button))
    End Sub

    Private Sub txt_Account_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.Enter, txt_Bill.Enter, txt_Challan.Enter, txt_MainAc.Enter, txt_VucherNo.Enter
        ' sender is Object, so SelectAll is resolved at run time on whichever of the five text
        ' boxes raised Enter.
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' The add-account dialog gets the connection, company, year, user and the text typed in
    ''' txt_Account. Its result comes back as one semicolon-separated string that is split into
    ''' fields.
    ''' </summary>
    Private Sub AddNewAccount()

        Cursor = Cursors.WaitCursor
        Dim addACbasic As New InnovativeAC.AddAccountBasic
        Call addACbasic.ShowMeNow(Me.ParentForm, Services.GetConnectedDatabaseName, _CompanyID, _AcYear, My.Application.Info.Title, AddAccountBasic.CallingFrom.SALEENTRYBASIC, _UserID, True, Me.txt_Account.Text)

        Dim ACData() As String = addACbasic.GetAddedAccountInfo().Split(";")

        If ACData.Length >= 2 Then
            ' Field 1 is the account id that goes into txt_Account.Tag. A value of zero or less
            ' leaves the form unchanged.
            If Val(ACData(1)) <= 0 Then
            Else
                ' Field layout: 0 is the name and 1 the id. Field 2 goes to misc cell (0,1) in
                ' both the current and default grids. Fields 3 and 4 go to misc row 0, columns 3
                ' and 5. Field 5 is the TDS percentage, and field 6 is the days value shown in
                ' misc cell (3,3).
                Me.txt_Account.Text = ACData(0)
                Me.txt_Account.Tag = ACData(1)
                Me.flx_Misc.Item(0, 1) = ACData(2)
                Me.flx_Misc_Defalt.Item(0, 1) = ACData(2)
                Me.flx_Misc.Item(0, 3) = ACData(3)
                Me.flx_Misc.Item(0, 5) = ACData(4)
                _TDSPercentage = Val(ACData(5))
                _SDays = Int(ACData(6))
                Me.flx_Misc.Item(3, 3) = _SDays
                Me.txt_Bill.Focus()
                Call SetAccountMiscInfo(Me.txt_Account.Tag)
                ' The validating handler is called directly with Nothing for its event arguments,
                ' so the same checks run as when the user leaves the account box.
                Call txt_MainAc_Validating(Me.txt_Account, Nothing)
                Call ShowCurrentBalances(Me.txt_Account.Tag, True)
                Me.txt_Bill.Focus()
            End If
        Else
            ' Fewer than two fields means the new account's data could not be read, so the user is
            ' told to refresh the list with F5 and pick the account by hand.
            MessageBox.Show("Could not load recently created Account information automatically." & vbNewLine & "Referesh the Account List by using F5 and select the Accout from the Account List.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Cursor = Cursors.Default
    End Sub

End Class
