' Supports the item ledger report form with formula checking, save and save-as naming, looking up
' a party address, deleting a saved report format, and a find panel over the grid flx. The find
' flow runs as follows: ShowFind opens the panel and Setcmb_sech_cols fills the column list. Each
' edit of the search text runs SearchText, which marks matching rows by setting their UserData to
' "1". The Next and Previous buttons walk those marks from FND_CURRENT_ROW, and CheckNextMove or
' CheckPreviousMove then sets the buttons and the result label.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Reports.Interface


Partial Public Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm

    Private Structure bgrdcols
        Dim srno As Integer
        Dim template As Integer
        Dim id As Integer
    End Structure

    ''' <summary>
    ''' Checks that every non-numeric entry of mFieldAry, with its square brackets stripped, appears
    ''' in lst_fmla_flds, then rejects formula text that ends in +, -, / or *. On success it appends
    ''' fields and operators alternately to the ByRef strings, so they must start empty to hold only
    ''' this expression. For example, fields [A],[B] and operator + give pExpNormal "[A]+[B]" and
    ''' pExpformatted "[A];+;[B];".
    ''' </summary>
    Private Function VerifyExpression(ByVal mFieldAry As Array, ByVal mMathOperatorAry As Array, ByRef pExpNormal As String, ByRef pExpformatted As String) As Boolean
        Dim mValid As Boolean = False
        Dim mstr As String = ""
        Dim totalfields As Integer = 0
        Dim field As String = ""
        Try
            ' Reading Length throws when the array is Nothing, which returns False with no
            ' message. An empty array skips the loop below, leaves mValid False and shows the
            ' invalid-reference message.
            totalfields = mFieldAry.Length
        Catch ex As Exception
            VerifyExpression = False
            Exit Function
        End Try
        ' fields ...
        For iCnt As Integer = 0 To mFieldAry.GetUpperBound(0)
            ' Numeric entries are constants and pass without a lookup. The first unknown field
            ' stops the scan.
            If Not IsNumeric(mFieldAry(iCnt)) Then
                field = mFieldAry(iCnt).ToString().Replace("[", "").Replace("]", "")
                mValid = lst_fmla_flds.Items.Contains(field)
            Else
                mValid = True
            End If
            If Not mValid Then Exit For
        Next
        If Not mValid Then
            MessageBox.Show("Invalid data field reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            'check for last expression value ..
            mstr = Mid(txt_fmla_edit.Text, txt_fmla_edit.Text.Length, 1)
            ' mstr is the last character of the formula text. A trailing operator means an operand
            ' is missing.
            Select Case mstr
                Case "+"
                    mValid = False
                    MessageBox.Show("Expression '" & txt_fmla_edit.Text() & "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "-"
                    mValid = False
                    MessageBox.Show("Expression '" & txt_fmla_edit.Text() & "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "/"
                    mValid = False
                    MessageBox.Show("Expression '" & txt_fmla_edit.Text() & "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "*"
                    mValid = False
                    MessageBox.Show("Expression '" & txt_fmla_edit.Text() & "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case Else
                    mValid = True
            End Select
        End If
        If mValid Then
            ' if the expression validation passed, then ...
            Try
                ' Operator i follows field i. The inner loop runs at most once because of Exit
                ' For, and it adds nothing once iCnt passes the operators' upper bound.
                For iCnt As Integer = 0 To mFieldAry.GetUpperBound(0)
                    pExpformatted = pExpformatted & mFieldAry(iCnt) & ";"
                    pExpNormal &= mFieldAry(iCnt)
                    '------------------------------------------------------------------------------
                    For iCnt2 As Integer = iCnt To mMathOperatorAry.GetUpperBound(0)
                        pExpformatted = pExpformatted & mMathOperatorAry(iCnt2) & ";"
                        pExpNormal &= mMathOperatorAry(iCnt2)
                        Exit For
                    Next
                Next
            Catch ex As Exception

            End Try
        End If
        VerifyExpression = mValid
    End Function

    ''' <summary>
    ''' Tag remembers the last name typed outside save-as mode, so unchecking save-as can restore
    ''' it. Save is enabled only for a non-blank name.
    ''' </summary>
    Private Sub txt_name_EditValueChanged(sender As Object, e As EventArgs) Handles txt_name.EditValueChanged
        If Not chk_saveas.Checked Then txt_name.Tag = txt_name.Text.Trim()
        btn_save.Enabled = (txt_name.Text.Trim().Length > 0)
    End Sub

    ''' <summary>
    ''' Checking save-as clears the name so a new one can be typed. Unchecking puts back the name
    ''' held in Tag.
    ''' </summary>
    Private Sub chk_saveas_CheckedChanged(sender As Object, e As EventArgs) Handles chk_saveas.CheckedChanged
        If chk_saveas.Checked Then
            txt_name.Text = ""
            txt_name.Focus()
        Else
            txt_name.Text = CStr(txt_name.Tag)
        End If
    End Sub

    ''' <summary>
    ''' The report counts as loaded when DTBLE_LEDGER has rows. If reading the count throws, the
    ''' result is False and a warning is shown.
    ''' </summary>
    Private Function GetRepotLoaded() As Boolean
        Dim repotloaded As Boolean = False
        Try
            repotloaded = (DTBLE_LEDGER.Rows.Count > 0)
        Catch ex As Exception
            repotloaded = False
            MessageBox.Show("[GetRepotLoaded]" & vbNewLine & ex.Message, My.Application.Info.Title & " [VerifyFormula]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return repotloaded
    End Function

    Private Sub hideContainerRight_Click(sender As Object, e As EventArgs) Handles hideContainerRight.Click
        LoadProperties()
    End Sub

    ''' <summary>
    ''' For the four listed account types, PARTY_ADDRESS is built from add1, add2 and city of the
    ''' selected lookup row, each trimmed and joined by single spaces, so a blank add2 leaves two
    ''' spaces. Other types clear it. Numeric values above zero and non-empty text values take the
    ''' same path, while zero, negative or blank values leave PARTY_ADDRESS unchanged.
    ''' </summary>
    Private Sub txt_account_EditValueChanged(sender As Object, e As EventArgs) Handles txt_account.EditValueChanged
        If IsNumeric(txt_account.EditValue) Then
            If txt_account.EditValue > 0 Then
                Select Case cmb_account.Text.ToUpper
                    Case "ACCOUNT", "PARTY GROUP", "BROKER", "A/C WITH ADD"
                        Dim drv As DataRowView = CType(txt_account.GetSelectedDataRow(), DataRowView)
                        PARTY_ADDRESS = drv("add1").ToString().Trim() & " " & drv("add2").ToString().Trim() & " " & drv("city").ToString().Trim()
                        drv = Nothing
                    Case Else
                        PARTY_ADDRESS = ""
                End Select
            End If
        Else
            If Convert.ToString(txt_account.EditValue).Trim().Length > 0 Then
                Select Case cmb_account.Text.ToUpper
                    Case "ACCOUNT", "PARTY GROUP", "BROKER", "A/C WITH ADD"
                        Dim drv As DataRowView = CType(txt_account.GetSelectedDataRow(), DataRowView)
                        PARTY_ADDRESS = drv("add1").ToString().Trim() & " " & drv("add2").ToString().Trim() & " " & drv("city").ToString().Trim()
                        drv = Nothing
                    Case Else
                        PARTY_ADDRESS = ""
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only after a successful delete are the form's and _SETTINGS's id and name reset to 0 and
    ''' "New" and the templates reloaded. A False result changes nothing.
    ''' </summary>
    Private Sub btn_delete_Click(sender As Object, e As EventArgs) Handles btn_delete.Click
        If _SETTINGS.DeleteReportFormat(_REP_FRM_ID) Then
            _REP_FRM_ID = 0
            _REP_NAME = "New"
            btn_delete.Enabled = False
            _SETTINGS.GetReportFormatID = 0
            _SETTINGS.GetReportName = "New"
            GetTemplates()
            AddTemplates()
        End If
    End Sub


    ''' <summary>
    ''' The panel opens only when the ledger has rows. Hiding it returns focus to the grid.
    ''' </summary>
    Private Sub ShowFind(ByVal mShow As Boolean)
        Try
            If mShow Then
                If DTBLE_LEDGER.Rows.Count > 0 Then
                    lc_find.Visibility = LayoutVisibility.Always
                    Setcmb_sech_cols()
                    txt_seachtxt.Focus()
                Else
                    MessageBox.Show("There is nothing to find.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                lc_find.Visibility = LayoutVisibility.Never
                flx.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - ShowFind", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    ''' <summary>
    ''' The combo lists the names of the visible columns only. It selects the current column when
    ''' GetColumnIndex returns a non-negative index, otherwise column 0.
    ''' </summary>
    Private Sub Setcmb_sech_cols()
        Dim COLH_index As Integer
        Try
            With flx
                If .Cols.Count > 0 Then
                    cmb_sech_cols.Properties.BeginUpdate()
                    cmb_sech_cols.Properties.Items.Clear()
                    For iCols As Integer = 0 To .Cols.Count - 1
                        If .Cols(iCols).Visible Then
                            cmb_sech_cols.Properties.Items.Add(.Cols(iCols).Name)
                        End If
                    Next
                    COLH_index = _SETTINGS.GetColumnIndex(.Cols(.Col).Name, flx)
                    If COLH_index < 0 Then
                        cmb_sech_cols.Text = .Cols(0).Name
                    Else
                        cmb_sech_cols.Text = .Cols(.Col).Name
                    End If
                End If
            End With
            cmb_sech_cols.Properties.EndUpdate()
            If lc_find.Visible = True Then
                txt_seachtxt.SelectAll()
                txt_seachtxt.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Setcmb_sech_cols", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Rows are scanned from 1 because row 0 is the header, and rows with AllowMerging are skipped.
    ''' Matching is a case-insensitive substring test on the displayed text of the chosen column. A
    ''' matching cell turns DarkBlue and its row is marked "1", others turn black and are marked
    ''' "0". The first match becomes the current cell. For example, matches at rows 2, 5 and 9 give
    ''' "3 Matches", put the cursor on row 2, disable Previous and enable Next.
    ''' </summary>
    Private Sub SearchText()
        Dim ntotalmatches As Integer = 0
        Dim nfirstmatchrow As Integer = 0
        Try
            lbl_fnd_resut.Text = ""
            ' FND_RESULT_TEXT keeps the count text so navigation can restore it after showing an
            ' end or start message.
            FND_RESULT_TEXT = ""
            Me.Cursor = Cursors.WaitCursor
            If txt_seachtxt.Text.Trim().Length > 0 Then
                With flx
                    For iRows As Integer = 1 To .Rows.Count - 1
                        If Not .Rows(iRows).AllowMerging Then
                            If .GetDataDisplay(iRows, cmb_sech_cols.Text).ToUpper.Contains(txt_seachtxt.Text.ToUpper()) Then
                                .GetCellRange(iRows, .Cols(cmb_sech_cols.Text).Index, iRows, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.DarkBlue
                                .Rows(iRows).UserData = "1"
                                If nfirstmatchrow = 0 Then
                                    nfirstmatchrow = iRows : .Row = nfirstmatchrow : .Col = .Cols(cmb_sech_cols.Text).Index
                                End If
                                ntotalmatches += 1
                            Else
                                .GetCellRange(iRows, .Cols(cmb_sech_cols.Text).Index, iRows, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                                .Rows(iRows).UserData = "0"
                            End If
                        End If
                    Next
                End With
            Else
                With flx
                    ' Empty search text resets every row, merged ones included, so no marks remain
                    ' for navigation.
                    For iRows As Integer = 1 To .Rows.Count - 1
                        .GetCellRange(iRows, .Cols(cmb_sech_cols.Text).Index, iRows, .Cols(cmb_sech_cols.Text).Index).StyleNew.ForeColor = Color.Black
                        .Rows(iRows).UserData = "0"
                    Next
                End With
            End If
            If ntotalmatches > 0 Then
                lbl_fnd_resut.Text = IIf(ntotalmatches > 1, ntotalmatches.ToString() & " Matches", ntotalmatches.ToString() & " Match")
                FND_RESULT_TEXT = lbl_fnd_resut.Text
                ' FND_CURRENT_ROW is the anchor passed ByRef to MoveNext and MovePrevious, which
                ' move it as the user steps through the marks.
                FND_CURRENT_ROW = flx.Row
                If ntotalmatches = 1 Then
                    btn_prev.Enabled = False
                    btn_next.Enabled = False
                Else
                    btn_prev.Enabled = False
                    btn_next.Enabled = True
                End If
            End If
        Catch ex As Exception
            btn_prev.Enabled = False : btn_next.Enabled = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SearchText", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_next_Click(sender As Object, e As EventArgs) Handles btn_next.Click
        MoveNext(FND_CURRENT_ROW)
    End Sub

    ''' <summary>
    ''' Searches forward from the row after mCurrentRow for the next row marked "1" and moves the
    ''' cursor there, updating the anchor through ByRef. If no mark is found the cursor stays put,
    ''' and CheckNextMove then disables Next.
    ''' </summary>
    Private Sub MoveNext(ByRef mCurrentRow As Integer)
        Try
            With flx
                For iRows As Integer = mCurrentRow + 1 To .Rows.Count - 1
                    If .Rows(iRows).UserData = "1" Then
                        mCurrentRow = iRows : .Row = iRows : .Col = .Cols(cmb_sech_cols.Text).Index
                        btn_prev.Enabled = True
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
    ''' Returns True when a marked row lies after startrow. Starting on the last row always gives
    ''' False. With marks at 2, 5 and 9, starting from 5 finds 9 and gives True, while starting from
    ''' 9 gives False and shows the end-of-report text.
    ''' </summary>
    Private Function CheckNextMove(ByVal startrow As Integer) As Boolean
        Dim movable As Boolean = False
        Try
            With flx
                If startrow = .Rows.Count - 1 Then
                Else
                    For iRows As Integer = (startrow + 1) To .Rows.Count - 1
                        If .Rows(iRows).UserData = "1" Then
                            movable = True
                            lbl_fnd_resut.Text = FND_RESULT_TEXT
                            Exit For
                        End If
                    Next
                End If
            End With
            If movable Then
                btn_next.Enabled = True
                btn_next.Focus()
            Else
                btn_next.Enabled = False
                lbl_fnd_resut.Text = "Pressed the end of the reort"
                txt_seachtxt.Select()
            End If
        Catch ex As Exception

        End Try
        Return movable
    End Function

    Private Sub btn_prev_Click(sender As Object, e As EventArgs) Handles btn_prev.Click
        MovePrevious(FND_CURRENT_ROW)
    End Sub

    ''' <summary>
    ''' Mirrors MoveNext backwards, stopping at row 1, the first data row.
    ''' </summary>
    Private Sub MovePrevious(ByRef mCurrentRow As Integer)
        Try
            With flx
                For iRows As Integer = mCurrentRow - 1 To 1 Step -1
                    If .Rows(iRows).UserData = "1" Then
                        mCurrentRow = iRows : .Row = iRows : .Col = .Cols(cmb_sech_cols.Text).Index
                        btn_next.Enabled = True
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
    ''' Returns True when a marked row lies before startrow, so starting on row 1 gives False. It
    ''' enables and focuses Previous, or disables it and sends focus back to the search box.
    ''' </summary>
    Private Function CheckPreviousMove(ByVal startrow As Integer) As Boolean
        Dim movable As Boolean = False
        Try
            With flx
                If startrow = 1 Then
                Else
                    For iRows As Integer = (startrow - 1) To 1 Step -1
                        If .Rows(iRows).UserData = "1" Then
                            movable = True
                            Exit For
                        End If
                    Next
                End If
            End With
            If movable Then
                btn_prev.Enabled = True
                btn_prev.Focus()
            Else
                btn_prev.Enabled = False
                lbl_fnd_resut.Text = "Pressed the start of the reort"
                txt_seachtxt.Select()
            End If
        Catch ex As Exception

        End Try
        Return movable
    End Function


    Private Sub txt_seachtxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_seachtxt.KeyPress
        ' Key code 27 is Escape, which closes the panel the same way ShowFind(False) does.
        If Asc(e.KeyChar) = 27 Then
            lc_find.Visibility = LayoutVisibility.Never
            flx.Focus()
        End If
    End Sub

    Private Sub txt_seachtxt_TextChanged(sender As Object, e As EventArgs) Handles txt_seachtxt.TextChanged
        ' The search reruns on every change to the search text, so marks always follow the current
        ' text.
        SearchText()
    End Sub

    Private Sub flx_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles flx.AfterRowColChange
        Try
            ' A change of column refreshes the column list, so the search follows the newly
            ' current column.
            If e.NewRange.c1 <> e.OldRange.c1 Then
                Call Setcmb_sech_cols()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub flx_MouseUp(sender As Object, e As MouseEventArgs) Handles flx.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The right-click menu is built from the current cell's display text, its column name
            ' and the editable flag, only when DTBLE_DATA has rows.
            If DTBLE_DATA.Rows.Count > 0 Then
                _SETTINGS.AddDynamicContextMenus(cmstrip, flx.GetDataDisplay(flx.Row, flx.Col), flx.Cols(flx.Col).Name, chk_editable.Checked)
            End If
        End If
    End Sub

    Private Sub flx_AfterSelChange(sender As Object, e As RangeEventArgs) Handles flx.AfterSelChange
        Try
            If e.NewRange.c1 <> e.OldRange.c1 Then
                Call Setcmb_sech_cols()
            End If

            ' When the selection keeps its starting column, GetColSelCalculations reports on that
            ' column into lbl_sig.
            If e.NewRange.c1 = e.OldRange.c1 Then
                _SETTINGS.GetColSelCalculations(flx.Cols(e.NewRange.c1).Name, lbl_sig)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
