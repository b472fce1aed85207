' Gives the checklist form a find bar over the flx grid, plus handlers for deleting the report
' format, the right-click menu and column selection. Each change to the search text rescans one
' visible column chosen in cmb_sech_cols. Matching cells are coloured dark blue and each scanned
' row's UserData is tagged "1" or "0". The Next and Previous buttons walk those tags starting from
' FND_CURRENT_ROW, and their check helpers switch the buttons on or off and set the result label.
' The column list is rebuilt whenever the find panel opens or the selected grid column changes.
Imports GARRETRA.Reports.[interface]
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Data.Filtering
Partial Public Class chcklistform
    Inherits DevExpress.XtraEditors.XtraForm

    Private Structure bgrdcols
        Public srno As Integer
        Public template As Integer
        Public id As Integer
    End Structure
    ''' <summary>
    ''' The form state and _SETTINGS are reset to id 0 and the name "New" only when
    ''' DeleteReportFormat returns True, and before GetTemplates and AddTemplates run, so the
    ''' template lists are rebuilt against the reset values.
    ''' </summary>
    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        If _SETTINGS.DeleteReportFormat(_REP_FRM_ID) Then
            _REP_FRM_ID = 0
            _REP_NAME = "New"

            btn_delete.Enabled = False
            _SETTINGS.GetReportFormatID = 0
            _SETTINGS.GetReportName = "New"
            Call GetTemplates()
            Call AddTemplates()
        End If

    End Sub
    ''' <summary>
    ''' The panel opens only when DTBLE_LEDGER has rows; otherwise a message box is shown instead.
    ''' Hiding the panel returns focus to the grid.
    ''' </summary>
    Private Sub ShowFind(ByVal mShow As Boolean)
        Try
            If mShow Then
                If DTBLE_LEDGER.Rows.Count > 0 Then
                    lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    ' The column list is refilled before the search box gets focus, so a search
                    ' typed at once targets the grid's current column.
                    Call Setcmb_sech_cols()
                    txt_seachtxt.Focus()
                Else
                    MessageBox.Show("There is nothing to find.", My.[Application].Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            Else
                lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                flx.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - ShowFind", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Only visible columns are offered, listed by name. The preselected entry is the grid's
    ''' current column unless GetColumnIndex returns a negative index for its name, in which case
    ''' column 0's name is used.
    ''' </summary>
    Private Sub Setcmb_sech_cols()
        Try
            With flx
                If .Cols.Count > 0 Then
                    cmb_sech_cols.Properties.BeginUpdate()
                    cmb_sech_cols.Properties.Items.Clear()
                    For m = 0 To (.Cols.Count - 1)
                        If .Cols(m).Visible Then
                            cmb_sech_cols.Properties.Items.Add(.Cols(m).Name)
                        End If
                    Next
                    Dim idx As Integer = _SETTINGS.GetColumnIndex(.Cols(.Col).Name, flx)
                    If idx < 0 Then
                        cmb_sech_cols.Text = .Cols(0).Name
                    Else
                        cmb_sech_cols.Text = .Cols(.Col).Name
                    End If


                End If
            End With
            cmb_sech_cols.Properties.EndUpdate()
            If lc_find.Visible Then
                Me.txt_seachtxt.SelectAll()
                txt_seachtxt.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Setcmb_sech_cols", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Matching is a case-insensitive substring test: both texts are upper-cased, so "ab" matches
    ''' "CAB" and "Abc". Row 0 is never scanned. Example: rows 1 to 3 hold "CAB", "x" and "Abc".
    ''' Rows 1 and 3 get "1" and row 2 gets "0". retVal becomes 2, the label reads "2 Matches", the
    ''' cursor moves to row 1, Previous is disabled and Next is enabled.
    ''' </summary>
    Private Sub SearchText()
        Dim retVal As Integer = 0
        Dim moveTo As Integer = 0
        Try
            lbl_fnd_resut.Text = ""
            FND_RESULT_TEXT = ""
            Me.Cursor = Cursors.WaitCursor
            If Me.txt_seachtxt.Text.Trim.Length > 0 Then
                With flx

                    For m As Integer = 1 To .Rows.Count - 1
                        ' Rows with AllowMerging set are skipped. Their colour and UserData tag
                        ' are left exactly as before.
                        If Not .Rows(m).AllowMerging Then
                            If .GetDataDisplay(m, cmb_sech_cols.Text).ToUpper.Contains(txt_seachtxt.Text.ToUpper) Then

                                .GetCellRange(m, .Cols(cmb_sech_cols.Text).Index, m, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.DarkBlue
                                .Rows(m).UserData = "1"
                                ' Only the first match moves the grid cursor. Because moveTo
                                ' starts at 0 and row 0 is never scanned, a value of 0 reliably
                                ' means no match has been found yet.
                                If moveTo = 0 Then
                                    moveTo = m
                                    .Row = moveTo
                                    .Col = .Cols(cmb_sech_cols.Text).Index
                                End If
                                retVal = retVal + 1
                            Else
                                .GetCellRange(m, .Cols(cmb_sech_cols.Text).Index, m, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                                .Rows(m).UserData = "0"
                            End If
                        End If
                    Next

                End With
            Else
                ' Empty or whitespace-only text clears the colour and tag on every row, merged
                ' ones included. retVal stays 0, so the Next and Previous buttons keep whatever
                ' state they had.
                With flx
                    For m As Integer = 1 To .Rows.Count - 1
                        .GetCellRange(m, .Cols(cmb_sech_cols.Text).Index, m, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                        .Rows(m).UserData = "0"
                    Next

                End With
            End If
            ' With no matches, FND_CURRENT_ROW and the button states are left untouched; only the
            ' label, already cleared above, changes.
            If retVal > 0 Then
                lbl_fnd_resut.Text = IIf(retVal > 1, retVal.ToString & " Matches", retVal.ToString & " Match")
                FND_RESULT_TEXT = lbl_fnd_resut.Text
                ' This stored row is the starting point that the Next and Previous handlers pass,
                ' by reference, to MoveNext and MovePrevious.
                FND_CURRENT_ROW = flx.Row
                If retVal = 1 Then
                    btn_prev.Enabled = False
                    btn_next.Enabled = False
                Else
                    btn_prev.Enabled = False
                    btn_next.Enabled = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SearchText", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Cursor = Cursors.Default

        End Try
    End Sub
    Private Sub btn_next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_next.Click
        Call MoveNext(FND_CURRENT_ROW)

    End Sub
    ''' <summary>
    ''' Because the parameter is ByRef, moving to a row also updates FND_CURRENT_ROW. If no later
    ''' row is tagged, the position stays unchanged and CheckNextMove then disables Next.
    ''' </summary>
    Private Sub MoveNext(ByRef mCurrentRow As Integer)
        Try
            With flx
                For m As Integer = mCurrentRow + 1 To .Rows.Count - 1
                    If .Rows(m).UserData = "1" Then
                        mCurrentRow = m
                        .Row = m
                        .Col = .Cols(cmb_sech_cols.Text).Index
                        Me.btn_prev.Enabled = True
                        Exit For
                    End If
                Next
                Call CheckNextMove(mCurrentRow)
            End With
        Catch ex As Exception
            MessageBox.Show("Could not move more.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True if any row after startrow is tagged "1". When startrow is the last row, no scan
    ''' runs and the result is False. On True, focus moves to Next; otherwise Next is disabled, an
    ''' end message is shown and the search box is selected.
    ''' </summary>
    Private Function CheckNextMove(ByVal startrow As Integer) As Boolean
        Dim retval As Boolean = False
        Try
            With flx
                If startrow = .Rows.Count - 1 Then
                Else
                    For m As Integer = startrow + 1 To .Rows.Count - 1

                        If .Rows(m).UserData = "1" Then
                            retval = True
                            lbl_fnd_resut.Text = FND_RESULT_TEXT
                            Exit For
                        End If
                    Next
                End If

            End With
            If retval Then

                Me.btn_next.Enabled = True
                Me.btn_next.Focus()
            Else
                Me.btn_next.Enabled = False
                lbl_fnd_resut.Text = "Pressed the end of the reort"
                txt_seachtxt.[Select]()
            End If
        Catch ex As Exception
        End Try
        Return retval

    End Function
    Private Sub btn_prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_prev.Click
        Call MovePrevious(FND_CURRENT_ROW)

    End Sub
    ''' <summary>
    ''' Mirrors MoveNext, scanning upward to row 1. Any successful move re-enables Next and restores
    ''' the match-count text in the label.
    ''' </summary>
    Private Sub MovePrevious(ByRef mCurrentRow As Integer)
        Try
            With flx
                For m As Integer = mCurrentRow - 1 To 1 Step -1

                    If .Rows(m).UserData = "1" Then
                        mCurrentRow = m
                        .Row = m
                        .Col = .Cols(cmb_sech_cols.Text).Index
                        Me.btn_next.Enabled = True
                        lbl_fnd_resut.Text = FND_RESULT_TEXT
                        Exit For
                    End If
                Next
                Call CheckPreviousMove(mCurrentRow)
            End With
        Catch ex As Exception
            MessageBox.Show("Could not move more.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Row 1 is the lowest searchable row, so a startrow of 1 yields False without a scan. On
    ''' False, Previous is disabled and focus returns to the search box.
    ''' </summary>
    Private Function CheckPreviousMove(ByVal startrow As Integer) As Boolean
        Dim retval As Boolean = False
        Try
            With flx

                If startrow = 1 Then

                Else
                    For m As Integer = startrow - 1 To 1 Step -1
                        If .Rows(m).UserData = "1" Then
                            retval = True
                            Exit For
                        End If
                    Next
                End If

            End With
            If retval Then
                Me.btn_prev.Enabled = True
                Me.btn_prev.Focus()
            Else
                Me.btn_prev.Enabled = False
                lbl_fnd_resut.Text = "Pressed the start of the reort"
                txt_seachtxt.[Select]()
            End If
        Catch ex As Exception

        End Try

        Return retval

    End Function
    Private Sub txt_seachtxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_seachtxt.KeyPress
        ' Escape hides the panel the same way ShowFind(False) does.
        If Asc(e.KeyChar) = Keys.Escape Then
            lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            flx.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Every edit reruns the full scan, so colours, tags and the match count always reflect the
    ''' current text.
    ''' </summary>
    Private Sub txt_seachtxt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_seachtxt.TextChanged
        Call SearchText()
    End Sub

    Private Sub flx_MouseUp(sender As Object, e As MouseEventArgs) Handles flx.MouseUp
        ' Only a right-click with rows in DTBLE_DATA builds the menu. It is built from the current
        ' cell's display text, its column's name and the editable checkbox.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            If DTBLE_DATA.Rows.Count > 0 Then
                _SETTINGS.AddDynamicContextMenus(cmstrip, flx.GetDataDisplay(flx.Row, flx.Col), flx.Cols(flx.Col).Name, chk_editable.Checked)

            End If
        End If
    End Sub

    Private Sub flx_AfterSelChange(sender As Object, e As RangeEventArgs) Handles flx.AfterSelChange
        Try
            ' A change of column refreshes the find combo so searches follow the selected column.
            ' Within the same column, the selection calculation for that column is written to
            ' lbl_sig. Errors in either step are ignored.
            If e.NewRange.c1 <> e.OldRange.c1 Then
                Call Setcmb_sech_cols()
            End If
            If e.NewRange.c1 = e.OldRange.c1 Then
                _SETTINGS.GetColSelCalculations(flx.Cols.Item(e.NewRange.c1).Name, lbl_sig)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btn_proper_Click(sender As Object, e As EventArgs) Handles btn_proper.Click
        Call LoadProperties()
    End Sub
End Class
