' Runs the report grid's find bar and checks formula expressions for a partial form class. It also
' toggles the report name for save-as, captures the party address and handles a few grid events.
' SearchText scans the grid rows in the chosen column, colours matching cells and tags each row's
' UserData with "1" or "0". MoveNext and MovePrevious walk those tags from the shared
' FND_CURRENT_ROW, and CheckNextMove and CheckPreviousMove then set the next/previous buttons. The
' search-column list is rebuilt from the visible grid columns when the find bar opens and when the
' current column changes. VerifyExpression checks field references against lst_fmla_flds and the
' last character of txt_fmla_edit before joining fields and operators into two strings.
Imports accountLister.DataFieldSelector
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.Repository
Imports GARRETRA.Reports.[interface]
Imports GARRETRA.Common.DBHandler
Imports C1.Win.C1FlexGrid
Partial Public Class itemregierfrm
    Inherits DevExpress.XtraEditors.XtraForm



    Private Structure bgrdcols

        Dim srno As Integer
        Dim template As Integer

        Dim id As Integer

    End Structure


    ''' <summary>
    ''' Returns True only when every non-numeric entry of mFieldAry, with square brackets removed,
    ''' is listed in lst_fmla_flds and the editor text does not end in +, -, / or *. On success it
    ''' appends to pExpNormal and pExpformatted rather than replacing them, so callers should pass
    ''' empty strings. Example: fields {"[qty]","[rate]"} and operators {"*"} give pExpNormal
    ''' "[qty]*[rate]" and pExpformatted "[qty];*;[rate];".
    ''' </summary>
    Private Function VerifyExpression(mFieldAry As Array,
                  mMathOperatorAry As Array,
                  ByRef pExpNormal As String,
                  ByRef pExpformatted As String) As Boolean

        ' Starting at False means an empty field array, where the loop below never runs, is
        ' reported as an invalid data field reference.
        Dim blnTest As Boolean = False

        Dim mOprOrFld As String = ""
        Dim colcnt As Integer = 0
        Dim fieldname As String = ""
        ' Reading Length on a Nothing array throws, so that case returns False without any
        ' message.
        Try
            colcnt = mFieldAry.Length
        Catch ex As Exception
            Return False
        End Try
        Dim i As Integer
        For i = 0 To mFieldAry.GetUpperBound(0)
            ' Numeric entries are taken as constants and pass without a lookup.
            If Not IsNumeric(mFieldAry(i)) Then
                fieldname = mFieldAry(i).ToString.Replace("[", "").Replace("]", "")
                blnTest = lst_fmla_flds.Items.Contains(fieldname)
            Else
                blnTest = True
            End If
            ' Stopping at the first unknown field keeps blnTest False for the message below.
            If Not blnTest Then Exit For
        Next

        If Not blnTest Then
            MessageBox.Show("Invalid data field reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Mid starting at the text length takes only the last character of the formula editor,
            ' so a trailing operator marks an incomplete expression.
            Dim strOpr As String = Mid(txt_fmla_edit.Text, txt_fmla_edit.Text.Length, 1)
            Select Case strOpr
                Case "+"

                    blnTest = False
                    MessageBox.Show(String.Concat("Expression '", txt_fmla_edit.Text, "' not valid "), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo verifyexit
                Case "-"

                    blnTest = False
                    MessageBox.Show(String.Concat("Expression '", txt_fmla_edit.Text, "' not valid "), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo verifyexit
                Case "/"

                    blnTest = False
                    MessageBox.Show(String.Concat("Expression '", txt_fmla_edit.Text, "' not valid "), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo verifyexit
                Case "*"

                    blnTest = False
                    MessageBox.Show(String.Concat("Expression '", txt_fmla_edit.Text, "' not valid "), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo verifyexit
                Case Else

                    blnTest = True
            End Select
' Each operator case jumps here with blnTest False, so the join below is skipped.
verifyexit:
        End If

        If blnTest Then
            Try
                For i = 0 To mFieldAry.GetUpperBound(0)
                    pExpformatted = pExpformatted & mFieldAry(i) & ";"
                    pExpNormal = pExpNormal & mFieldAry(i)
                    ' The Exit For makes this run at most once, adding the operator whose index
                    ' equals the field's. Once i passes the operator array's upper bound, nothing
                    ' is added, so the last field gets no trailing operator.
                    For ix As Integer = i To mMathOperatorAry.GetUpperBound(0)
                        pExpformatted = pExpformatted & mMathOperatorAry(ix) & ";"
                        pExpNormal = pExpNormal & mMathOperatorAry(ix)
                        Exit For
                    Next
                Next
            Catch ex As Exception

            End Try
        End If
        Return blnTest
    End Function

    Private Sub txt_name_EditValueChanged(sender As Object, e As EventArgs) Handles txt_name.EditValueChanged
        ' Tag holds the last trimmed name entered outside save-as, so turning save-as off can put it back.
        If Not chk_saveas.Checked Then txt_name.Tag = txt_name.Text.Trim
        ' Save stays available only while the name holds non-blank text.
        btn_save.Enabled = txt_name.Text.Trim.Length > 0
    End Sub

    ''' <summary>
    ''' When checked, the name is cleared for a new entry, which also disables save through the
    ''' EditValueChanged handler. Tag is not overwritten at that point because save-as is already
    ''' checked.
    ''' </summary>
    Private Sub chk_saveas_CheckedChanged(sender As Object, e As EventArgs) Handles chk_saveas.CheckedChanged
        If chk_saveas.Checked Then
            txt_name.Text = ""
            txt_name.Focus()
        Else
            txt_name.Text = txt_name.Tag
        End If
    End Sub

    ''' <summary>
    ''' True when the ledger table has rows. Any exception while reading the count shows a warning
    ''' and returns False.
    ''' </summary>
    Private Function GetRepotLoaded() As Boolean
        Dim retVal As Boolean = False
        Try
            retVal = DTBLE_LEDGER.Rows.Count > 0
        Catch ex As Exception
            retVal = False
            MessageBox.Show("[GetRepotLoaded]" & vbCrLf & ex.Message, My.Application.Info.Title & " [VerifyFormula]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return retVal
    End Function

    Private Sub hideContainerRight_Click(sender As Object, e As EventArgs) Handles hideContainerRight.Click
        LoadProperties()
    End Sub

    ''' <summary>
    ''' For the four account-style lookup types, builds PARTY_ADDRESS from add1, add2 and city of
    ''' the selected row, and other types clear it. A numeric value of zero or less, or a blank
    ''' value, leaves PARTY_ADDRESS unchanged. Example: add1 "12 Road", add2 "", city "Town" give
    ''' "12 Road  Town", with two spaces because the blank part is kept.
    ''' </summary>
    Private Sub txt_account_EditValueChanged(sender As Object, e As EventArgs) Handles txt_account.EditValueChanged
        If IsNumeric(txt_account.EditValue) Then
            If txt_account.EditValue > 0 Then
                Select Case cmb_account.Text.ToUpper
                    Case "ACCOUNT", "PARTY GROUP", "BROKER", "A/C WITH ADD"
                        Dim drv As DataRowView = Me.txt_account.GetSelectedDataRow
                        PARTY_ADDRESS = drv("add1").ToString.Trim & " " & drv("add2").ToString.Trim & " " & drv("city").ToString.Trim
                        drv = Nothing
                    Case Else
                        PARTY_ADDRESS = ""
                End Select
            End If
        Else
            If txt_account.EditValue IsNot Nothing AndAlso txt_account.EditValue.ToString.Trim.Length > 0 Then
                Select Case cmb_account.Text.ToUpper
                    Case "ACCOUNT", "PARTY GROUP", "BROKER", "A/C WITH ADD"
                        Dim drv As DataRowView = Me.txt_account.GetSelectedDataRow
                        PARTY_ADDRESS = drv("add1").ToString.Trim & " " & drv("add2").ToString.Trim & " " & drv("city").ToString.Trim
                        drv = Nothing
                    Case Else
                        PARTY_ADDRESS = ""
                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' The form's id and name reset, and the templates reload, only when DeleteReportFormat reports
    ''' success. On failure, all state stays as it was.
    ''' </summary>
    Private Sub btn_delete_Click(sender As Object, e As EventArgs) Handles btn_delete.Click
        If _SETTINGS.DeleteReportFormat(_REP_FRM_ID) Then
            _REP_FRM_ID = 0
            _REP_NAME = "New"
            btn_delete.Enabled = False
            ' The reset values are mirrored into _SETTINGS so that the settings object and the
            ' form agree on a new, unsaved format.
            _SETTINGS.GetReportFormatID = 0
            _SETTINGS.GetReportName = "New"
            GetTemplates()
            AddTemplates()

        End If
    End Sub

    ''' <summary>
    ''' The find bar opens only when the ledger has rows, and hiding it returns focus to the grid.
    ''' </summary>
    Private Sub ShowFind(ByVal mShow As Boolean)
        Try
            If mShow Then
                If DTBLE_LEDGER.Rows.Count > 0 Then
                    lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Setcmb_sech_cols()
                    txt_seachtxt.Focus()
                Else
                    MessageBox.Show("There is nothing to find.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                flx.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - ShowFind", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the search-column list from the visible grid columns and selects the current grid
    ''' column. It falls back to column 0 when GetColumnIndex returns a negative index.
    ''' </summary>
    Private Sub Setcmb_sech_cols()
        Try
            With flx
                If .Cols.Count > 0 Then
                    cmb_sech_cols.Properties.BeginUpdate()
                    cmb_sech_cols.Properties.Items.Clear()
                    Dim i As Integer
                    For i = 0 To .Cols.Count - 1
                        If .Cols(i).Visible Then
                            cmb_sech_cols.Properties.Items.Add(.Cols(i).Name)
                        End If
                    Next
                    Dim mColindex As Integer = _SETTINGS.GetColumnIndex(.Cols(.Col).Name, flx)
                    If mColindex < 0 Then
                        cmb_sech_cols.Text = .Cols(0).Name
                    Else
                        cmb_sech_cols.Text = .Cols(.Col).Name
                    End If
                End If
                cmb_sech_cols.Properties.EndUpdate()
                ' When the bar is showing, the existing search text is selected so the next
                ' keystroke replaces it.
                If lc_find.Visible Then
                    txt_seachtxt.SelectAll()
                    txt_seachtxt.Focus()
                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Setcmb_sech_cols", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' Does a case-insensitive substring match on the displayed text of the chosen column, starting
    ''' at row 1. Rows with AllowMerging set are skipped and keep their earlier colour and tag.
    ''' Example: searching "ab" over "Cab", "AB1", "x" finds 2 rows, shows "2 Matches", disables
    ''' previous and enables next.
    ''' </summary>
    Private Sub SearchText()
        Dim mFndCount As Integer = 0
        Dim mFndFirstRow As Integer = 0
        Try
            Try
                lbl_fnd_resut.Text = ""
                FND_RESULT_TEXT = ""
                Me.Cursor = Cursors.WaitCursor
                ' Blank search text resets the colour and tag on every row, merged ones included,
                ' and leaves the result label empty.
                If txt_seachtxt.Text.Trim.Length > 0 Then

                    With flx
                        For i As Integer = 1 To .Rows.Count - 1
                            If Not .Rows(i).AllowMerging Then
                                If .GetDataDisplay(i, cmb_sech_cols.Text).ToUpper.Contains(txt_seachtxt.Text.ToUpper) Then
                                    .GetCellRange(i, .Cols(cmb_sech_cols.Text).Index, i, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.DarkBlue
                                    .Rows(i).UserData = "1"
                                    ' The first match becomes the current cell and the starting
                                    ' point for next/previous.
                                    If mFndFirstRow = 0 Then
                                        mFndFirstRow = i
                                        .Row = mFndFirstRow
                                        .Col = .Cols(cmb_sech_cols.Text).Index
                                    End If
                                    mFndCount += 1
                                Else
                                    .GetCellRange(i, .Cols(cmb_sech_cols.Text).Index, i, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                                    .Rows(i).UserData = "0"
                                End If
                            End If
                        Next
                    End With
                Else
                    With flx
                        For i As Integer = 1 To .Rows.Count - 1
                            .GetCellRange(i, .Cols(cmb_sech_cols.Text).Index, i, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                            .Rows(i).UserData = "0"
                        Next
                    End With
                End If
                ' With no matches, the buttons keep their earlier state and FND_CURRENT_ROW is not
                ' updated.
                If mFndCount > 0 Then
                    lbl_fnd_resut.Text = IIf(mFndCount > 1, String.Concat(mFndCount.ToString, " Matches"), String.Concat(mFndCount.ToString, " Match"))
                    FND_RESULT_TEXT = lbl_fnd_resut.Text
                    ' FND_CURRENT_ROW is the shared cursor that MoveNext and MovePrevious advance
                    ' through their ByRef parameter.
                    FND_CURRENT_ROW = flx.Row
                    If mFndCount = 1 Then
                        btn_prev.Enabled = False
                        btn_next.Enabled = False
                    Else
                        btn_prev.Enabled = False
                        btn_next.Enabled = True
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title & " - SearchText", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub btn_next_Click(sender As Object, e As EventArgs) Handles btn_next.Click
        MoveNext(FND_CURRENT_ROW)
    End Sub
    ''' <summary>
    ''' Scans forward from the row after mCurrentRow for the next row tagged "1" and moves the grid
    ''' there. Through ByRef, the new row is written back into FND_CURRENT_ROW. If none is found,
    ''' the row is unchanged and CheckNextMove disables next.
    ''' </summary>
    Private Sub MoveNext(ByRef mCurrentRow As Integer)
        Try
            With flx
                For i As Integer = mCurrentRow + 1 To .Rows.Count - 1
                    If .Rows(i).UserData = "1" Then
                        mCurrentRow = i
                        .Row = i
                        .Col = .Cols(cmb_sech_cols.Text).Index
                        btn_prev.Enabled = True
                        Exit For
                    End If
                Next
                CheckNextMove(mCurrentRow)
            End With

        Catch ex As Exception
            MessageBox.Show("Could not move more.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' True when a row tagged "1" lies after startrow; at the last row the scan is skipped and the
    ''' result is False. Example: matches at rows 3, 7 and 9 leave next enabled after moving to 7,
    ''' and disable it with the end message after moving to 9.
    ''' </summary>
    Private Function CheckNextMove(ByVal startrow As Integer) As Boolean
        Dim retval As Boolean = False
        Try
            With flx
                If startrow = .Rows.Count - 1 Then

                Else
                    For i As Integer = startrow + 1 To .Rows.Count - 1
                        If .Rows(i).UserData = "1" Then
                            retval = True
                            lbl_fnd_resut.Text = FND_RESULT_TEXT
                            Exit For
                        End If
                    Next
                End If
            End With
            If retval Then
                btn_next.Enabled = True
                btn_next.Focus()
            Else
                btn_next.Enabled = False
                ' Focus goes back to the search box so the user can type a new search.
                lbl_fnd_resut.Text = "Pressed the end of the reort"
                txt_seachtxt.Select()

            End If

        Catch ex As Exception

        End Try

        Return retval
    End Function
    Private Sub btn_prev_Click(sender As Object, e As EventArgs) Handles btn_prev.Click
        MovePrevious(FND_CURRENT_ROW)
    End Sub
    ''' <summary>
    ''' Mirrors MoveNext, scanning backward down to row 1 and restoring the match-count label when a
    ''' row is found.
    ''' </summary>
    Private Sub MovePrevious(ByRef mCurrentRow As Integer)
        Try
            With flx
                For i As Integer = mCurrentRow - 1 To 1 Step -1
                    If .Rows(i).UserData = "1" Then
                        mCurrentRow = i
                        .Row = i
                        .Col = .Cols(cmb_sech_cols.Text).Index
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
    ''' True when a row tagged "1" lies before startrow; at row 1 the result is False. Unlike
    ''' CheckNextMove, it does not restore the label on success.
    ''' </summary>
    Private Function CheckPreviousMove(ByVal startrow As Integer) As Boolean
        Dim retval As Boolean = False
        Try
            With flx
                If startrow = 1 Then

                Else
                    For i As Integer = startrow - 1 To 1 Step -1
                        If .Rows(i).UserData = "1" Then
                            retval = True

                            Exit For
                        End If
                    Next
                End If
            End With
            If retval Then
                btn_prev.Enabled = True
                btn_prev.Focus()
            Else
                btn_prev.Enabled = False
                lbl_fnd_resut.Text = "Pressed the start of the reort"
                txt_seachtxt.Select()
            End If

        Catch ex As Exception

        End Try

        Return retval
    End Function

    Private Sub txt_seachtxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_seachtxt.KeyPress
        ' Escape hides the bar the same way ShowFind(False) does.
        If Asc(e.KeyChar) = Keys.Escape Then
            lc_find.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            flx.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The search reruns on each text change, so tags, colours and the current match reset as the
    ''' user types.
    ''' </summary>
    Private Sub txt_seachtxt_TextChanged(sender As Object, e As EventArgs) Handles txt_seachtxt.TextChanged
        SearchText()
    End Sub

    ''' <summary>
    ''' Only a column change rebuilds the search list, and row-only moves do not.
    ''' </summary>
    Private Sub flx_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles flx.AfterRowColChange
        Try
            If e.NewRange.c1 <> e.OldRange.c1 Then
                Setcmb_sech_cols()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On a right click, when data rows exist, the context menu is built from the current cell's
    ''' text, its column name and the editable flag.
    ''' </summary>
    Private Sub flx_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles flx.MouseUp
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            If DTBLE_DATA.Rows.Count > 0 Then
                _SETTINGS.AddDynamicContextMenus(cmstrip, flx.GetDataDisplay(flx.Row, flx.Col), flx.Cols(flx.Col).Name, chk_editable.Checked)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A change of starting column rebuilds the search list. A selection that stays in the same
    ''' starting column passes that column's name and lbl_sig to GetColSelCalculations.
    ''' </summary>
    Private Sub flx_AfterSelChange(sender As Object, e As RangeEventArgs) Handles flx.AfterSelChange
        Try
            If e.NewRange.c1 <> e.OldRange.c1 Then
                Setcmb_sech_cols()
            End If
            If e.NewRange.c1 = e.OldRange.c1 Then
                _SETTINGS.GetColSelCalculations(flx.Cols(e.NewRange.c1).Name, lbl_sig)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_proper_Click(sender As Object, e As EventArgs) Handles btn_proper.Click
        LoadProperties()
    End Sub

    ''' <summary>
    ''' With column summary on, Enter passes the current column's name to CallReport.
    ''' </summary>
    Private Sub flx_KeyDown(ByVal sender As Object, e As KeyEventArgs) Handles flx.KeyDown
        If chk_colmnsumm.Checked Then
            If e.KeyCode = Keys.Enter Then
                CallReport(flx.Cols(flx.Col).Name)
            End If
        End If
    End Sub


End Class
