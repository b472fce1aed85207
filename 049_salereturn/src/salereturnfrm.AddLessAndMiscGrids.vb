' Handles keyboard and mouse navigation and validation for a sale return entry form: the header
' text boxes, the item entry grid, the add/less charges grid and the miscellaneous grid.
' Enter/Down and Up are turned into Tab and Shift+Tab through SendKeys, so focus follows the
' form's tab order. In the add/less grid, BeforeEdit decides which cells may change, AfterEdit
' validates the value and calls CalculateNETAmount, and FindNextEditableCol then picks where the
' cursor goes. Cells or columns whose display back color equals _bckColor are treated as read-only
' in both grids. EditMode, AUTO_ADD_LESS and BARCODE_ENTRY are shared form flags that switch the
' behavior.
Imports MySql.Data.MySqlClient
Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ctrl+Enter toggles the MCalendar popup above the date box and moves focus to whichever of
    ''' the two is showing; Enter/Down and Up without Ctrl move through the tab order.
    ''' </summary>
    Private Sub txtmsk_Date_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmsk_Date.KeyDown
        If e.KeyCode = Keys.Enter And e.Control = True Then
            If MCalendar.Visible = True Then
                MCalendar.SendToBack()
                MCalendar.Visible = False
                txtmsk_Date.Focus()
            Else
                MCalendar.BringToFront()
                MCalendar.Visible = True
                MCalendar.Focus()
            End If
        ElseIf e.KeyCode = Keys.Up Then
            ' "+{TAB}" is Shift+Tab, which moves focus to the previous control.
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Enter/Down/Up navigation as the date box, but has no calendar toggle.
    ''' </summary>
    Private Sub TXT_REFDT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_REFDT.KeyDown
        If e.KeyCode = Keys.Up Then
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

#Region "    fEntry_GotFocus ,  Mouse Down , Set Cursor "

    ''' <summary>
    ''' On entry, adds a data row when only the fixed header row exists (Rows.Count &lt;= 1), then
    ''' picks the starting column: item code for barcode entry, otherwise DESG when that column
    ''' exists, else Desc1.
    ''' </summary>
    Private Sub flx_Entry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_Entry.Enter
        Try
            With flx_Entry
                If .Rows.Count <= 1 Then .Rows.Add()

                If BARCODE_ENTRY = True Then
                    .Col = FindColumn("itcode")
                Else
                    If SearchColumns("DESG") = True Then
                        .Col = FindColumn("DESG")
                        ' Falls back to Desc1 when DESG exists but is hidden, so the cursor never
                        ' lands on an invisible column.
                        If .Cols(.Col).Visible = False Then
                            .Col = FindColumn("Desc1")
                        End If
                    Else
                        .Col = FindColumn("Desc1")
                    End If
                End If
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "fE # GFO")
        End Try
    End Sub
    ''' <summary>
    ''' Right click opens the context menu; this grid passes True to SetContextMenu, while the
    ''' add/less grid handlers pass False.
    ''' </summary>
    Private Sub flx_Entry_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_Entry.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetContextMenu(True)
        End If
    End Sub


#End Region

