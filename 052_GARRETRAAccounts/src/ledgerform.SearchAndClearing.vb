' Implements find-in-grid for the ledger grid, two panels that block the rest of the form (column
' settings and clearing dates), and expand/collapse of summary rows. SearchText scans BODY and
' OPBAL rows in the column chosen in cmb_sech_cols and marks each row's UserData "1" (match) or
' "0". It stores the count text in FND_RESULT_TEXT and the first match row in FND_CURRENT_ROW.
' MoveNext and MovePrevious walk those marks from FND_CURRENT_ROW, and CheckNextMove and
' CheckPreviousMove then set the Next and Prev buttons and the result label. Column visibility is
' loaded or created by SetColumns, saved by btn_col_ok, and applied to both flx_ledger and
' flx_tot_ledger by ApplyColumnSettings.
Imports GARRETRA.Validator
Imports GARRETRA.Services
Imports GARRETRA.GARRETRA_LING
Imports GARRETRA.Common
Imports System.Data.dataview
Imports GARRETRA.Global
Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs on every text change. The scan starts at row 1, so row 0 is never searched, and the
    ''' grid cursor lands only on the first match found.
    ''' </summary>
    Private Sub SearchText()
        Dim fndrows As Integer = 0
        Dim fndRw As Integer = 0
        Try
            ' Clearing the label and FND_RESULT_TEXT up front means a search with no matches
            ' leaves both empty, and the Next and Prev buttons keep their previous state.
            lbl_fnd_resut.Text = ""
            FND_RESULT_TEXT = ""
            Me.Cursor = Cursors.WaitCursor
            ' Only the emptiness test uses the trimmed text; matching below uses the search text
            ' untrimmed. Empty or whitespace-only input goes to the reset branch instead.
            If txt_seachtxt.Text.Trim.Length > 0 Then
                With flx_ledger
                    Dim rcount As Integer = .Rows.Count - 1
                    For scnt As Integer = 1 To rcount Step 1
                        Dim mtyp As String = .GetDataDisplay(scnt, grdcol.TYPE).ToUpper
                        ' Only BODY and OPBAL rows are candidates. UserData on any other row type
                        ' is left untouched.
                        If mtyp = "BODY" OrElse mtyp = "OPBAL" Then
                            ' Contains mode is a case-insensitive substring test, because both
                            ' sides are upper-cased. For example, "cash" matches a cell showing
                            ' "Petty Cash".
                            If rb_contains.Checked = True Then
                                If .GetDataDisplay(scnt, cmb_sech_cols.Text).ToUpper.Contains(txt_seachtxt.Text.ToUpper) = True Then
                                    If chkbx_hlight.Checked = True Then
                                        .GetCellRange(scnt, .Cols.Item(cmb_sech_cols.Text).Index, scnt, .Cols.Item(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.DarkBlue
                                    End If
                                    .Rows(scnt).UserData = "1"
                                    ' fndRw = 0 means "nothing found yet". This works because the
                                    ' scan starts at row 1, so a real match row is never 0.
                                    If fndRw = 0 Then
                                        fndRw = scnt
                                        .Row = fndRw
                                        .Col = .Cols.Item(cmb_sech_cols.Text).Index
                                    End If
                                    fndrows = fndrows + 1
                                Else
                                    ' Non-matching cells are reset to black even when highlighting
                                    ' is off, which removes colouring left by an earlier search in
                                    ' this column.
                                    .GetCellRange(scnt, .Cols.Item(cmb_sech_cols.Text).Index, scnt, .Cols.Item(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                                    .Rows(scnt).UserData = "0"
                                End If
                            Else
                                ' Full-match mode requires the whole cell text to equal the search
                                ' text, ignoring case. Its highlight is green rather than dark
                                ' blue.
                                If .GetDataDisplay(scnt, cmb_sech_cols.Text).ToUpper = txt_seachtxt.Text.ToUpper Then
                                    If chkbx_hlight.Checked = True Then
                                        .GetCellRange(scnt, .Cols.Item(cmb_sech_cols.Text).Index, scnt, .Cols.Item(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Green
                                    End If
                                    .Rows(scnt).UserData = "1"
                                    If fndRw = 0 Then
                                        fndRw = scnt
                                        .Row = fndRw
                                        .Col = .Cols.Item(cmb_sech_cols.Text).Index
                                    End If
                                    fndrows = fndrows + 1
                                Else
                                    .GetCellRange(scnt, .Cols.Item(cmb_sech_cols.Text).Index, scnt, .Cols.Item(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                                    .Rows(scnt).UserData = "0"
                                End If
                            End If
                        Else
                            Continue For
                        End If
                    Next
                End With
            Else
                ' Empty search: every BODY and OPBAL cell in the currently selected column is
                ' turned black and unmarked. fndrows stays 0, so the label remains empty.
                With flx_ledger
                    Dim rcount As Integer = .Rows.Count - 1
                    For scnt As Integer = 1 To rcount Step 1
                        Dim mtyp As String = .GetDataDisplay(scnt, grdcol.TYPE).ToUpper
                        If mtyp = "BODY" OrElse mtyp = "OPBAL" Then
                            .GetCellRange(scnt, .Cols.Item(cmb_sech_cols.Text).Index, scnt, .Cols.Item(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                            .Rows(scnt).UserData = "0"
                        Else
                            Continue For
                        End If
                    Next
                End With
            End If
            ' Builds the label from the count: 1 gives "1 Match" and 3 gives "3 Matches".
            ' flx_ledger.Row still points at the first match, so navigation starts there. Prev
            ' starts disabled, and Next is enabled only when there is more than one match.
            If fndrows > 0 Then
                lbl_fnd_resut.Text = IIf(fndrows > 1, fndrows.ToString & " Matches", fndrows.ToString & " Match")
                FND_RESULT_TEXT = lbl_fnd_resut.Text
                FND_CURRENT_ROW = flx_ledger.Row
                If fndrows = 1 Then
                    btn_prev.Enabled = False
                    btn_next.Enabled = False
                Else
                    btn_prev.Enabled = False
                    btn_next.Enabled = True

                End If
            End If
        Catch ex As Exception
            ' Any failure, such as a cmb_sech_cols value that is not a grid column name, goes to
            ' Exceptions. The Finally block restores the cursor either way.
            Exceptions(ex.Message, "SearchText")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' One handler for all find controls. Key code 13 is Enter, which closes the find panel through
    ''' ShowFind(False) and returns focus to the grid.
    ''' </summary>
    Private Sub cmb_sech_cols_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_seachtxt.KeyPress, cmb_sech_cols.KeyPress, chkbx_hlight.KeyPress, rb_fullmatch.KeyPress, rb_contains.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ShowFind(False)
            flx_ledger.Focus()
        End If
    End Sub
    Private Sub txt_seachtxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_seachtxt.TextChanged
        SearchText()
    End Sub
    Private Sub btn_next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_next.Click
        ' FND_CURRENT_ROW is passed ByRef, so MoveNext updates the shared cursor position
        ' directly.
        MoveNext(FND_CURRENT_ROW)
    End Sub
    ''' <summary>
    ''' Scans downward from the row after mCurrentRow for UserData "1", moves the grid cursor there
    ''' and enables Prev. If none is found, mCurrentRow is unchanged. Example: marks on rows 3, 7
    ''' and 12 with current row 3 moves to 7, and CheckNextMove then finds 12 and keeps Next on.
    ''' </summary>
    Private Sub MoveNext(ByRef mCurrentRow As Integer)
        Try
            With flx_ledger
                Dim mRowCount As Integer = .Rows.Count - 1
                For scntr As Integer = mCurrentRow + 1 To mRowCount Step 1
                    If .Rows(scntr).UserData = "1" Then
                        mCurrentRow = scntr
                        .Row = scntr
                        .Col = .Cols.Item(cmb_sech_cols.Text).Index
                        btn_prev.Enabled = True
                        Exit For
                    End If
                Next
                ' Runs whether or not a move happened, so the button and label always reflect what
                ' lies below the current row.
                CheckNextMove(mCurrentRow)
            End With
        Catch ex As Exception
            ' Failures here show an informational message box instead of going through Exceptions.
            MessageBox.Show("Could not move more.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Looks ahead from startrow without moving anything and returns True if a later row is marked.
    ''' When startrow is the last grid row, the scan is skipped and the result is False.
    ''' </summary>
    Private Function CheckNextMove(ByVal startrow As Integer) As Boolean
        Dim foundNext As Boolean = False
        Try
            With flx_ledger
                If startrow = .Rows.Count - 1 Then
                Else
                    For scntr As Integer = startrow + 1 To .Rows.Count - 1 Step 1
                        If .Rows(scntr).UserData = "1" Then
                            foundNext = True
                            ' Restores the count text, which the "first match" message from
                            ' CheckPreviousMove may have replaced.
                            lbl_fnd_resut.Text = FND_RESULT_TEXT
                            Exit For
                        End If
                    Next
                End If
            End With
            If foundNext = True Then
                btn_next.Enabled = True
                btn_next.Focus()
            Else
                ' No later match: Next is disabled, the end-of-matches message replaces the count,
                ' and focus goes back to the search box.
                btn_next.Enabled = False
                lbl_fnd_resut.Text = "You have reached the last match on this ledger"
                txt_seachtxt.Select()
            End If
        Catch ex As Exception

        End Try
        ' Exceptions are swallowed, so the caller gets whatever was found before the failure.
        Return foundNext
    End Function
    Private Sub btn_prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_prev.Click
        MovePrevious(FND_CURRENT_ROW)
    End Sub
    ''' <summary>
    ''' Mirror of MoveNext, scanning upward to row 1. A successful move restores the count label
    ''' here because CheckPreviousMove does not do that on success.
    ''' </summary>
    Private Sub MovePrevious(ByRef mCurrentRow As Integer)
        Try
            With flx_ledger
                For scntr As Integer = mCurrentRow - 1 To 1 Step -1
                    If .Rows(scntr).UserData = "1" Then
                        mCurrentRow = scntr
                        .Row = scntr
                        .Col = .Cols.Item(cmb_sech_cols.Text).Index
                        btn_next.Enabled = True
                        lbl_fnd_resut.Text = FND_RESULT_TEXT
                        Exit For
                    End If
                Next
                CheckPreviousMove(mCurrentRow)
            End With
        Catch ex As Exception
            MessageBox.Show("Could not move more.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True if any row above startrow is marked. Row 1 short-circuits to False because
    ''' nothing can lie above it in the searched range.
    ''' </summary>
    Private Function CheckPreviousMove(ByVal startrow As Integer) As Boolean
        Dim foundPrevious As Boolean = False
        Try
            With flx_ledger
                If startrow = 1 Then
                Else
                    For scntr As Integer = startrow - 1 To 1 Step -1
                        If .Rows(scntr).UserData = "1" Then
                            foundPrevious = True
                            Exit For
                        End If
                    Next
                End If
            End With
            If foundPrevious = True Then
                btn_prev.Enabled = True
                btn_prev.Focus()
            Else
                btn_prev.Enabled = False
                lbl_fnd_resut.Text = "You have reached the first match on this ledger"
                txt_seachtxt.Select()
            End If
        Catch ex As Exception

        End Try
        Return foundPrevious
    End Function
    Private Sub rb_cldt_auto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_cldt_auto.CheckedChanged
        ' The manual date box is usable only when the automatic clearing date option is off.
        txt_cdt.Enabled = Not rb_cldt_auto.Checked
    End Sub
    ''' <summary>
    ''' Disables the filter groups, grid and action buttons while the column panel is open, so only
    ''' the panel can be used, and centres the panel in the form. Example: form width 800 and panel
    ''' width 300 gives Left = 250.
    ''' </summary>
    Private Sub ShowHideColumnOpt(ByVal mShow As Boolean)
        Try
            gpbx_filter.Enabled = Not mShow
            flx_ledger.Enabled = Not mShow
            gpbx_subfltr.Enabled = Not mShow
            btn_show.Enabled = Not mShow
            btn_fixing.Enabled = Not mShow
            btn_export.Enabled = Not mShow
            btn_print.Enabled = Not mShow
            If mShow = True Then
                gp_columns.Left = (Width - gp_columns.Width) / 2
                gp_columns.Top = (Height - gp_columns.Height) / 2
                gp_columns.Visible = True
                gp_columns.BringToFront()
                FLX_PRO.Focus()
            Else
                gp_columns.Visible = False
                flx_ledger.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowHideColumnOpt")
        End Try
    End Sub
    ''' <summary>
    ''' Switches CONN to the database named GetDBPrefix &amp; "defaultsas" and treats the value from
    ''' Services.EntryExist as the report format id. A value of 0 or less triggers creating and
    ''' saving settings built from DTBLE_LEDGER, after which the new id is read back. Either path
    ''' then fills FLX_PRO.
    ''' </summary>
    Private Sub SetColumns()
        Dim unt_pri As Integer = 0
        Dim prvdb As String = CONN.Database
        Try
            CONN.ChangeDatabase(GetDBPrefix & "defaultsas")
            _REP_FRM_ID = Services.EntryExist("rep_master", "rep_id=" & _REP_ID.ToString, CONN, False)
            If _REP_FRM_ID > 0 Then
                Using MsettingTble As New GARRETRA.Reports.[interface].GetResultSet
                    _SETTINGS.SettingsTable = MsettingTble.GetReportSettings(_REP_FRM_ID, CONN)
                End Using
                ApplyColumnSettings()
            Else
                _SETTINGS.GetReportFormatID = _REP_FRM_ID
                _SETTINGS.SaveSettings(DTBLE_LEDGER, _REP_ID, _REP_FRM_ID, _REP_NAME)
                _SETTINGS.SaveSettingMaser(False, "", "", "", "", False, "")
                _SETTINGS.SaveSettingChild()
                _REP_FRM_ID = _SETTINGS.GetReportFormatID
            End If
            _SETTINGS.SetGrdColumns(FLX_PRO)
            _SETTINGS.FillPropertyData(FLX_PRO)
        Catch ex As Exception
            Exceptions(ex.Message, "SetColumns")
        Finally
            ' The original database is restored even after an error, so later queries on CONN do
            ' not run against the defaults database.
            CONN.ChangeDatabase(prvdb)
        End Try
    End Sub
    ''' <summary>
    ''' Same blocking and centring pattern as ShowHideColumnOpt, applied to the clearing panel.
    ''' Focus goes to the automatic-date option.
    ''' </summary>
    Private Sub ShowClearingOption(ByVal mShow As Boolean)
        Try
            gpbx_filter.Enabled = Not mShow
            flx_ledger.Enabled = Not mShow
            gpbx_subfltr.Enabled = Not mShow
            btn_show.Enabled = Not mShow
            btn_fixing.Enabled = Not mShow
            btn_export.Enabled = Not mShow
            btn_print.Enabled = Not mShow
            If mShow = True Then
                gp_clearing.Left = (Width - gp_clearing.Width) / 2
                gp_clearing.Top = (Height - gp_clearing.Height) / 2
                gp_clearing.Visible = True
                gp_clearing.BringToFront()
                rb_cldt_auto.Focus()
            Else
                gp_clearing.Visible = False
                flx_ledger.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowClearingOption")
        End Try
    End Sub
    Private Sub ttsm_put_clearing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_put_clearing.Click
        ShowClearingOption(True)
    End Sub
    Private Sub btn_cdt_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cdt_close.Click
        ShowClearingOption(False)
    End Sub
    ''' <summary>
    ''' Puts clearing dates on every BODY row, or removes them when btn_put_cldt is unchecked. Both
    ''' buttons are disabled first because Application.DoEvents inside the loop lets the form
    ''' process clicks mid-run.
    ''' </summary>
    Private Sub btn_cdt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cdt_ok.Click
        Dim fixdt As String = "26/05/1979"
        Try
            btn_cdt_ok.Enabled = False
            btn_cdt_close.Enabled = False
            With flx_ledger
                ' The maximum equals the number of loop iterations, since every row advances the
                ' bar, whether or not it is BODY.
                pbar_cl_dt.Maximum = .Rows.Count - 1
                pbar_cl_dt.Value = 0
                If btn_put_cldt.Checked = True Then
                    For rcnt As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(rcnt, grdcol.TYPE) = "BODY" Then
                            If rb_cdt_fix.Checked = False Then
                                ' Automatic date: the day after the voucher date, parsed with the
                                ' current culture, is passed to validator.GetNextWorkingDate along
                                ' with CONN and Day.Sunday. The returned value becomes the row's
                                ' clearing date.
                                .Item(rcnt, grdcol.CL_DATE) = validator.GetNextWorkingDate(DateAdd(DateInterval.Day, 1, DateTime.Parse(.GetDataDisplay(rcnt, grdcol.VH_DATE))), CONN, Day.Sunday)
                            Else
                                ' Fixed date: the txt_cdt text is copied unchanged into every BODY
                                ' row.
                                .Item(rcnt, grdcol.CL_DATE) = txt_cdt.Text
                            End If
                            ' The value shown in the grid is saved through UpdateDTLEDGER, keyed
                            ' by the row's transaction id and the column name. Ticking and the
                            ' status refresh happen only when that save returns True.
                            If UpdateDTLEDGER(CInt(.GetDataDisplay(rcnt, grdcol.GARRETRA_TRAND_ID)), .Cols.Item(grdcol.CL_DATE).Name, .GetDataDisplay(rcnt, grdcol.CL_DATE)) = True Then
                                If chk_tick.Checked = True Then
                                    .SetCellCheck(rcnt, grdcol.TICK, CheckEnum.Checked)
                                    UpdateDTLEDGER(CInt(.GetDataDisplay(rcnt, grdcol.GARRETRA_TRAND_ID)), .Cols.Item(grdcol.TICK).Name, "1")
                                End If
                                UpdateEntryStatus(rcnt)
                            End If
                        End If
                        pbar_cl_dt.Value += 1
                        Application.DoEvents()
                    Next
                Else
                    For rcnt As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(rcnt, grdcol.TYPE) = "BODY" Then
                            ' Removal writes a fixed date literal, saves it, and afterwards blanks
                            ' the grid cell. The stored value therefore differs from what the grid
                            ' shows.
                            .Item(rcnt, grdcol.CL_DATE) = "26/05/1979"
                            If UpdateDTLEDGER(CInt(.GetDataDisplay(rcnt, grdcol.GARRETRA_TRAND_ID)), .Cols.Item(grdcol.CL_DATE).Name, .GetDataDisplay(rcnt, grdcol.CL_DATE)) = True Then
                                ' Here chk_tick works the opposite way to the put branch: when it
                                ' is unchecked, the tick is cleared and saved as "0".
                                If chk_tick.Checked = False Then
                                    .SetCellCheck(rcnt, grdcol.TICK, CheckEnum.Unchecked)
                                    UpdateDTLEDGER(CInt(.GetDataDisplay(rcnt, grdcol.GARRETRA_TRAND_ID)), .Cols.Item(grdcol.TICK).Name, "0")
                                End If
                                UpdateEntryStatus(rcnt)
                                .Item(rcnt, grdcol.CL_DATE) = ""
                            End If
                        End If
                        pbar_cl_dt.Value += 1
                        Application.DoEvents()
                    Next
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "Put Clearing")
        Finally
            ' Whether the loop finished or failed, the buttons are re-enabled, the panel closes
            ' and the progress bar resets.
            btn_cdt_ok.Enabled = True
            btn_cdt_close.Enabled = True
            ShowClearingOption(False)
            pbar_cl_dt.Value = 0
        End Try
    End Sub
    Private Sub rb_cdt_fix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_cdt_fix.CheckedChanged
        If rb_cdt_fix.Checked = True Then
            txt_cdt.Focus()
        End If
    End Sub
    Private Sub btn_put_cldt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_put_cldt.CheckedChanged
        ' The date options panel is usable only when clearing dates are being put, not removed.
        UltraPanel1.Enabled = btn_put_cldt.Checked
    End Sub
    ''' <summary>
    ''' The summary row's EXPCOLAPS cell holds a "first;last" row range. For example, "5;9" shows or
    ''' hides rows 5 through 9. Val turns non-numeric parts into 0.
    ''' </summary>
    Private Sub ExpandCollapseSummery(ByVal mRow As Integer, ByVal Expand As Boolean)
        Dim mString As String()
        Try
            With flx_ledger
                ' Redraw is off so the grid repaints once rather than once per row. The Finally
                ' block turns it back on even after an error.
                .Redraw = False
                mString = .GetDataDisplay(mRow, grdcol.EXPCOLAPS).Split(";"c)
                If Expand = True Then
                    For counter As Integer = Val(mString(0)) To Val(mString(1))
                        .Rows(counter).Visible = True
                    Next
                    ' The expanded or collapsed state is recorded on the TICK column, "-" for
                    ' expanded and "+" for collapsed. It is therefore one value for the whole
                    ' grid, not one per summary row.
                    .Cols.Item(grdcol.TICK).UserData = "-"
                Else
                    For counter As Integer = Val(mString(0)) To Val(mString(1))
                        .Rows(counter).Visible = False
                    Next
                    .Cols.Item(grdcol.TICK).UserData = "+"
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ExpandCollapseSummery")
        Finally
            flx_ledger.Redraw = True
            mString = Nothing
        End Try
    End Sub

    Private Sub btn_col_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_col_ok.Click
        ' Three saves run in sequence (property grid, master, child), and each runs only if the
        ' previous one returned True. The panel closes and settings are reapplied only when all
        ' three succeed; otherwise it stays open.
        If _SETTINGS.SavePropertySettings(FLX_PRO, _REP_NAME, False, False) = True Then
            _SETTINGS.GetReportID = _REP_ID
            _SETTINGS.GetReportFormatID = _REP_FRM_ID
            _SETTINGS.GetReportName = _REP_NAME
            If _SETTINGS.SaveSettingMaser(False, "", "", "", "", False, "") = True Then
                If _SETTINGS.SaveSettingChild = True Then
                    ' The ids and name are read back from _SETTINGS after saving, and the name is
                    ' trimmed and upper-cased before being kept.
                    _REP_ID = _SETTINGS.GetReportID
                    _REP_FRM_ID = _SETTINGS.GetReportFormatID
                    _REP_NAME = _SETTINGS.GetReportName.Trim.ToUpper
                    ShowHideColumnOpt(False)
                    ApplyColumnSettings()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks DTBLE_LEDGER columns in order and uses each column's position as the flx_tot_ledger
    ''' column index. This relies on the totals grid's columns being in that same order. Columns
    ''' with no saved setting are added through _SETTINGS.AddColumn.
    ''' </summary>
    Private Sub ApplyColumnSettings()
        Dim INDEXCOL As Integer = 0
        Dim TOTALWIDTH As Integer
        Try
            With flx_ledger

                For Each Col As System.Data.DataColumn In DTBLE_LEDGER.Columns
                    If SetColumnSettings(Col.ColumnName, INDEXCOL) = False Then

                        _SETTINGS.AddColumn(Col, _REP_ID, _REP_FRM_ID, _REP_NAME)

                    End If
                    INDEXCOL += 1
                Next
                TOTALWIDTH = 0
                For C As Integer = 0 To flx_ledger.Cols.Count - 1
                    If flx_ledger.Cols(C).Visible = True Then
                        If C = grdcol.ACC_REMARKS Then
                            Continue For
                        End If

                        TOTALWIDTH += flx_ledger.Cols(C).Width
                    End If
                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ApplyColumnSettings")
        End Try
    End Sub

    Private Function SetColumnSettings(pColumn As String, colIndex As Integer) As Boolean
        Dim mRows() As System.Data.DataRow
        SetColumnSettings = False
        Try
            ' CLDT is never given a visibility setting here, and the False result sends it to
            ' AddColumn in the caller.
            If pColumn.ToUpper = "CLDT" Then Exit Function
            ' Single quotes are doubled so a column name containing an apostrophe still forms a
            ' valid DataTable.Select filter. Only the first matching row is used.
            mRows = _SETTINGS.SettingsTable.Select("col_name='" & pColumn.Replace("'", "''") & "'")
            If mRows.Length > 0 Then
                With flx_ledger
                    Select Case mRows(0)("col_name").ToString().ToUpper
                        ' REFERENCE_REMARKS is always shown, whatever its col_visible value.
                        Case "REFERENCE_REMARKS"
                            .Cols.Item(mRows(0)("col_name").ToString).Visible = True
                            flx_tot_ledger.Cols.Item(colIndex).Visible = True
                        Case Else
                            ' Only a col_visible value of 1 shows the column. Any other value,
                            ' including 0 or empty, hides it in both grids.
                            If Val(mRows(0)("col_visible")) = 1 Then
                                .Cols.Item(mRows(0)("col_name").ToString).Visible = True
                                flx_tot_ledger.Cols.Item(colIndex).Visible = True
                            Else
                                .Cols.Item(mRows(0)("col_name").ToString).Visible = False
                                flx_tot_ledger.Cols.Item(colIndex).Visible = False
                            End If
                    End Select
                End With
                SetColumnSettings = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetColumnSettings")
        Finally
            mRows = Nothing
        End Try
    End Function

    Private Sub ttsm_shcol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttsm_shcol.Click
        ' The check stops a second click from re-centring the panel and moving focus while it is
        ' already open.
        If gp_columns.Visible = False Then
            ShowHideColumnOpt(True)
        End If
    End Sub

End Class
