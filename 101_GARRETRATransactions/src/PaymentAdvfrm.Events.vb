' Event handlers of the payment slip that the part did not ship: the grid's keys, menu and edits,
' the account boxes with their lister, the date box with its calendar, and the buttons (save,
' print, refresh, close). Written from the routines of the other pieces of the form that they
' drive (RecoganizeEntryType, SelectBill, CalculateBalances, RefreshData...).
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class PaymentAdvfrm

#Region "Entry grid"

    ''' <summary>
    ''' Appends a blank row at the bottom and puts the cursor on its Type cell so a type can be
    ''' picked at once. SetGrdSrNosAndTotals then renumbers the rows, because serial numbers are
    ''' never keyed.
    ''' </summary>
    Private Sub InsertRowAtLastToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InsertRowAtLastToolStripMenuItem.Click
        flx_Entry.Rows.Add()
        flx_Entry.Row = flx_Entry.Rows.Count - 1
        flx_Entry.Col = entryCols.Type
        SetGrdSrNosAndTotals()
    End Sub

    Private Sub InsertRowAthereToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InsertRowAthereToolStripMenuItem.Click
        ' With no data row current (row 0 is the header), nothing is inserted. Otherwise
        ' Rows.Insert puts the new blank row at the current index and pushes the current row down
        ' one place.
        If flx_Entry.Row < 1 Then Exit Sub
        flx_Entry.Rows.Insert(flx_Entry.Row)
        flx_Entry.Col = entryCols.Type
        SetGrdSrNosAndTotals()
    End Sub

    Private Sub RemoveCurrentRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveCurrentRowToolStripMenuItem.Click
        ' Does the same as Shift+Delete in flx_Entry_KeyDown, so the menu and the key remove rows
        ' the same way.
        RemoveSelectedRows()
    End Sub

    Private Sub flx_Entry_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles flx_Entry.MouseDown
        ' Only a right click opens the menu. SetContextMenu runs first so the items are set for
        ' the current state, and the menu opens at the mouse point within the grid.
        If e.Button = MouseButtons.Right Then
            SetContextMenu()
            cntxtMnuSrp.Show(flx_Entry, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Insert appends a row, Shift+Insert inserts one at the current row, Shift+Delete removes
    ''' the selected rows and F5 reloads the entry types (the keys the grid's help text lists).
    ''' </summary>
    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_Entry.KeyDown
        ' Shift+Insert must be tested before plain Insert, because the plain Insert branch would
        ' also catch the shifted key. Delete without Shift is not handled here and is left to the
        ' grid.
        If e.KeyCode = Keys.Insert AndAlso e.Shift Then
            InsertRowAthereToolStripMenuItem_Click(sender, e)
        ElseIf e.KeyCode = Keys.Insert Then
            InsertRowAtLastToolStripMenuItem_Click(sender, e)
        ElseIf e.KeyCode = Keys.Delete AndAlso e.Shift Then
            RemoveSelectedRows()
        ElseIf e.KeyCode = Keys.F5 Then
            ' F5 reloads only the entry types, not the bills or accounts that btn_Refresh reloads.
            RefreshData(EumRefresh.EntryTypes)
        End If
    End Sub

    Private Sub flx_Entry_Click(ByVal sender As Object, ByVal e As EventArgs) Handles flx_Entry.Click
        ' A click anywhere in the grid hides the account lister and the calendar, so neither
        ' pop-up stays open over the entry rows.
        ShowAccountLister(False, _TextBox_Ac_List_Call_From)
        MCalendar.Visible = False
    End Sub

    ''' <summary>
    ''' The serial, balance and the slip a row was brought from are worked out, not keyed; a bill
    ''' row takes its amount from the bill.
    ''' </summary>
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.BeforeEdit
        ' Row 0 is the grid's header row, so edits there are left to the grid.
        If e.Row < 1 Then Exit Sub
        Select Case e.Col
            Case entryCols.SrNo, entryCols.Balance, entryCols.OldSlipNo
                e.Cancel = True
            Case entryCols.CrAmount, entryCols.BillOrCheqno, entryCols.BillOrCheqDate
                ' A row counts as a chosen bill when TypeID holds 0 and Bill_AlTransID is
                ' positive. The IsNothing test is needed because Val of an empty cell is also 0.
                ' For example, TypeID 0 with Bill_AlTransID 57 locks credit, number and date. A
                ' row whose TypeID was never set stays editable.
                If Val("" & flx_Entry.Item(e.Row, entryCols.TypeID)) = 0 AndAlso Not IsNothing(flx_Entry.Item(e.Row, entryCols.TypeID)) _
                   AndAlso Val("" & flx_Entry.Item(e.Row, entryCols.Bill_AlTransID)) > 0 Then e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' A chosen type is recognised (bill, payment or add/less line); an edited amount, side days
    ''' or rate recalculates the add/less values, the interest of a bill and the balances.
    ''' </summary>
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.AfterEdit
        Try
            With flx_Entry
                Select Case e.Col
                    Case entryCols.Type
                        ' The display text is read, so a mapped combo value is matched by what the
                        ' user sees. It is trimmed and uppercased, so "Payment" and "PAYMENT "
                        ' match the same case.
                        Dim typ As String = ("" & .GetDataDisplay(e.Row, entryCols.Type)).Trim.ToUpper
                        ' Clearing the type leaves TypeID as it was. It also skips
                        ' CalculateBalances, because Exit Sub leaves before the recalculation at
                        ' the end.
                        If typ = "" Then Exit Sub
                        Select Case typ
                            ' Fixed codes are stored in TypeID: 0 for a bill, -1 for a payment, -2
                            ' for any other type text. Later steps and the save loop test these
                            ' codes. A duplicate add/less type leaves the row's old TypeID
                            ' untouched and exits before balances are recalculated.
                            Case "SELECT BILL" : EntryTypeID = 0
                            Case "PAYMENT" : EntryTypeID = -1
                            Case Else
                                If CheckDuplicateEntryTypes(typ, e.Row) Then Exit Sub
                                EntryTypeID = -2
                        End Select
                        ' TypeID is written into the row before RecoganizeEntryType runs, so that
                        ' routine sees the new code for that row.
                        .Item(e.Row, entryCols.TypeID) = EntryTypeID
                        RecoganizeEntryType(e.Row)
                    Case entryCols.BillOrCheqno
                        ' Only a payment row (TypeID -1) calls IncrementChequeNo. Editing the
                        ' number of a bill or add/less row does nothing extra.
                        If Val("" & .Item(e.Row, entryCols.TypeID)) = -1 Then IncrementChequeNo()
                    Case entryCols.SideDays, entryCols.IntPerc, entryCols.DrAmount, entryCols.CrAmount
                        ' An empty TypeID cell gives 0 here, like a bill row. The Bill_AlTransID
                        ' test below keeps such a row out of the interest branch.
                        Dim typeId As Integer = CInt(Val("" & .Item(e.Row, entryCols.TypeID)))
                        ' A bill row with a chosen bill recomputes its interest from that bill's
                        ' id. A row with a positive type id recomputes its add/less value. Payment
                        ' (-1) and other (-2) rows only fall through to the balance recalculation.
                        If typeId = 0 AndAlso Val("" & .Item(e.Row, entryCols.Bill_AlTransID)) > 0 Then
                            CalculateInterest(e.Row, CInt(Val("" & .Item(e.Row, entryCols.Bill_AlTransID))))
                        ElseIf typeId > 0 Then
                            CalculateAddLessValue(e.Row, True)
                        End If
                End Select
                ' Runs after every edit that did not exit early, whatever the column, so the
                ' running balances and the totals always follow the grid's current values.
                CalculateBalances()
                SetGrdSrNosAndTotals()
            End With
        Catch ex As Exception
            ' Any error is reported through Exceptions with the handler's name, rather than being
            ' raised back into the grid's edit cycle.
            Exceptions(ex.Message, "flx_Entry_AfterEdit")
        End Try
    End Sub

#End Region

#Region "Bill list"

    Private Sub flx_BillList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles flx_BillList.DoubleClick
        ' A double click on the header row (row 0) picks nothing.
        If flx_BillList.Row > 0 Then SelectBill()
    End Sub

    Private Sub flx_BillList_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles flx_BillList.KeyPress
        ' Enter takes the highlighted bill through SelectBill. Escape only hides the list and
        ' leaves the entry row unchanged.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If flx_BillList.Row > 0 Then SelectBill()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            ShowBillLister(False)
        End If
    End Sub

    Private Sub flx_BillList_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles flx_BillList.Leave
        ' Closes the bill list when focus moves away, so it never stays open over the Type column.
        If pnl_BillList.Visible Then ShowBillLister(False)
    End Sub

#End Region

#Region "Accounts"

    ''' <summary>
    ''' Typing in an account box moves the lister to the first account starting with the text;
    ''' Down opens the lister, Enter takes the lister's account, Escape closes it.
    ''' </summary>
    Private Sub AccountBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Destination.KeyDown, txt_Source.KeyDown
        ' Both account boxes share this handler. The sender tells which box is typed in, and the
        ' lister is attached to that box.
        Dim box As TextBox = CType(sender, TextBox)
        ' Down opens the lister and moves its highlight one row, but focus is put back in the box
        ' so typing can go on. Handled stops the box from acting on the key as well.
        If e.KeyCode = Keys.Down Then
            ShowAccountLister(True, box)
            If flx_AccList.Row < flx_AccList.Rows.Count - 1 Then flx_AccList.Row += 1
            box.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Up AndAlso pnl_AccList.Visible Then
            If flx_AccList.Row > 0 Then flx_AccList.Row -= 1
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' The flag is raised around the Text assignment so that AccountBox_TextChanged exits
            ' at once. Without it the handler would reset Tag to 0 and search again. Column 0 of
            ' the lister gives the shown name and column 1 gives the account id stored in Tag.
            If pnl_AccList.Visible AndAlso flx_AccList.Row >= 0 Then
                FirstRun_for_textChange_AccountList = True
                box.Text = "" & flx_AccList.Item(flx_AccList.Row, 0)
                box.Tag = CInt(Val("" & flx_AccList.Item(flx_AccList.Row, 1)))
                FirstRun_for_textChange_AccountList = False
                ShowAccountLister(False, box)
            End If
            ' Enter always moves to the next control, even with the lister hidden. The Validating
            ' handler of the box then reports whether Tag holds an account.
            SelectNextControl(box, True, True, True, True)
        ElseIf e.KeyCode = Keys.Escape Then
            ShowAccountLister(False, box)
        End If
    End Sub

    Private Sub AccountBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Destination.TextChanged, txt_Source.TextChanged
        If FirstRun_for_textChange_AccountList Then Exit Sub
        Dim box As TextBox = CType(sender, TextBox)
        ' Only text typed by the user in the focused box starts a search. Text set while the box
        ' is not focused is ignored.
        If Not box.Focused Then Exit Sub
        ' Any typed change clears the account id. The box then counts as invalid until an account
        ' is taken from the lister with Enter, and this is what Validating and btn_Save_Click
        ' test.
        box.Tag = 0
        Dim txt As String = box.Text.Trim.ToUpper
        If txt = "" Then ShowAccountLister(False, box) : Exit Sub
        ' The lister rows are scanned from the top and the first match wins. For example, typing
        ' "su" highlights the first row whose name starts with "SU". If no row matches, the
        ' lister's visibility and highlight are left as they were.
        For r As Integer = 0 To flx_AccList.Rows.Count - 1
            If ("" & flx_AccList.Item(r, 0)).ToUpper.StartsWith(txt) Then
                ShowAccountLister(True, box)
                flx_AccList.Row = r
                ' ShowAccountLister may move focus, so focus is returned to the box with the caret
                ' at the end, and the next key appends to the text.
                box.Focus()
                box.SelectionStart = box.Text.Length
                Exit For
            End If
        Next
    End Sub

    Private Sub txt_Destination_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Destination.Validating
        ' The error is only flagged and not cancelled, so focus may still leave the box.
        ' btn_Save_Click tests Tag again before writing anything.
        If Val("" & txt_Destination.Tag) = 0 Then
            ErrProvdr.SetError(txt_Destination, "Invalid Account reference.")
        Else
            ErrProvdr.SetError(txt_Destination, "")
            ' The paying account's id and name are kept in the form fields, and its balance is
            ' shown with two decimals, for example 1800 shown as "1800.00".
            _mnuAcTransID = CInt(txt_Destination.Tag)
            _mnuAcName = txt_Destination.Text
            lbl_txt_C_Bal.Text = Format(GetAccountBalance(_mnuAcTransID), "#0.00")
        End If
    End Sub

    ''' <summary>A chosen party brings its pending bills and its balance.</summary>
    Private Sub txt_Source_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Source.Validating
        ' The lister is closed first, so it does not stay open after focus leaves the party box.
        ShowAccountLister(False, txt_Source)
        If Val("" & txt_Source.Tag) = 0 Then
            ErrProvdr.SetError(txt_Source, "Invalid Party reference.")
        Else
            ErrProvdr.SetError(txt_Source, "")
            lbl_txt_Prty_Bal.Text = Format(GetAccountBalance(CInt(txt_Source.Tag)), "#0.00")
            ' The party's bill list is reloaded only when a real party id is present.
            RefreshData(EumRefresh.BillList)
        End If
    End Sub

    ''' <summary>Ledger balance (debits less credits) of the account in this company.</summary>
    Private Function GetAccountBalance(ByVal AcID As Integer) As Double
        ' IFNULL turns an account with no ledger rows into 0 - 0 = 0 instead of NULL. For example,
        ' debits of 5000 and credits of 3200 give 1800. The query runs on the form's open
        ' connection, and Val turns the scalar's text into a number.
        Using cmd As New MySqlCommand("SELECT IFNULL(SUM(DrAmount),0)-IFNULL(SUM(CrAmount),0) FROM garretra WHERE (AcTrnasID=@ac) AND (CompanyID=@co);", conn)
            cmd.Parameters.AddWithValue("@ac", AcID)
            cmd.Parameters.AddWithValue("@co", _CompanyID)
            Return Val("" & cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' The date box is hooked on both GotFocus and Enter. TextBoxBase covers the plain text boxes
    ''' and the masked date box, so one cast serves all of them.
    ''' </summary>
    Private Sub SelectAll_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Source.GotFocus, txt_Voucher.GotFocus, txtmsk_Date.GotFocus, txtmsk_Date.Enter
        CType(sender, TextBoxBase).SelectAll()
    End Sub

#End Region

#Region "Voucher, slip and date"

    ''' <summary>
    ''' Enter moves to the next control in tab order. Handled stops the key from also reaching the
    ''' box.
    ''' </summary>
    Private Sub EnterMovesOn_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Slip.KeyPress, txt_Voucher.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub txt_Slip_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Slip.Validating
        ' Any non-blank slip text passes. The error icon is only shown and focus is not held.
        ErrProvdr.SetError(txt_Slip, IIf(txt_Slip.Text.Trim.Length = 0, "Invalid Slip Number.", ""))
    End Sub

    Private Sub txt_Voucher_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Voucher.Validating
        ' Val reads leading digits, so "12A" counts as 12 and passes. Blank, zero, negative or
        ' non-numeric text is flagged.
        ErrProvdr.SetError(txt_Voucher, IIf(Val(txt_Voucher.Text) <= 0, "Invalid Voucher Number.", ""))
    End Sub

    Private Sub txtmsk_Date_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtmsk_Date.KeyDown
        ' F2 or Alt+Down shows the calendar on top of the other controls and gives it focus, so
        ' arrow keys move its selection.
        If e.KeyCode = Keys.F2 OrElse (e.KeyCode = Keys.Down AndAlso e.Alt) Then
            MCalendar.Visible = True
            MCalendar.BringToFront()
            MCalendar.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            SelectNextControl(txtmsk_Date, True, True, True, True)
        End If
    End Sub

    Private Sub txtmsk_Date_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtmsk_Date.Leave
        ' Leave also fires when focus moves into the calendar itself. Hiding only when the
        ' calendar is not focused keeps the F2 path working.
        If Not MCalendar.Focused Then MCalendar.Visible = False
    End Sub

    ''' <summary>The slip date must be a date of the accounting year.</summary>
    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating
        Dim d As Date
        ' The calendar's MinDate and MaxDate are the bounds of the accounting year. A date outside
        ' them, or text that does not parse, cancels validation, so focus stays in the box until a
        ' valid date is entered.
        If Not Date.TryParse(txtmsk_Date.Text, d) OrElse d < MCalendar.MinDate OrElse d > MCalendar.MaxDate Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid date reference as per Accounting Year.")
            e.Cancel = True
        Else
            ErrProvdr.SetError(txtmsk_Date, "")
        End If
    End Sub

    Private Sub MCalendar_DateChanged(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles MCalendar.DateChanged
        ' _SelectedDate follows the start of the calendar's selection whenever it changes.
        _SelectedDate = e.Start
    End Sub

    Private Sub MCalendar_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MCalendar.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' The chosen date is written as dd/MM/yyyy. Focus then goes back to the date box, so
            ' its own Validating check runs again when focus leaves.
            txtmsk_Date.Text = Format(MCalendar.SelectionStart, "dd/MM/yyyy")
            MCalendar.Visible = False
            txtmsk_Date.Focus()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            MCalendar.Visible = False
            txtmsk_Date.Focus()
        End If
    End Sub

#End Region

#Region "Buttons"

    Private Sub Button_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Enter, btn_Print.Enter, btn_Refresh.Enter, btn_Save.Enter
        ' The focused button is tinted, and Button_Leave restores the system colour.
        CType(sender, Button).BackColor = Color.LightSteelBlue
    End Sub

    Private Sub Button_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Leave, btn_Print.Leave, btn_Refresh.Leave, btn_Save.Leave
        CType(sender, Button).BackColor = SystemColors.Control
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        ' Closing goes through the form's normal Close.
        Me.Close()
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Refresh.Click
        ' Reloads every kind of data the form holds, unlike F5, which reloads only the entry
        ' types.
        RefreshData(EumRefresh.All)
    End Sub

    ''' <summary>Prints the saved slip's lines on the default printer.</summary>
    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Print.Click
        Try
            ' The document prints straight to the default printer with no dialog. PrintSlipPage is
            ' attached before Print so that it draws the page, and Using disposes the document
            ' once Print returns.
            Using doc As New System.Drawing.Printing.PrintDocument
                AddHandler doc.PrintPage, AddressOf PrintSlipPage
                doc.Print()
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "btn_Print_Click")
        End Try
    End Sub

    Private Sub PrintSlipPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' A fixed-width font is used so the padded columns built by String.Format line up under
        ' each other.
        Using f As New Font("Courier New", 9)
            Dim y As Single = e.MarginBounds.Top
            Dim lines As New List(Of String)
            lines.Add("Payment Slip " & txt_Slip.Text & "   Voucher " & txt_Voucher.Text & "   Date " & txtmsk_Date.Text)
            lines.Add("From " & txt_Destination.Text & "   To " & txt_Source.Text)
            lines.Add("")
            ' Row 0 is the header and is skipped. Each line pads serial (4) and type (16) to the
            ' left and the number (14), then right-aligns debit, credit and balance in 12
            ' characters each.
            For r As Integer = 1 To flx_Entry.Rows.Count - 1
                lines.Add(String.Format("{0,-4}{1,-16}{2,-14}{3,12}{4,12}{5,12}", flx_Entry.GetDataDisplay(r, entryCols.SrNo), flx_Entry.GetDataDisplay(r, entryCols.Type), _
                                        flx_Entry.GetDataDisplay(r, entryCols.BillOrCheqno), flx_Entry.GetDataDisplay(r, entryCols.DrAmount), _
                                        flx_Entry.GetDataDisplay(r, entryCols.CrAmount), flx_Entry.GetDataDisplay(r, entryCols.Balance)))
            Next
            For Each l As String In lines
                e.Graphics.DrawString(l, f, Brushes.Black, e.MarginBounds.Left, y)
                ' Each line moves down by the font's height on this printer's graphics, starting
                ' from the top margin.
                y += f.GetHeight(e.Graphics)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Saves the slip: its head (recdtrn), one line per entry row (recdtrn_trans; the grid's
    ''' debit and credit columns are stored crossed, as LoadSlipTransactions reads them back),
    ''' the bills' paid state and slip, and the ledger line of the payment (party debited, the
    ''' paying account credited). A slip being edited is replaced.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        ' These two values are gathered from the payment rows and are used by the head record, the
        ' cheque field and the ledger entry.
        Dim payAmount As Double = 0
        Dim chequeNo As String = ""
        Try
            ' Each check shows a message, moves focus to the field at fault and stops before
            ' anything is written.
            If Val("" & txt_Destination.Tag) = 0 Then
                MessageBox.Show("Select the paying account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : txt_Destination.Focus() : Exit Sub
            End If
            If Val("" & txt_Source.Tag) = 0 Then
                MessageBox.Show("Select the party.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : txt_Source.Focus() : Exit Sub
            End If
            Dim slipDate As Date
            If Not Date.TryParse(txtmsk_Date.Text, slipDate) Then
                MessageBox.Show("Invalid slip date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : txtmsk_Date.Focus() : Exit Sub
            End If
            ' Adds up the debit column of every payment row (TypeID -1). Only the first payment
            ' row's number becomes the cheque number. For example, payment rows of 10000 and 2500
            ' give payAmount 12500.
            For r As Integer = 1 To flx_Entry.Rows.Count - 1
                If Val("" & flx_Entry.Item(r, entryCols.TypeID)) = -1 AndAlso Not IsNothing(flx_Entry.Item(r, entryCols.TypeID)) Then
                    payAmount += Val("" & flx_Entry.Item(r, entryCols.DrAmount))
                    If chequeNo = "" Then chequeNo = ("" & flx_Entry.Item(r, entryCols.BillOrCheqno)).Trim.ToUpper
                End If
            Next
            ' A slip without a positive payment total is not saved at all.
            If payAmount <= 0 Then
                MessageBox.Show("There is no payment amount in this slip.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            End If
            ' These two checks can stop the save after all the field checks have passed, and
            ' before any deletion or insert.
            If comnFunc.IsCompanyClosed(_DatabaseName, _CompanyID, conn) Then Exit Sub
            If EditMode AndAlso comnFunc.IsFixedVoucher(CInt(Val("" & txt_Slip.Tag)), _mnuType, _CompanyID, conn) Then Exit Sub

            ' The Finally block also calls ShowProcess(False), so the indicator is hidden even
            ' when the save fails.
            ShowProcess(True, "Saving Payment Slip...")
            Dim voucher As Integer = CInt(Val(txt_Voucher.Text))
            Dim slipID As Integer
            If EditMode Then
                ' An edited slip keeps its id from txt_Slip.Tag. Its old rows are deleted and then
                ' inserted again under the same id.
                slipID = CInt(Val("" & txt_Slip.Tag))
                ' The bills the slip paid before are released; the rows of the grid set them again.
                For g As Integer = 0 To flx_OldBills.Rows.Count - 1
                    ' flx_OldBills is read from row 0, with column 1 passed as the bill id and
                    ' column 0 as the bill number, clearing each bill's paid flag and slip.
                    UpdateBillMaster_upd(flx_OldBills.Item(g, 1), flx_OldBills.Item(g, 0), _CompanyID, "0"c, True, 0)
                    Services.UpdateSlipInBill(CInt(Val("" & flx_OldBills.Item(g, 1))), "" & flx_OldBills.Item(g, 0), _CompanyID, "", "0"c)
                Next
                ' The head and its lines are removed by slip id. The ledger entry is removed by
                ' the voucher number kept in txt_Voucher.Tag.
                Services.ExecuteQuery("DELETE FROM recdtrn WHERE TrnasID=" & slipID & ";", True, conn)
                Services.ExecuteQuery("DELETE FROM recdtrn_trans WHERE SlipID=" & slipID & ";", True, conn)
                Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PaymentEntry, CStr(Val("" & txt_Voucher.Tag)), _mnuType, _CompanyID, 0, 0, conn)
            Else
                ' A new slip takes its id from Services.GetMaxNo over recdtrn.TrnasID.
                slipID = Services.GetMaxNo("recdtrn", "TrnasID", "", conn)
            End If

            ' Text fields are cut to their stored widths: slip number to 15 characters, account
            ' name to 60, cheque number to 15. Dates are sent as yyyy/MM/dd text.
            Using cmd As New MySqlCommand("Insert_recdtrn", conn)
                cmd.CommandType = CommandType.StoredProcedure
                With cmd.Parameters
                    .AddWithValue("pTrnasID", slipID)
                    .AddWithValue("pVoucherNo", voucher)
                    .AddWithValue("pmnuType", _mnuType)
                    .AddWithValue("pmnuAcTransID", CInt(txt_Destination.Tag))
                    .AddWithValue("pAcTransID", CInt(txt_Source.Tag))
                    .AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(txt_Source.Tag), conn))
                    .AddWithValue("pCompanyID", _CompanyID)
                    .AddWithValue("pSlipNo", Mid(txt_Slip.Text.Trim, 1, 15).ToUpper)
                    .AddWithValue("pTransDate", Format(slipDate, "yyyy/MM/dd"))
                    .AddWithValue("pPartEntry", 1)
                    .AddWithValue("pUserID", _UserID)
                    .AddWithValue("pCreatedOn", Format(Now.Date, "yyyy-MM-dd"))
                    .AddWithValue("pAmount", payAmount)
                    .AddWithValue("pRemarks", "")
                    .AddWithValue("pslip", NumeralOf(txt_Slip.Text))
                    .AddWithValue("pBANK", Mid(txt_Destination.Text, 1, 60))
                    .AddWithValue("pBNO", "")
                    .AddWithValue("pCHQ_NO", Mid(chequeNo, 1, 15))
                    .AddWithValue("pCHQ_DT", Format(slipDate, "yyyy/MM/dd"))
                    .AddWithValue("pCLG_DT", Format(slipDate, "yyyy/MM/dd"))
                    .AddWithValue("pROW_ID", 1)
                    .AddWithValue("pACALIAS", "")
                    .AddWithValue("pAUTO_POST", 0)
                    .AddWithValue("pCHQ_RET", 0)
                    .AddWithValue("pCHQRET_VHID", 0)
                End With
                cmd.ExecuteNonQuery()
            End Using

            ' One recdtrn_trans record is written per grid row, and the row index r becomes both
            ' SrNo and part of the line key.
            For r As Integer = 1 To flx_Entry.Rows.Count - 1
                With flx_Entry
                    ' Rows without a TypeID or with a blank type are not stored. Because r is
                    ' still the grid index, stored serial numbers can have gaps.
                    If IsNothing(.Item(r, entryCols.TypeID)) OrElse ("" & .Item(r, entryCols.Type)).Trim = "" Then Continue For
                    Dim typeId As Integer = CInt(Val("" & .Item(r, entryCols.TypeID)))
                    ' For a bill row, the flx_BillDetails row with the same bill id supplies
                    ' broker, TDS, pieces, quantity and days. With no match, billRow stays -1 and
                    ' those fields are stored as 0 or empty.
                    Dim billRow As Integer = -1
                    If typeId = 0 Then
                        For b As Integer = 1 To flx_BillDetails.Rows.Count - 1
                            If Val("" & flx_BillDetails.Item(b, OtherInfoCols.BillID)) = Val("" & .Item(r, entryCols.Bill_AlTransID)) Then billRow = b : Exit For
                        Next
                    End If
                    Using cmd As New MySqlCommand("Insert_recdtrn_trans", conn)
                        cmd.CommandType = CommandType.StoredProcedure
                        With cmd.Parameters
                            ' The line key is the slip id padded to 12 digits, a dot, then the row
                            ' padded to 3 digits. For example, slip 42 row 3 gives
                            ' "000000000042.003".
                            .AddWithValue("pTrnasID", Format(slipID, "000000000000") & "." & Format(r, "000"))
                            .AddWithValue("pSlipID", slipID)
                            .AddWithValue("pSrNo", r)
                            .AddWithValue("pBillID", If(typeId = 0, CInt(Val("" & flx_Entry.Item(r, entryCols.Bill_AlTransID))), 0))
                            ' When the row's date cell does not hold a date, the slip date is
                            ' stored instead.
                            .AddWithValue("pBillOrChqDate", Format(If(IsDate(flx_Entry.Item(r, entryCols.BillOrCheqDate)), CDate(flx_Entry.Item(r, entryCols.BillOrCheqDate)), slipDate), "yyyy-MM-dd"))
                            .AddWithValue("pBillOrCheqNo", Mid(("" & flx_Entry.Item(r, entryCols.BillOrCheqno)).Trim.ToUpper, 1, 15))
                            .AddWithValue("pTypeItem", ("" & flx_Entry.Item(r, entryCols.Type)).Trim.ToUpper)
                            .AddWithValue("pTypeID", typeId)
                            .AddWithValue("pRemarks", Mid(("" & flx_Entry.Item(r, entryCols.Remarks)).Trim.ToUpper, 1, 100))
                            .AddWithValue("pSDorRateAmt", Val("" & flx_Entry.Item(r, entryCols.SideDays)))
                            .AddWithValue("pIntPerOrOnAmt", Val("" & flx_Entry.Item(r, entryCols.IntPerc)))
                            .AddWithValue("pBalance", Val("" & flx_Entry.Item(r, entryCols.Balance)))
                            .AddWithValue("pALTransID", CInt(Val("" & flx_Entry.Item(r, entryCols.Bill_AlTransID))))
                            .AddWithValue("pALExpression", "" & flx_Entry.Item(r, entryCols.Expression))
                            .AddWithValue("pALAmount", Val("" & flx_Entry.Item(r, entryCols.ALAmount)))
                            .AddWithValue("pALOutPut", Val("" & flx_Entry.Item(r, entryCols.OutPut)))
                            .AddWithValue("pALBehavior", "" & flx_Entry.Item(r, entryCols.ALBehaviour))
                            .AddWithValue("pALKind", "" & flx_Entry.Item(r, entryCols.ALKind))
                            .AddWithValue("pALAccID", CInt(Val("" & flx_Entry.Item(r, entryCols.ALAccountID_Paydays))))
                            ' Stored crossed: the grid's credit column is the stored debit.
                            .AddWithValue("pDrAmount", Val("" & flx_Entry.Item(r, entryCols.CrAmount)))
                            .AddWithValue("pCrAmount", Val("" & flx_Entry.Item(r, entryCols.DrAmount)))
                            ' The old slip number is read from the cell's display text and stored
                            ' as an integer, so text without digits becomes 0.
                            .AddWithValue("pOldSlipNo", CInt(Val("" & flx_Entry.GetDataDisplay(r, entryCols.OldSlipNo))))
                            .AddWithValue("pBroker", If(billRow > 0, "" & flx_BillDetails.Item(billRow, OtherInfoCols.Broker), ""))
                            .AddWithValue("pBillNo", If(typeId = 0, "" & flx_Entry.Item(r, entryCols.BillOrCheqno), ""))
                            .AddWithValue("pTDSAmount", If(billRow > 0, Val("" & flx_BillDetails.Item(billRow, OtherInfoCols.TDSAmount)), 0))
                            .AddWithValue("pTotalPcs", If(billRow > 0, Val("" & flx_BillDetails.Item(billRow, OtherInfoCols.TotalPcs)), 0))
                            .AddWithValue("pTotalQty", If(billRow > 0, Val("" & flx_BillDetails.Item(billRow, OtherInfoCols.TotalQty)), 0))
                            .AddWithValue("pTotalDays", If(billRow > 0, Val("" & flx_BillDetails.Item(billRow, OtherInfoCols.TotalDays)), 0))
                            .AddWithValue("pDharaDays", If(billRow > 0, Val("" & flx_BillDetails.Item(billRow, OtherInfoCols.DharaDays)), 0))
                            .AddWithValue("pIntDisAmount", If(billRow > 0, Val("" & flx_BillDetails.Item(billRow, OtherInfoCols.IntDisAmount)), 0))
                            .AddWithValue("pbankname", Mid(("" & flx_Entry.Item(r, entryCols.BankName)).Trim.ToUpper, 1, 50))
                            ' The Clear check box is stored in pcomision as 1 when checked, else
                            ' 0.
                            .AddWithValue("pcomision", If(flx_Entry.GetCellCheck(r, entryCols.Clear) = CheckEnum.Checked, 1, 0))
                            .AddWithValue("pSLIP", txt_Slip.Text.Trim.ToUpper)
                            .AddWithValue("pbcd", 0)
                            .AddWithValue("pbremark", If(billRow > 0, "" & flx_BillDetails.Item(billRow, OtherInfoCols.BillRemarks), ""))
                            .AddWithValue("pdcnote", 0)
                        End With
                        cmd.ExecuteNonQuery()
                    End Using
                    ' Only bill rows update the bill master and the bill's slip number.
                    If typeId = 0 Then
                        ' A bill whose running balance is cleared counts as paid.
                        Dim paid As Char = If(Val("" & .Item(r, entryCols.Balance)) <= 0, "1"c, "0"c)
                        ' For example, a running balance of 0 or -50 marks the bill paid ("1"),
                        ' while 1200 leaves it unpaid ("0").
                        UpdateBillMaster_upd(.Item(r, entryCols.Bill_AlTransID), .Item(r, entryCols.BillOrCheqno), _CompanyID, paid, False, 0)
                        Services.UpdateSlipInBill(CInt(Val("" & .Item(r, entryCols.Bill_AlTransID))), "" & .Item(r, entryCols.BillOrCheqno), _CompanyID, txt_Slip.Text.Trim.ToUpper, paid)
                    End If
                End With
            Next

            ' One ledger entry covers the whole slip, built from the voucher, party, paying
            ' account, slip date, payAmount and the first cheque number. The arguments are
            ' positional, so their order must match SaveGARRETRATransaction's parameter list.
            Services.SaveGARRETRATransaction(voucher, slipID, "", CInt(txt_Source.Tag), CInt(txt_Destination.Tag), _CompanyID, _mnuType, slipDate, payAmount, 0, _
                                             chequeNo, slipDate, 0, 0, 0, "", "0", _UserID, txt_Slip.Text, Date.Parse("26/05/1979"), "0", -2, 0, 0, 0, 0, _AcYear, True, _
                                             conn, 0, False, 0, False, 0, "", "PAY", "", "", "0", Date.Parse("26/05/1979"), False, 0)
            ' The action log records an update for an edited slip and an add for a new one.
            comnFunc.WriteActionLog(Me.MdiParent, _CompanyID, _UserID, slipID, _mnuType, If(EditMode, GARRETRA.Common.Enumerations.LogActions.UPDATE, GARRETRA.Common.Enumerations.LogActions.ADD), conn)
            ShowProcess(False)
            MessageBox.Show("Payment Voucher " & voucher & " has been saved.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' After an edit the form closes. After a new slip it is cleared through
            ' PrepareForNewEntry for the next entry.
            If EditMode Then
                Me.Close()
            Else
                PrepareForNewEntry()
            End If
        Catch ex As Exception
            ' Any failure is reported through Exceptions with the handler's name, and the Finally
            ' block hides the progress display.
            Exceptions(ex.Message, "btn_Save_Click")
        Finally
            ShowProcess(False)
        End Try
    End Sub

#End Region

End Class