#Region "    txt_Challan_KeyDown "

    ''' <summary>
    ''' Tag works as a flag: any key sets it to 1, and only Enter or Down (which leave the box)
    ''' reset it to 0.
    ''' </summary>
    Private Sub txt_Challan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Challan.KeyDown
        txt_Challan.Tag = 1
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Enter, Keys.Down
                SendKeys.Send("{TAB}")
                txt_Challan.Tag = 0
        End Select
    End Sub

    ''' <summary>
    ''' Returns True when the reference number must be rejected: either it is blank after trimming,
    ''' or another bill with the same menu type and account already uses it. It returns False when
    ''' no account is chosen, when the number is unique, or when the query throws, because the
    ''' initial False is never changed. Excluding trnasid = txt_Bill.Tag lets the bill being edited
    ''' keep its own number. For example, when only bill 57 holds "R12", editing bill 57 finds no
    ''' rows.
    ''' </summary>
    Private Function CheckChallanDuplicate() As Boolean
        CheckChallanDuplicate = False

        Dim SqlStr As String = ""
        Dim dt As New DataTable
        Try
            'start checking challan no duplication 
            If txt_Account.Tag = 0 Then Exit Function
            If txt_Challan.Text.Trim.Length > 0 Then
                SqlStr = "select trnasid from billmaster where (menutype=" & _mnuType & ") and (actrnasid=" & txt_Account.Tag & ") and (challn='" & MySqlHelper.EscapeString(txt_Challan.Text) & "') and (trnasid<>" & txt_Bill.Tag & ");"
                dt = _ComnFunc.GetData(SqlStr, conn, False)
                If dt.Rows.Count > 0 Then
                    MessageBox.Show("Duplicate reference number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    CheckChallanDuplicate = True
                End If
            Else
                MessageBox.Show("Invalid reference number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                CheckChallanDuplicate = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckChallanDuplicate")
        Finally
            ' The DataTable is disposed on every path, including after a failed query.
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

#End Region

#Region "    fADDLESS_BeforeEdit "

    ''' <summary>
    ''' Gates add/less editing by row behavior. On GST rows, PostInAC and RateAmount are locked and
    ''' PostInAC is forced to checked. On other rows, Description is always editable, and a cell
    ''' drawn in _bckColor leaves e.Cancel as it came. A row without a TransID (Nothing or 0) blocks
    ''' every other column. TDS rows block only PostInAC.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.BeforeEdit
        Try
            With flx_AddLess
                ' Rows.Count <= 1 means only the header row exists, and e.Row = 0 is that header,
                ' so neither case is gated.
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                ' A row with an empty Behavior cell is left to the grid's default editing.
                If IsNothing(flx_AddLess(e.Row, flxALCols.Behavior)) = True Then Exit Sub
                If flx_AddLess(e.Row, flxALCols.Behavior).ToString.ToUpper.Contains("GST") = True Then
                    'cell editing not allowed 
                    Select Case e.Col
                        Case flxALCols.PostInAC, flxALCols.RateAmount
                            ' Re-checking PostInAC on every edit attempt keeps GST rows posted to
                            ' account even if the check was cleared some other way.
                            flx_AddLess.SetCellCheck(e.Row, flxALCols.PostInAC, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            e.Cancel = True
                    End Select
                Else
                    Dim CR As C1.Win.C1FlexGrid.CellRange = .GetCellRange(e.Row, e.Col)
                    If e.Col = flxALCols.Description Then
                    Else
                        If CR.StyleDisplay.BackColor = _bckColor Then
                        ElseIf .Cols(flxALCols.TransID)(e.Row) = Nothing Then
                            e.Cancel = True
                        ElseIf .Cols(flxALCols.TransID)(e.Row) = 0 Then
                            e.Cancel = True
                        ElseIf .Item(e.Row, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                            If e.Col = flxALCols.PostInAC Then
                                e.Cancel = True
                            Else
                                e.Cancel = False
                            End If
                        Else
                            e.Cancel = False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # BE")
        End Try
    End Sub
#End Region

#Region "    fADDLESS_GotFocus "

    ''' <summary>
    ''' Runs only for a new entry. When AUTO_ADD_LESS is on, SetStaticALData fills the grid from the
    ''' item grid, account, gross amount, total pieces, company and year; when it reports True, the
    ''' net amount is recalculated with True. In edit mode nothing is changed, so saved charges are
    ''' not regenerated.
    ''' </summary>
    Private Sub flx_AddLess_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_AddLess.Enter
        Try
            If EditMode = False Then
                If AUTO_ADD_LESS = True Then
                    If _ComnFunc.SetStaticALData(flx_AddLess, flx_Entry, _mnuType, Val(txt_Account.Tag), GetGrossAmt(), _CompanyID, _AcYear, txt_MainAc.Text, GetTotalPcs(), conn, False) = True Then
                        CalculateNETAmount(True)
                    End If
                End If

                With flx_AddLess
                    If .Rows.Count > 0 Then .Col = flxALCols.Description
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "fAL # GFO")
        End Try
    End Sub
    ''' <summary>
    ''' Enter steps past the RateAmount and PostInAC columns by advancing Col.
    ''' </summary>
    Private Sub flx_AddLess_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                Select Case e.KeyCode
                    Case Keys.Enter
                        If .Col = flxALCols.RateAmount Then .Col += 1
                        If .Col = flxALCols.PostInAC Then .Col += 1
                    Case Keys.Escape
                        ' Escape on a row with an empty Description leaves the grid for
                        ' flx_Misc_Defalt at column 1.
                        If .Col = flxALCols.Description Then
                            If .Item(.Row, flxALCols.Description) = "" Then
                                flx_Misc_Defalt.Focus()
                                flx_Misc_Defalt.Col = 1
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(False)
                    Case 45 And e.Shift
                        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
                    Case 46 And e.Shift
                        RemoveSelectedRows(flx_AddLess, 0)
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # KDn")
        End Try
    End Sub
    Private Sub flx_AddLess_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_AddLess.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then SetContextMenu(False)
    End Sub

    ''' <summary>
    ''' Validates the edited add/less cell and recalculates the net amount with
    ''' CalculateNETAmount(False). When that returns False, the cursor goes back to Description and
    ''' no move happens. Otherwise FindNextEditableCol chooses the next cell: -2 appends a row, -1
    ''' moves to the next row (appending when on the last row), and any other value is the target
    ''' column.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub

                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(False)
                ElseIf e.Col = flxALCols.Description Then
                    ' A non-empty description is resolved for this row by
                    ' SearchAddLessDescription, then the cursor jumps straight to RateAmount; the
                    ' Exit Sub skips the FindNextEditableCol step.
                    If .Item(e.Row, e.Col) <> "" And IsNothing(.Item(e.Row, e.Col)) = False Then
                        SearchAddLessDescription(.Item(e.Row, flxALCols.Description), e.Row)
                        If CalculateNETAmount(False) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                        .Col = flxALCols.RateAmount
                        Exit Sub
                    Else
                        MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                ElseIf e.Col = flxALCols.RateAmount Then
                    ' The rate must be positive, and a Percentage rate may be at most 100. For
                    ' example, 12.5 passes, 0 keeps the cursor on the cell, and 150 is reset to 0
                    ' with a warning.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    End If

                    'check given value 
                    If .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                        If .Item(e.Row, e.Col) > 100 Then
                            .Item(e.Row, e.Col) = 0
                            MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                            .Col = e.Col
                            Exit Sub
                        End If

                        If CalculateNETAmount(False) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    Else
                        If CalculateNETAmount(False) = False Then
                            .Col = flxALCols.Description
                            Exit Sub
                        End If
                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    If CalculateNETAmount(False) = False Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                Else
                    If CalculateNETAmount(False) = False Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                End If


                Dim col As Integer = FindNextEditableCol(flx_AddLess, e.Row, e.Col)
                Select Case col
                    Case -2
                        InsertNewRowAtLast(flx_AddLess)
                        FocusToColumn()
                    Case -1
                        ' Pressing on the last row appends a fresh row, so entry can continue
                        ' without using the context menu.
                        If e.Row = .Rows.Count - 1 Then
                            InsertNewRowAtLast(flx_AddLess)
                        Else
                            .Row = e.Row + 1
                        End If
                        FocusToColumn()
                    Case Else
                        .Col = col
                End Select

                col = 0
                .Focus()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # AE")
        Finally
            ' Because this is in Finally, serial numbers are renumbered on every path, including
            ' each early Exit Sub and any exception.
            SetGrdSrNos(flx_AddLess)
        End Try
    End Sub

#End Region

#Region "    fMisc_AfterEdit , fMisc_BeforeEdit , fMisc_GotFocus , fMisc_KeyDown , fmisc_KeyPress "

    ''' <summary>
    ''' Moves the cursor through the editable misc columns in the order 1, 3, 5, 7. After column 7
    ''' it goes to the next row's column 1, or to the Save button on the last row. Column 3 of row 0
    ''' holds the LR date and is validated before the cursor moves on.
    ''' </summary>
    Private Sub flx_Misc_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.AfterEdit
        Try
            With flx_Misc
                Select Case e.Col
                    Case 1
                        .Col = 3
                        ' Sends Enter so the grid acts on column 3 at once, without a further key
                        ' press.
                        SendKeys.Send("{ENTER}")
                    Case 3
                        If e.Row = 0 Then
                            ' A blank LR date is accepted and skipped.
                            If .GetDataDisplay(e.Row, e.Col) = "" Then
                                .Col = 5
                            Else
                                If Not IsDate(.Item(e.Row, e.Col)) Then
                                    MsgBox("Invalid LR Date or date format.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                    ' An invalid date is replaced with today's date in dd/MM/yyyy,
                                    ' and the cursor stays on the cell for correction.
                                    .Item(e.Row, e.Col) = Now.Date.ToString("dd/MM/yyyy")
                                Else
                                    .Col = 5
                                End If
                            End If
                        Else
                            .Col = 5
                        End If
                    Case 5
                        .Col = 7
                    Case 7
                        If e.Row < .Rows.Count - 1 Then
                            .Row = e.Row + 1
                            .Col = 1
                        Else
                            btn_Save.Focus()
                        End If
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # AE")
        End Try
    End Sub
    Private Sub flx_Misc_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.BeforeEdit
        Try
            With flx_Misc
                ' The check is on the whole column's display back color, unlike the add/less grid,
                ' which checks the individual cell's color.
                If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # BE")
        End Try
    End Sub
    Private Sub flx_Misc_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        flx_Misc.Row = 0
        flx_Misc.Col = 1
    End Sub
    ''' <summary>
    ''' Delete clears the current cell, except the LR date at row 0, column 3, which keeps its
    ''' value. Escape sends focus to Save. The wait cursor set at the start is restored in Finally
    ''' on every path.
    ''' </summary>
    Private Sub flx_Misc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Misc.KeyDown
        Try
            Cursor = Cursors.WaitCursor
            If e.KeyCode = Keys.Delete Then
                With flx_Misc
                    If .Row = 0 And .Col = 3 Then
                        MessageBox.Show("LR Date can not be removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        .Item(.Row, .Col) = ""
                    End If
                End With
            ElseIf e.KeyCode = Keys.Escape Then
                btn_Save.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "fMisc_KDn # F2 Force")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub flx_Misc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            With flx_Misc
                If Asc(e.KeyChar) = 13 Then
                    If .Cols(.Col).StyleDisplay.BackColor = _bckColor Then .Col += 1
                ElseIf Asc(e.KeyChar) = 27 Then
                    btn_Save.Focus()
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "f_MiscGrd # KP")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reloads the lookup lists chosen by Refreshing. All reloads add/less descriptions,
    ''' transporters and the design list, but not Haste. Returns True unless a loader throws; in
    ''' that case Exceptions reports the error and the initial False is returned.
    ''' </summary>
    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        RefreshAllData = False

        Try
            Select Case Refreshing
                Case EumRefresh.All
                    LoadAddLessDescriptionsToGrd()
                    LoadTransporterToGrd()
                    SetDesignList()

                Case EumRefresh.Transporter
                    LoadTransporterToGrd()

                Case EumRefresh.Haste
                    LoadHasteToGrd()

                Case EumRefresh.EntryType
                    LoadAddLessDescriptionsToGrd()
            End Select
            RefreshAllData = True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
        End Try
    End Function

End Class
