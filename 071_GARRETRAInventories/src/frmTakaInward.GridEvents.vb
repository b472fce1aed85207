' Handles the keyboard, mouse and edit events of the form's entry grid, add/less charges grid and
' miscellaneous grid, and loads the lookup lists (items, add/less descriptions, brokers) that
' those grids use. Editing follows one path: a BeforeEdit handler decides whether a cell may be
' edited, then an AfterEdit handler checks the value, calls CalculateNETAmount and moves the
' cursor to the next cell. The displayed back color _bckColor drives the editing rules in the
' add/less and misc grids. RefreshAllData chooses which lookup lists to reload. Errors are passed
' to Exceptions with a short tag naming the handler rather than rethrown.
Imports GARRETRA.Validator.Interface
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options.Interface

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

#Region "U_D_Variables"
    ''' <summary>
    ''' Shared fonts that StartEdit and LeaveEdit reuse. Bold marks the cell being edited, and
    ''' regular restores it afterwards.
    ''' </summary>
    Private ReadOnly _font8Regular As New System.Drawing.Font("Tahoma", 8, FontStyle.Regular)
    Private ReadOnly _font8Bold As New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)

#End Region

#Region "F_U_Methods"

    ''' <summary>
    ''' When mShow is True, sizes the item lookup panel to half the entry grid's height and places
    ''' it just below the current cell, aligned with the desc1 column. Cell offsets inside the grid
    ''' are added to the grid's and group box's positions on the form. For example, a cell top of 40
    ''' and height of 20, a grid top of 10 and a group box top of 100 give a panel top of 170.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                ' The "/" operator yields a Double, which is rounded when assigned to the Integer
                ' height. For example, a grid height of 301 gives 150.5, which rounds to the even
                ' value 150.
                pnl_ItemList.Height = flx_Entry.Height / 2
                Dim fE As C1.Win.C1FlexGrid.C1FlexGrid = flx_Entry
                pnl_ItemList.Top = fE.GetCellRect(fE.Row, fE.Col).Top + fE.Top + _
                                             gpBx_Entry.Top + fE.GetCellRect(fE.Row, fE.Col).Height
                pnl_ItemList.Left = fE.Cols("desc1").Left + fE.Left + gpBx_Entry.Left + fE.Left
                fE = Nothing
                ' mShow is True on this branch, so the panel becomes visible. BringToFront keeps
                ' it above the grid it overlaps.
                pnl_ItemList.Visible = mShow
                pnl_ItemList.BringToFront()
            Else
                pnl_ItemList.Visible = mShow
                pnl_ItemList.SendToBack()
            End If
        Catch Ex As Exception
            Exceptions(Ex.Message, "ShowItemLister")
        End Try
    End Sub

    Private Sub SelectAccount(ByVal senderTextBox As System.Windows.Forms.TextBox)
        Try
        Catch ex As Exception
            Exceptions(ex.Message, "SelectAccount")
        End Try

    End Sub
#End Region


#Region "txtmsk_Date"

    ''' <summary>
    ''' Ctrl+Enter is tested first and toggles the pop-up calendar. A plain Enter or Down sends Tab
    ''' to move forward, and Up sends Shift+Tab to move back in the tab order.
    ''' </summary>
    Private Sub txtmsk_Date_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmsk_Date.KeyDown
        If e.KeyCode = Keys.Enter And e.Control Then
            If MCalendar.Visible Then
                MCalendar.SendToBack()
                MCalendar.Visible = False
                ' Returns focus to the date box after the calendar closes, so typing can continue
                ' there.
                sender.Focus()
            Else
                MCalendar.BringToFront()
                MCalendar.Visible = True
                MCalendar.Focus()
            End If
        ElseIf e.KeyCode = Keys.Up Then
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

#End Region


#Region "flx_Entry"
    ''' <summary>
    ''' Row 0 is the header, so the jump to the lotno column happens only when at least one data row
    ''' exists.
    ''' </summary>
    Private Sub flx_Entry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_Entry.Enter
        Try
            With flx_Entry
                If .Rows.Count > 1 Then .Col = .Cols("lotno").Index
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fE # Enter")
        End Try
    End Sub

    ''' <summary>
    ''' Paired with StartEdit. When editing ends, the edited cell goes back to black text in the
    ''' regular font.
    ''' </summary>
    Private Sub flx_Entry_LeaveEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.LeaveEdit
        Dim mStyle As C1.Win.C1FlexGrid.CellStyle = flx_Entry.Styles.Add("Black")
        Dim font8bRegular As System.Drawing.Font = _font8Regular
        mStyle.ForeColor = Color.Black
        mStyle.Font = font8bRegular
        flx_Entry.SetCellStyle(e.Row, e.Col, mStyle)
    End Sub

    ''' <summary>
    ''' While a cell is in edit mode it shows red bold text. LeaveEdit undoes this.
    ''' </summary>
    Private Sub flx_Entry_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.StartEdit
        Dim mStyle As C1.Win.C1FlexGrid.CellStyle
        Dim font8bRegular As System.Drawing.Font = _font8Bold
        mStyle = flx_Entry.Styles.Add("Red")
        mStyle.ForeColor = Color.Red
        mStyle.Font = font8bRegular
        flx_Entry.SetCellStyle(e.Row, e.Col, mStyle)
    End Sub

    Private Sub flx_Entry_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_Entry.MouseDown
        ' Right-clicking passes True to SetContextMenu. The add/less grid passes False for the
        ' same action.
        If e.Button = Windows.Forms.MouseButtons.Right Then SetContextMenu(True)
    End Sub

