' Drives the ledger grid flx_ledger: keystrokes and double-clicks tick or untick entries, expand
' or collapse summary rows, fill clearing dates and open detail panes, while the Fix button flips
' the party status of the selected bills in the garretra table. Ticking a row writes the current
' cell into the ledger data through UpdateDTLEDGER, then refreshes the row status and the party's
' totals, in that order. The key handler shares the ENTER_ON_TICK and SHIFT_ENTER_MODE flags with
' the rest of the form, and the type combo sets LEDGER_TYPE before it reloads the grid through the
' Show button. Printing writes the ledger report table to an XML file and then hands the same
' dataset to the preview form.
Imports MySql.Data.MySqlClient

Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

#Region " Local Variables "

#End Region

    ''' <summary>
    ''' Looks up the menumaster rows for the menu type and returns the shortentry value of the last
    ''' row read. With no rows, or when the query throws (the error goes to Exceptions), the default
    ''' "0" is returned. For menutype 5 the query text is "SELECT * FROM menumaster WHERE
    ''' MenuType=5;".
    ''' </summary>
    Private Function CheckEntryType(ByVal menutype As Integer) As String
        Dim SHORT_ENTRY As String = "0"
        Dim DTREF As DataTable = New DataTable
        Try
            DTREF = Services.ExecuteQuery("SELECT * FROM menumaster WHERE MenuType=" & menutype & ";", CONN).Tables(0)
            For Each DR As DataRow In DTREF.Rows
                SHORT_ENTRY = DR("shortentry")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CheckEntryType")
        Finally
            DTREF.Dispose()
        End Try
        Return SHORT_ENTRY
    End Function

    ''' <summary>
    ''' A double-click does the same as Ctrl+Enter in the key handler below: both call
    ''' LoadTransactions.
    ''' </summary>
    Private Sub flx_ledger_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_ledger.DoubleClick
        LoadTransactions()
    End Sub

    ''' <summary>
    ''' Keys.Add and Keys.Subtract are the numeric keypad plus and minus keys. Ctrl with them
    ''' bulk-ticks or bulk-unticks. On their own they expand or collapse a summary row, or tick or
    ''' untick the current row. The Finally block always re-enables the grid, including after the
    ''' bulk loops disable it.
    ''' </summary>
    Private Sub flx_ledger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_ledger.KeyDown
        Try
            ' A bulk tick needs the Tally privilege. It works on rows from 1 onward that have a
            ' voucher number above zero and are still unticked, and it calls UpdateEntryStatus
            ' once for each row it changes.
            If e.Control And e.KeyCode = Keys.Add Then '-------------------------------------------------------------------------------------------- Ctrl + +
                Using PRIVILEGES As Users.Privileges = New Users.Privileges
                    If PRIVILEGES.GetStandardPrivilege(USER_ID, Users.Privileges.StdPrivilegesTypeEnum.Tally, CONN) = True Then
                        If flx_ledger.Rows.Count > 1 Then
                            If MessageBox.Show("Multiple voucher tally process will take some time to update." & vbNewLine & _
                                               "Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                With flx_ledger
                                    .Enabled = False
                                    For X As Integer = 1 To .Rows.Count - 1
                                        If Val(.GetDataDisplay(X, grdcol.VH_NO)) > 0 Then
                                            If .GetCellCheck(X, grdcol.TICK) = CheckEnum.Unchecked Then
                                                .SetCellCheck(X, grdcol.TICK, CheckEnum.Checked)
                                                UpdateEntryStatus(X)
                                            End If
                                        End If
                                    Next
                                End With
                            End If
                        End If
                    Else
                        MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End Using
                ' Exit Try goes straight to Finally, so the Enter checks below are skipped and
                ' ENTER_ON_TICK keeps its earlier value. The Ctrl+Subtract branch has no Exit Try,
                ' so it falls through to those checks.
                Exit Try
            ElseIf e.Control And e.KeyCode = Keys.Subtract Then     '-------------------------------------------------------------------------------- Ctrl + -
                Using PRIVILEGES As Users.Privileges = New Users.Privileges
                    If PRIVILEGES.GetStandardPrivilege(USER_ID, Users.Privileges.StdPrivilegesTypeEnum.Tally, CONN) = True Then
                        If flx_ledger.Rows.Count > 1 Then
                            If MessageBox.Show("Multiple voucher tally clearing process will take some time to update." & vbNewLine & _
                                               "Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                With flx_ledger
                                    .Enabled = False
                                    For X As Integer = 1 To .Rows.Count - 1
                                        If Val(.GetDataDisplay(X, grdcol.VH_NO)) > 0 Then
                                            If .GetCellCheck(X, grdcol.TICK) = CheckEnum.Checked Then
                                                .SetCellCheck(X, grdcol.TICK, CheckEnum.Unchecked)
                                                UpdateEntryStatus(X)
                                            End If
                                        End If
                                    Next
                                End With
                            End If
                        End If
                    Else
                        MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End Using
            ElseIf Not e.Control And e.KeyCode = Keys.Add Then      '--------------------------------------------------------------------------------- +
                ' In summary mode only rows typed "CST" react. Their column-0 image switches to
                ' the collapse icon before the row is expanded.
                If chk_summery.Checked = True Then
                    If flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.TYPE) = "CST" Then
                        Dim CR As C1.Win.C1FlexGrid.CellRange = flx_ledger.GetCellRange(flx_ledger.Row, 0, flx_ledger.Row, 0)
                        CR.Image = My.Resources.Resources.collapse
                        CR = Nothing
                        Call ExpandCollapseSummery(flx_ledger.Row, True)
                    End If
                Else
                    ' The tick is set before UpdateDTLEDGER is called. Status and totals are
                    ' refreshed only when the update reports success, so a failed update leaves
                    ' the tick showing without a status refresh.
                    With flx_ledger
                        .SetCellCheck(.Row, grdcol.TICK, CheckEnum.Checked)
                        ' Passes the row's transaction id, the name of the current column and the
                        ' display text of the current cell.
                        If UpdateDTLEDGER(.GetDataDisplay(.Row, grdcol.GARRETRA_TRAND_ID), .Cols(.Col).Name, .GetDataDisplay(.Row, .Col)) Then
                            Dim FRow As Integer = .FindRow(.GetDataDisplay(.Row, grdcol.GARRETRA_TRAND_ID), 1, grdcol.GARRETRA_TRAND_ID, False, True, False)
                            UpdateEntryStatus(.Row)
                            CalculateTotals(.GetDataDisplay(.Row, grdcol.PARTY_ID))
                        End If
                    End With
                End If
            ElseIf Not e.Control And e.KeyCode = Keys.Subtract Then '------------------------------------------------------------------------------ -
                ' Collapsing mirrors expanding: a "CST" row gets the expand icon and
                ' ExpandCollapseSummery is called with False.
                If chk_summery.Checked = True Then
                    If flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.TYPE) = "CST" Then
                        Dim CR As C1.Win.C1FlexGrid.CellRange = flx_ledger.GetCellRange(flx_ledger.Row, 0, flx_ledger.Row, 0)
                        CR.Image = My.Resources.Resources.expand
                        CR = Nothing
                        Call ExpandCollapseSummery(flx_ledger.Row, False)
                    End If
                Else
                    With flx_ledger
                        ' Only a ticked row can be cleared. If ConfirmClear declines, the row is
                        ' left ticked and nothing is written.
                        If .GetCellCheck(.Row, grdcol.TICK) = CheckEnum.Checked Then
                            If ConfirmClear(.Row) Then
                                .SetCellCheck(.Row, grdcol.TICK, CheckEnum.Unchecked)
                                If UpdateDTLEDGER(.GetDataDisplay(.Row, grdcol.GARRETRA_TRAND_ID), .Cols(.Col).Name, .GetDataDisplay(.Row, .Col)) Then
                                    Dim FRow As Integer = .FindRow(.GetDataDisplay(.Row, grdcol.GARRETRA_TRAND_ID), 1, grdcol.GARRETRA_TRAND_ID, False, True, False)
                                    UpdateEntryStatus(.Row)
                                    CalculateTotals(.GetDataDisplay(.Row, grdcol.PARTY_ID))
                                End If
                            Else
                                .SetCellCheck(.Row, grdcol.TICK, CheckEnum.Checked)
                            End If
                        End If
                    End With
                End If
            ElseIf e.KeyCode = Keys.Apps Then   '----------------------------------------------------------------------------------------------- Apps Key
                ' The Apps (context menu) key opens the grid's context menu through
                ' SetContextMenu.
                SetContextMenu()
            End If

            '-------------------------------------------------------------------------------------- If ENTER is pressed on OTHER Column.
            If e.KeyCode = Keys.Enter Then
                ' Enter on the TICK column is marked handled so the grid does not act on it.
                ' ENTER_ON_TICK stays True until a later key reaches the reset below.
                If flx_ledger.Col = grdcol.TICK Then
                    e.Handled = True
                    ENTER_ON_TICK = True
                    Exit Try
                End If
            End If
            ENTER_ON_TICK = False

            ' The flag is cleared on each keystroke that gets this far. It is set only for
            ' Shift+Enter without Ctrl, just before the bill item pane is shown.
            SHIFT_ENTER_MODE = False
            If Not e.Control And e.Shift And e.KeyCode = Keys.Enter Then
                SHIFT_ENTER_MODE = True
                ShowBillItemPane()
            ElseIf e.Control And Not e.Shift And e.KeyCode = Keys.Enter Then
                LoadTransactions()
            Else
                ' Any other key combination reaches this point. Enter on the clearing date column
                ' fills in a default clearing date for the current row.
                Select Case flx_ledger.Col
                    Case grdcol.CL_DATE
                        If e.KeyCode = Keys.Enter Then
                            SetClearingDate(False, flx_ledger.Row)
                        End If
                End Select
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "flx_ledger_KeyDown")
        Finally
            flx_ledger.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' With pclear True the cell gets the placeholder "00/00/0000". IsDate rejects that value, so a
    ''' later call with False fills the cell again. With False, a cell that already holds a valid
    ''' date is left as it is.
    ''' </summary>
    Private Sub SetClearingDate(ByVal pclear As Boolean, ByVal mRow As Integer)
        Try
            With flx_ledger
                If pclear = False Then
                    If IsDate(.GetDataDisplay(mRow, grdcol.CL_DATE)) = False Then
                        Dim BILL_CHEQUE As String = .GetDataDisplay(mRow, grdcol.BILL_CHEQUE)
                        Dim VH_DATE As String = .GetDataDisplay(mRow, grdcol.VH_DATE)
                        ' The matches are case-sensitive substrings of the bill/cheque text. Any
                        ' of NEF, RTG or IMP makes the clearing date equal to the voucher date.
                        If BILL_CHEQUE.Contains("NEF") Or BILL_CHEQUE.Contains("RTG") Or BILL_CHEQUE.Contains("IMP") Then
                            .Item(mRow, grdcol.CL_DATE) = VH_DATE
                        Else
                            ' For other instruments the search starts one day after the voucher
                            ' date, so voucher date 10/03 is passed as 11/03 along with CONN and
                            ' Day.Sunday. If Date.Parse cannot read the voucher date, the
                            ' exception is reported and the cell is left unchanged.
                            .Item(mRow, grdcol.CL_DATE) = validator.GetNextWorkingDate(DateAdd(DateInterval.Day, 1, Date.Parse(.GetDataDisplay(mRow, grdcol.VH_DATE))), CONN, Day.Sunday)
                        End If
                    End If
                Else
                    .Item(mRow, grdcol.CL_DATE) = "00/00/0000"
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetClearingDate")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all eight buttons: the focused button's text turns red, and the Leave
    ''' handler below sets it back to black.
    ''' </summary>
    Private Sub btn_show_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Enter, btn_print.Enter, btn_export.Enter, btn_show.Enter, btn_mf_OK.Enter, btn_fixing.Enter, btn_prev.Enter, btn_next.Enter
        CType(sender, Button).ForeColor = System.Drawing.Color.Red
    End Sub

    Private Sub btn_show_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Leave, btn_print.Leave, btn_export.Leave, btn_show.Leave, btn_mf_OK.Leave, btn_fixing.Leave, btn_prev.Leave, btn_next.Leave
        CType(sender, Button).ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub mtxt_frmdt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtxt_frmdt.Enter, mtxt_todt.Enter, mtxt_cldt.Enter, txt_cdt.Enter
        ' Sends Home to the active control so the caret starts at the first position when one of
        ' these fields gets focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub mtxt_frmdt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtxt_frmdt.KeyPress, mtxt_todt.KeyPress, cmb_cst_colflr.KeyPress
        ' Keys.Enter is 13, which is the character code of a carriage return, so Enter is turned
        ' into a Tab and focus moves to the next control.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btn_export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_export.Click
        ' The export button runs ChangeAccountStatus.
        ChangeAccountStatus()
    End Sub

    Private Sub cmb_sf_type_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_sf_type.KeyPress
        ' Any key pressed in the type combo moves focus to the Show button.
        btn_show.Focus()
    End Sub

    Private Sub cmb_sf_type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_sf_type.SelectedIndexChanged
        ' Both sides are upper-cased, so the match ignores case. Text that matches none of the
        ' five names leaves LEDGER_TYPE unchanged, but the grid is still reloaded.
        Select Case cmb_sf_type.Text.ToUpper
            Case "Whole".ToUpper
                LEDGER_TYPE = LedgerTypeEnum.Whole
            Case "Tallied".ToUpper
                LEDGER_TYPE = LedgerTypeEnum.Tallied
            Case "Pending".ToUpper
                LEDGER_TYPE = LedgerTypeEnum.Pending
            Case "Fixed".ToUpper
                LEDGER_TYPE = LedgerTypeEnum.Fixed
            Case "Deficiency".ToUpper
                LEDGER_TYPE = LedgerTypeEnum.Deficiency
        End Select
        ' Stretches the help label to end 5 pixels before btnRecon, then reloads the grid by
        ' clicking Show.
        lbl_find_hlp.Width = btnRecon.Left - lbl_find_hlp.Left - 5
        btn_show.PerformClick()
    End Sub

    Private Sub flx_ledger_ShowScrollTip(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ToolTipEventArgs) Handles flx_ledger.ShowScrollTip
        Try
            ' A comma in cmb_acc.Tag switches the tip to the account name looked up from the row's
            ' party id. Otherwise the row's ACCOUNT cell is shown. Any exception, for example a
            ' Tag of Nothing, is swallowed and no tip text is set.
            If (cmb_acc.Tag.ToString.Contains(",")) Then
                e.ToolTipText = "Showing Account : " & Services.GetAccountName(flx_ledger.GetDataDisplay(e.Row, grdcol.PARTY_ID), CONN, True)
            Else
                e.ToolTipText = "Showing Reference : " & flx_ledger.GetDataDisplay(e.Row, grdcol.ACCOUNT)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_fixing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_fixing.Click
        ' Row 1 or higher means a data row is current. The current row's FIXED value decides
        ' whether the Fix or Unfix path is taken, and focus goes back to the grid afterwards.
        If flx_ledger.Row >= 1 Then
            If Val(flx_ledger.Item(flx_ledger.Row, grdcol.FIXED)) = 0 Then
                If FixUnFixData(True) Then 'Set Fix
                End If
                flx_ledger.Focus()
            Else
                If FixUnFixData(False) Then 'Set Unfix
                End If
                flx_ledger.Focus()
            End If
        Else
            MessageBox.Show("There is no entry.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Works through every selected row and flips each one by its own FIXED cell: 0 sets
    ''' partystatus '1', paints the row red and stores 1. Any other value sets '0', paints the row
    ''' black and stores 0. With no selection it shows a message and returns False.
    ''' </summary>
    Private Function FixUnFixData(ByVal pFix As Boolean) As Boolean
        Dim Result As Boolean = False
        Dim sql As String = ""
        Dim MENU_TYPE, COMPANY_ID As Integer
        Dim BILL_ID As Integer = 0
        Dim mRow As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_ledger
                ' The selection count is only a guard here. The loop below reuses mRow for each
                ' selected row's index.
                mRow = .Rows.Selected.Count
                If mRow <= 0 Then
                    MessageBox.Show("Select the entry row.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If
                For Each item As C1.Win.C1FlexGrid.Row In .Rows.Selected
                    mRow = item.Index
                    MENU_TYPE = Val(.GetDataDisplay(mRow, grdcol.MENU_TYPE))
                    COMPANY_ID = Val(.GetDataDisplay(mRow, grdcol.CO_ID))
                    BILL_ID = Val(.GetDataDisplay(mRow, grdcol.BILL_ID))
                    If Val(flx_ledger.Item(mRow, grdcol.FIXED)) = 0 Then
                        ' The update is keyed on menutype, companyid and billid, so every garretra
                        ' record of that bill changes, not just the ledger line shown. Result ends
                        ' up holding only the last row's outcome.
                        sql = "update garretra set partystatus='1' where (menutype=" & MENU_TYPE & ") and (companyid=" & COMPANY_ID & ") and (billid=" & BILL_ID & "); commit;"
                        Result = Services.ExecuteQuery(sql, True, CONN)
                        ' StyleNew gives the range its own style, so only columns 1 to the last of
                        ' this row change colour and column 0 is left alone.
                        .GetCellRange(mRow, 1, mRow, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                        .Item(mRow, grdcol.FIXED) = 1
                    Else
                        sql = "update garretra set partystatus='0' where (menutype=" & MENU_TYPE & ") and (companyid=" & COMPANY_ID & ") and (billid=" & BILL_ID & "); commit;"
                        Result = Services.ExecuteQuery(sql, True, CONN)
                        .GetCellRange(mRow, 1, mRow, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                        .Item(mRow, grdcol.FIXED) = 0
                    End If
                Next
            End With
        Catch ex As Exception
            Result = False
            Exceptions(ex.Message, "FixUnFixData")
        Finally
            ' Runs on every exit path, including the no-selection message and exceptions.
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return Result
    End Function


    Private Sub btn_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_print.Click
        PrintCall()
    End Sub

    ''' <summary>
    ''' Exports the ledger report table as XML, shows the print setup dialog and, unless it is
    ''' cancelled, prints through the preview form using the dialog's layout, copies, printer and
    ''' preview choice.
    ''' </summary>
    Private Sub PrintCall()
        Dim REPORT_DATASET As DataSet = New DataSet("LEDRDATA")
        Try
            Me.Cursor = Cursors.Default

            ' Creates the Reports\Ledger folder under the application directory if needed, so the
            ' XML write below has a target.
            If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Reports\Ledger") Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Reports\Ledger")
            End If

            REPORT_DATASET.Tables.Clear()
            ' PropulateLadgerReport supplies the report table. The dataset keeps the name LEDRDATA
            ' in the XML file and in the print call.
            REPORT_DATASET.Tables.Add(PropulateLadgerReport)
            REPORT_DATASET.WriteXml(My.Application.Info.DirectoryPath & "\Reports\Ledger\Ledger.xml", CType(-1, XmlWriteMode))

            Using PrintSetup As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.Ledger, "")
                PrintSetup.ShowMeNow(Me.MdiParent, -1, -1, DEFAULT_YEAR, Nothing)

                If PrintSetup.Cancelled = False Then
                    Dim Print As GARRETRA.Printing.frmPreview = New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                    Print.BarCodeValue = ""
                    Print.CompanyID = COMPANY_ID
                    Print.PrintPreview = PrintSetup.PrintPreview
                    Print.TransactionID = 0
                    Print.NetAmount = 0
                    Print.ReportLayout = PrintSetup.ReportLayOut
                    Print.Copies = PrintSetup.Copies
                    Print.InvoiceCaption = ""
                    Print.PrinterName = PrintSetup.PrinterName
                    ' The result of Print is not acted on. Errors from any step are reported
                    ' through Exceptions under the name PrintCall.
                    If Print.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.Ledger, GARRETRA.Common.Enumerations.PRINTOPTION.All, CONN, REPORT_DATASET, "", 0, 0, 0, False, "btrans", False) Then

                    End If
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