#End Region

#Region "flx_AddLess"

    ''' <summary>
    ''' Decides whether an add/less cell may be edited. The header row and grids without data rows
    ''' are left untouched, and the Description column is never cancelled here. For the other
    ''' columns, a cell painted with _bckColor is always editable. Otherwise, a row whose TransID is
    ''' empty or 0 is locked. On a row with TDS behaviour, only the PostInAC column is locked.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.BeforeEdit

        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub

                Dim mCR As C1.Win.C1FlexGrid.CellRange = .GetCellRange(e.Row, e.Col)

                If e.Col <> flxALCols.Description Then
                    If mCR.StyleDisplay.BackColor = _bckColor Then
                        ' Both branches allow the edit, so the TDS test does not change the
                        ' outcome for a _bckColor cell.
                        If .GetDataDisplay(e.Row, flxALCols.Behavior).ToUpper = "TDS".ToUpper Then
                            'User input is allowed here but it has set for following
                            e.Cancel = False
                        Else
                            e.Cancel = False
                        End If
                    ' An unset TransID and a TransID of 0 are both treated as locked for every
                    ' column except Description.
                    ElseIf .Cols(flxALCols.TransID)(e.Row) = Nothing Then
                        e.Cancel = True
                    ElseIf .Cols(flxALCols.TransID)(e.Row) = 0 Then
                        e.Cancel = True
                    Else
                        'Validate game starting here
                        If .Item(e.Row, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                            'User input is allowed here but it has set for following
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

        Catch Ex As Exception
            Exceptions(Ex.Message, "fAddLess # BE")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs only while the entry group box is enabled. If LoadStaticAL returns False and data rows
    ''' exist, the cursor is placed on the Description column.
    ''' </summary>
    Private Sub flx_AddLess_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_AddLess.Enter
        Try
            If gpBx_Entry.Enabled Then
                If Not LoadStaticAL() Then
                    With flx_AddLess
                        If .Rows.Count > 1 Then .Col = flxALCols.Description
                    End With
                End If
            End If
        Catch Ex As Exception
            Exceptions(Ex.Message, "fAL # GFO")
        End Try
    End Sub

    ''' <summary>
    ''' Escape in an empty Description cell moves focus to column 1 of flx_Misc_Defalt. Apps opens
    ''' the add/less context menu. Shift+Insert inserts a row at the current row, and Shift+Delete
    ''' removes the selected rows.
    ''' </summary>
    Private Sub flx_AddLess_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub

                Select Case e.KeyCode
                    Case Keys.Escape
                        If .Col = flxALCols.Description Then
                            ' VB string comparison treats an unset cell as equal to "", so an
                            ' unset description also passes this test.
                            If .Item(.Row, flxALCols.Description) = "" Then
                                flx_Misc_Defalt.Focus()
                                flx_Misc_Defalt.Col = 1
                            End If
                        End If
                    Case Keys.Apps
                        SetContextMenu(False)
                    ' When Shift is held, "Keys.Insert And e.Shift" evaluates to Keys.Insert;
                    ' otherwise it is 0. So this case matches only Shift+Insert. The Delete case
                    ' works the same way.
                    Case Keys.Insert And e.Shift
                        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
                    Case Keys.Delete And e.Shift
                        RemoveSelectedRows(flx_AddLess)
                End Select


            End With
        Catch Ex As Exception
            Exceptions(Ex.Message, "fAddLess # KDn")

        Finally

        End Try
    End Sub

    Private Sub flx_AddLess_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flx_AddLess.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then SetContextMenu(False)
    End Sub

    ''' <summary>
    ''' Checks the edited value by column, recalculates the net amount and then advances the cursor.
    ''' An Exit Sub on a failed check leaves the cursor on the offending cell and skips the advance.
    ''' The Finally block still renumbers the rows.
    ''' </summary>
    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.AfterEdit
        Try
            With flx_AddLess
                If .Rows.Count <= 1 Then Exit Sub
                If e.Row = 0 Then Exit Sub
                If e.Col = flxALCols.PostInAC Then
                    CalculateNETAmount(False)
                ElseIf e.Col = flxALCols.Description Then
                    ' A non-empty description is looked up and the net amount is recalculated. An
                    ' empty description is rejected and the cursor returns to the Description
                    ' column.
                    If .Item(e.Row, e.Col) <> "" And Not IsNothing(.Item(e.Row, e.Col)) Then
                        SearchAddLessDescription(CStr(.Item(e.Row, flxALCols.Description)), e.Row, False)
                        ' If CalculateNETAmount returns False, the cursor goes back to Description
                        ' and no further move is made.
                        If Not CalculateNETAmount(False) Then .Col = flxALCols.Description : Exit Sub
                    Else
                        MsgBox("Invalid Add/Less Description.  Refer from listed Descriptions only.", MsgBoxStyle.Critical, _
                               My.Application.Info.Title)
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                ElseIf e.Col = flxALCols.RateAmount Then
                    ' A zero or negative value is rejected but left in the cell. This differs from
                    ' an over-100 percentage, which is reset to 0.
                    If .Item(e.Row, e.Col) <= 0 Then
                        MsgBox("Invalid Rate/Amount value. Rate/Amount should not be negative numeral or Zero.", _
                               MsgBoxStyle.Critical, My.Application.Info.Title)
                        .Col = e.Col
                        Exit Sub
                    Else
                        ' Only rows whose Kind is Percentage (compared case-insensitively) are
                        ' capped at 100. For example, 120 is cleared to 0, while 100 is accepted
                        ' and recalculated.
                        If .Item(e.Row, flxALCols.Kind).ToString.ToUpper = "Percentage".ToUpper Then
                            If .Item(e.Row, e.Col) > 100 Then
                                .Item(e.Row, e.Col) = 0
                                MsgBox("Invalid Rate/Amount value. Rate/Amount should be Less than or Equal to 100.000", MsgBoxStyle.Critical, My.Application.Info.Title)
                                .Col = e.Col
                                Exit Sub
                            Else
                                If Not CalculateNETAmount(False) Then .Col = flxALCols.Description : Exit Sub
                            End If
                        Else
                            If Not CalculateNETAmount(False) Then .Col = flxALCols.Description : Exit Sub
                        End If
                    End If
                ElseIf e.Col = flxALCols.OnAmount Then
                    If Not CalculateNETAmount(False) Then
                        .Col = flxALCols.Description
                        Exit Sub
                    End If
                End If

                ' FindNextEditableCol returns a column index or one of two negative codes. Both
                ' codes leave the cursor on column 1, of either a newly appended row or the
                ' following row.
                Dim mCol As Integer = FindNextEditableCol(flx_AddLess, e.Row, e.Col)

                Select Case mCol
                    Case -2
                        'Find Next editable col without wrapping around grid rows
                        InsertNewRowAtLast(flx_AddLess)
                        .Col = 1
                    Case -1
                        'wrapped around
                        If e.Row = .Rows.Count - 1 Then
                            InsertNewRowAtLast(flx_AddLess)
                        Else
                            .Row = e.Row + 1
                        End If
                        .Col = 1
                    Case Else
                        'Set col to the next editable field 
                        .Col = mCol
                End Select
                mCol = Nothing

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fAddLess # AE")
        Finally
            ' Runs even after an early Exit Sub or an error, so the serial numbers always include
            ' rows that were just inserted.
            SetGrdSrNos(flx_AddLess)
        End Try
    End Sub

#End Region

#Region "Misc_F_Methods"

    ''' <summary>
    ''' Moves the cursor across columns 1, 3, 5 and 7 of the misc grid. After column 7 it goes to
    ''' column 1 of the next row, or to the Save button on the last row. Row 0, column 3 holds the
    ''' LR Date, which must lie between the bill date in txtmsk_Date and MCalendar.MaxDate. For
    ''' example, with a bill date of the 10th, an LR date of the 5th is replaced by the bill date.
    ''' </summary>
    Private Sub flx_Misc_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.AfterEdit
        Try
            With flx_Misc
                Select Case e.Col
                    Case 1
                        .Col = 3
                    Case 3
                        If e.Row = 0 Then
                            ' DateTime.Parse throws on unparsable text. The Catch block then
                            ' reports the error, and the cursor does not move.
                            If DateTime.Parse(.Item(e.Row, e.Col).ToString) < DateTime.Parse(txtmsk_Date.Text) _
                            Or DateTime.Parse(.Item(e.Row, e.Col).ToString) > MCalendar.MaxDate Then
                                MsgBox("Invalid LR Date." & vbCrLf & _
                                       "Check the Bill date or Ending date of this Accounting Period.", _
                                         MsgBoxStyle.Critical, My.Application.Info.Title)
                                .Item(e.Row, e.Col) = txtmsk_Date.Text
                                .Col = 5
                            Else
                                .Col = 5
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

    ''' <summary>
    ''' A column whose displayed back color is _bckColor is read-only here. The add/less grid treats
    ''' the same color as editable.
    ''' </summary>
    Private Sub flx_Misc_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc.BeforeEdit
        Try
            With flx_Misc
                If CType(.Cols(e.Col), C1.Win.C1FlexGrid.RowCol).StyleDisplay.BackColor = _bckColor Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End With
        Catch Ex As Exception
            Exceptions(Ex.Message, "f_MiscGrd # BE")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the cursor on the first editable cell, row 0 column 1.
    ''' </summary>
    Private Sub flx_Misc_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        flx_Misc.Row = 0 : flx_Misc.Col = 1
    End Sub

    ''' <summary>
    ''' Delete clears the current cell, except the LR Date at row 0, column 3, which must always
    ''' keep a value. Escape moves focus to Save. The wait cursor is restored in Finally whatever
    ''' happens.
    ''' </summary>
    Private Sub flx_Misc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Misc.KeyDown
        Try
            Me.Cursor = Cursors.WaitCursor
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
        Catch Ex As Exception
            Exceptions(Ex.Message, "fMisc_KDn # F2 Force")
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub flx_Misc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            With flx_Misc
                ' KeyChar 13 is Enter and 27 is Escape. Enter on a locked-color column steps one
                ' column to the right so the cursor does not stay on a read-only cell.
                If Asc(e.KeyChar) = 13 Then
                    If CType(.Cols(.Col), C1.Win.C1FlexGrid.RowCol).StyleDisplay.BackColor = _bckColor Then
                        .Col = .Col + 1
                    End If
                ElseIf Asc(e.KeyChar) = 27 Then
                    btn_Save.Focus()
                End If
            End With
        Catch Ex As Exception
            Exceptions(Ex.Message, "f_MiscGrd # KP")
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Reloads one lookup list, or all of them for EumRefresh.All. Each loader catches its own
    ''' errors, so a failed load still returns True. An enum value with no case does nothing and
    ''' also returns True.
    ''' </summary>
    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        RefreshAllData = False
        Try
            Select Case Refreshing
                Case EumRefresh.All
                    RefreshItemList()
                    LoadAddLessDescriptionsToGrd()
                    LoadHasteToGrd()
                    LoadTransporterToGrd()
                    LoadBrokerToGrd()
                Case EumRefresh.Transporter
                    LoadTransporterToGrd()
                Case EumRefresh.Broker
                    LoadBrokerToGrd()
                Case EumRefresh.Haste
                    LoadHasteToGrd()
                Case EumRefresh.ItemList
                    RefreshItemList()
                Case EumRefresh.EntryType
                    LoadAddLessDescriptionsToGrd()
            End Select
            RefreshAllData = True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
        End Try
    End Function

#Region "NON_Grids"

    ''' <summary>
    ''' Fills the item lister with item master data for the current company and the date in
    ''' txtmsk_Date. Column names are matched case-insensitively. Code, ItemName, PurcRate,
    ''' Description and Stock get fixed widths, with rate and stock shown to three decimals. Every
    ''' other returned column is hidden.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim TmpDTbl As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Item List")
            ' Only the first table of the returned DataSet feeds the grid.
            TmpDTbl = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, False, conn, False, "", "", "").Tables(0)
            pnl_ItemList.Width = 700
            With flx_ItemList
                .DataSource = TmpDTbl
                For mColIdx As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(mColIdx).Name.ToUpper
                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 200
                        Case "PurcRate".ToUpper
                            .Cols("PurcRate").Width = 80
                            CType(.Cols("PurcRate"), C1.Win.C1FlexGrid.RowCol).Format = "0.000"
                        Case "Description".ToUpper
                            .Cols("Description").Width = 200
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 100
                            CType(.Cols("Stock"), C1.Win.C1FlexGrid.RowCol).Format = "0.000"
                        Case Else
                            CType(.Cols(mColIdx), C1.Win.C1FlexGrid.RowCol).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a pipe-separated, upper-cased list of every ALDescptn value from all returned tables.
    ''' This list becomes the Description column's combo list and is also the return value; for
    ''' example, two rows give "A|B|". The list is cleared before the fetch, so a failure leaves the
    ''' column with no choices. The form-level AddLessDSet keeps the fetched data after the method
    ''' returns.
    ''' </summary>
    Private Function LoadAddLessDescriptionsToGrd() As String
        LoadAddLessDescriptionsToGrd = ""
        Dim DTbl As New DataTable, DRow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Entry Types")
            CType(flx_AddLess.Cols(flxALCols.Description), C1.Win.C1FlexGrid.RowCol).ComboList = ""
            AddLessDSet.Clear()
            AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)

            For Each DTbl In AddLessDSet.Tables
                If DTbl.Rows.Count > 0 Then
                    For Each DRow In DTbl.Rows
                        LoadAddLessDescriptionsToGrd += DRow("ALDescptn").ToString.ToUpper & "|"
                    Next
                Else
                    'we have no data to fill
                End If
            Next

            CType(flx_AddLess.Cols(flxALCols.Description), C1.Win.C1FlexGrid.RowCol).ComboList = LoadAddLessDescriptionsToGrd

        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            DTbl.Dispose() : DRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Builds a pipe-separated list of broker names, not upper-cased, from all returned tables. The
    ''' list is attached through StyleNew to cell (0, 1) of flx_Misc_Defalt only, rather than to a
    ''' whole column, and is also returned. DoEvents lets the form repaint while the list is being
    ''' built.
    ''' </summary>
    Private Function LoadBrokerToGrd() As String
        Dim Dset As New DataSet
        LoadBrokerToGrd = ""
        Dim DTbl As New DataTable, DRow As DataRow = Nothing
        Dim tmpRange As C1.Win.C1FlexGrid.CellRange = flx_Misc_Defalt.GetCellRange(0, 1)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Brokers")
            tmpRange.StyleNew.ComboList = ""
            Dset = Services.GetBrokers(0, Nothing)
            For Each DTbl In Dset.Tables
                If DTbl.Rows.Count > 0 Then
                    For Each DRow In DTbl.Rows
                        Application.DoEvents()
                        LoadBrokerToGrd = LoadBrokerToGrd & DRow("BrokerName") & "|"
                    Next
                Else
                    'we have no data to fill
                End If
            Next
            ' Set only after the loop completes. An exception during the loop leaves the cell's
            ' combo list empty.
            tmpRange.StyleNew.ComboList = LoadBrokerToGrd
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBrokerToGrd")
        Finally
            Dset.Dispose() : DTbl.Dispose() : DRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Function


#End Region


End Class
