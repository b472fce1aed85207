' Manages the property-template panel of the checklist form, where FLX_PRO lists the report's
' columns one row each, and links it to the report grid flx. Cell edit rules, expression rows and
' the formula editor all work on FLX_PRO rows. A positive col_exp_index marks a row as an
' expression: only those rows can be removed or given a formula. The formula editor stores the
' target row in lst_fmla_flds.Tag when it opens, then checks the typed text and writes both
' formula forms back to that row. Saving sends the grid and header choices through _SETTINGS in
' three dependent steps, and column drags and resizes on flx are also stored there.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Services
Imports GARRETRA.Common
Imports GARRETRA.Reports.Interface
Imports System.Dynamic
Partial Public Class chcklistform
    Inherits DevExpress.XtraEditors.XtraForm

#Region "PROPERTY TEMPLATE TAB EVENTS"

    ' ######################################################################################################################
    '  PROPERTY TEMPLATE TAB ACTION EVENTS 
    ' ######################################################################################################################
    Private Sub FLX_PRO_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_PRO.BeforeEdit
        ' Any exception here is swallowed without a message, so whatever e.Cancel holds at that
        ' point stands.
        Try
            ' The named column lookups below run only once the grid has columns.
            If FLX_PRO.Cols.Count > 0 Then
                If e.Col = FLX_PRO.Cols("col_repeat").Index Then
                    e.Cancel = False
                ElseIf e.Col = FLX_PRO.Cols("col_summ").Index Then
                    ' Only the first three letters of the data type are compared, upper-cased, so
                    ' "Double" gives "DOU" and "Integer" gives "INT"; a summary can be chosen only
                    ' for those two types.
                    Dim mDType = Mid(FLX_PRO.GetDataDisplay(e.Row, FLX_PRO.Cols("col_dtype").Index).ToUpper, 1, 3)
                    If mDType = "DOU" Or mDType = "INT" Then
                    Else
                        e.Cancel = True
                    End If
                ElseIf e.Col = FLX_PRO.Cols("col_formula").Index Then
                    ' Val gives 0 for an empty or non-numeric index, so the formula cell is locked
                    ' on every row that is not an expression.
                    e.Cancel = If(Val(FLX_PRO.GetDataDisplay(e.Row, "col_exp_index")) = 0, True, False)
                Else
                    ' Apart from the cases above, only visibility, width and caption can be
                    ' edited; every other column is read-only.
                    If e.Col = FLX_PRO.Cols("col_visible").Index Or e.Col = FLX_PRO.Cols("col_width").Index Or
                e.Col = FLX_PRO.Cols("col_caption").Index Then
                        e.Cancel = False
                    Else
                        e.Cancel = True
                    End If
                End If

            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when some other data row has the same caption, ignoring case and surrounding
    ''' spaces, so " Amount" and "AMOUNT" count as duplicates. Row 0 is the header and is skipped,
    ''' and the row being checked is never compared with itself.
    ''' </summary>
    Function CheckCaption(ByVal mRow As Integer) As Boolean
        Dim mRes As Boolean = False
        Dim mCapt As String = ""
        Try
            With FLX_PRO
                mCapt = .GetDataDisplay(mRow, "col_caption").ToUpper.Trim
                For mX = 1 To .Rows.Count - 1
                    If mX <> mRow Then
                        If .GetDataDisplay(mX, "col_caption").ToUpper.Trim = mCapt Then
                            mRes = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            mRes = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [CheckCaption]",
                                  MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' An error shows a warning and yields False, which reads as no duplicate.
        Return mRes
    End Function
    ''' <summary>
    ''' Each positive index overwrites the last one, so the result is one more than the index on the
    ''' lowest such row, not the largest. Rows with indexes 1, 3, 2 in that order give 2 + 1 = 3.
    ''' With no expression rows it returns 1, and on an error it returns 0.
    ''' </summary>
    Function GetLastExpressionIndex() As Integer
        Dim mRes As Integer = 0
        Try
            With FLX_PRO
                For mX = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(mX, "col_exp_index")) > 0 Then mRes = Val(.GetDataDisplay(mX, "col_exp_index"))
                Next
            End With
            mRes += 1
        Catch ex As Exception
            mRes = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [CheckCaption]",
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return mRes
    End Function
    ''' <summary>
    ''' Appends a new expression row to FLX_PRO with default settings and puts the cursor on its
    ''' caption so it can be renamed straight away.
    ''' </summary>
    Private Sub btn_expre_Click(sender As Object, e As EventArgs) Handles btn_expre.Click
        Dim mRow As Integer = 0
        Dim lastInd As Integer = 0
        Try
            ' The index is taken before the row is added, so the new empty row cannot affect it.
            lastInd = GetLastExpressionIndex()
            With FLX_PRO
                mRow = .Rows.Add.Index
                .Item(mRow, "rep_id") = _REP_ID
                .Item(mRow, "rep_frm_id") = _REP_FRM_ID
                .Item(mRow, "rep_name") = _REP_NAME
                ' The index is padded to two digits, so index 3 gives "XPRE03". The caption starts
                ' out the same as the name.
                .Item(mRow, "col_name") = ("XPRE" + lastInd.ToString("00"))
                .Item(mRow, "col_caption") = ("XPRE" + lastInd.ToString("00"))
                .Item(mRow, "col_visible") = "1"
                .Item(mRow, "col_summ") = "SUM"
                .Item(mRow, "col_dtype") = "Double"
                ' The new row continues the numbering from the row above it.
                .Item(mRow, "col_index") = Val(.GetDataDisplay(mRow - 1, "col_index")) + 1
                .Item(mRow, "col_width") = 110
                .Item(mRow, "col_formula") = ""
                ' Setting a positive expression index is what unlocks the formula cell in
                ' BeforeEdit and lets the remove button act on this row.
                .Item(mRow, "col_exp_index") = lastInd
                .Item(mRow, "col_formula_f") = ""
                .Item(mRow, "col_omit_flag") = "0"

                ' The combo list is set on this cell only. Its leading blank entry allows no
                ' summary.
                .GetCellRange(mRow, .Cols("col_summ").Index, mRow, .Cols("col_summ").Index).StyleNew.ComboList = " |SUM|AVG|COUNT|CONCAT"
                ' A "..." combo list makes the cell show a button, which raises CellButtonClick
                ' and opens the formula editor.
                .GetCellRange(mRow, .Cols("col_formula").Index, mRow, .Cols("col_formula").Index).StyleNew.ComboList = "..."
                .Row = mRow
                .TopRow = mRow
                .Col = .Cols("col_caption").Index
                .Focus()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Add Expression]",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected row only if it is an expression row, after a confirmation whose default
    ''' answer is No.
    ''' </summary>
    Private Sub btn_remexps_Click(sender As Object, e As EventArgs) Handles btn_remexps.Click
        Dim mRow As Integer = 0
        Dim lastInd As Integer = 0
        Try
            With FLX_PRO
                mRow = .Row
                If Val(.GetDataDisplay(mRow, "col_exp_index")) > 0 Then
                    If MessageBox.Show("This expression will be removed from report columns. Are you sure you want to remove?", My.Application.Info.Title + " - Confirm Removal",
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' Later rows are renumbered starting from the removed row's own col_index,
                        ' which closes the gap. Removing index 5 with rows 6 and 7 below it leaves
                        ' them at 5 and 6.
                        lastInd = .GetDataDisplay(.Row, "col_index")
                        If mRow <> .Rows.Count - 1 Then
                            For mX = mRow + 1 To .Rows.Count - 1
                                .Item(mX, "col_index") = lastInd
                                lastInd += 1
                            Next
                        End If
                        ' The row is removed only after renumbering, because the loop above
                        ' depends on its position and index.
                        .RemoveItem(mRow)
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Remove Expression]",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Runs three saves in order, property rows, then master, then child, and each one runs only if
    ''' the one before it returned True.
    ''' </summary>
    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        If _SETTINGS.SavePropertySettings(FLX_PRO, txt_name.Text, chk_saveas.Checked, True) Then
            ' The form's current IDs and the trimmed, upper-cased name are handed to _SETTINGS
            ' before the master save.
            _SETTINGS.GetReportID = _REP_ID
            _SETTINGS.GetReportFormatID = _REP_FRM_ID
            _SETTINGS.GetReportName = txt_name.Text.Trim.ToUpper
            'Save master settings
            If _SETTINGS.SaveSettingMaser(chk_saveas.Checked, txt_menu.EditValue, cmb_account.Text, cmb_gp1.Text, cmb_gp2.Text, chk_colmnsumm.Checked, cmb_records.EditValue.ToString) Then
                ' After a full save the IDs and name are read back from _SETTINGS, so the form
                ' follows the template just saved, which may be a new one under save-as. The panel
                ' then closes, the template list is reloaded and the report is shown again.
                If _SETTINGS.SaveSettingChild Then
                    _REP_ID = _SETTINGS.GetReportID
                    _REP_FRM_ID = _SETTINGS.GetReportFormatID
                    _REP_NAME = _SETTINGS.GetReportName.Trim.ToUpper

                    dp_property.HideSliding()
                    GetTemplates()
                    AddTemplates()
                    btn_show.PerformClick()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Switches between grid editing and the formula editor. While the editor is open, the grid,
    ''' its group and the add, remove and save buttons are disabled so the target row cannot change
    ''' under it.
    ''' </summary>
    Private Sub ShowFormulaEdit(ByVal mShow As Boolean, Optional pField As String = "",
        Optional ByVal pFormula As String = "")
        Try
            GroupControl1.Enabled = Not mShow
            FLX_PRO.Enabled = Not mShow
            btn_remexps.Enabled = Not mShow
            btn_expre.Enabled = Not mShow
            btn_save.Enabled = Not mShow
            If mShow Then
                ' The field list is built first, because building it also records the row being
                ' edited.
                AddFieldListToFormula()
                txt_fmla_edit.Text = pFormula
                LayoutControlGroup5.Expanded = True
                lst_fmla_flds.Focus()
            Else
                LayoutControlGroup5.Expanded = False
                ' On close, focus goes to the report grid flx, not FLX_PRO.
                flx.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [ShowFormulaEdit]",
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Raised by the "..." button on an expression row's formula cell; opens the editor with that
    ''' row's current formula.
    ''' </summary>
    Private Sub FLX_PRO_CellButtonClick(sender As Object, e As RowColEventArgs) Handles FLX_PRO.CellButtonClick
        ShowFormulaEdit(True, FLX_PRO.GetDataDisplay(e.Row, "col_name"), FLX_PRO.GetDataDisplay(e.Row, "col_formula"))
    End Sub
    Private Sub btn_fmla_cancel_Click(sender As Object, e As EventArgs) Handles btn_fmla_cancel.Click
        ShowFormulaEdit(False, "", "")
    End Sub
    ''' <summary>
    ''' Fills the editor's field list with the names of the other visible rows whose type starts
    ''' with DOU, INT or STR. The row being edited is left out, so a formula cannot refer to its own
    ''' column.
    ''' </summary>
    Private Sub AddFieldListToFormula()
        Try
            With FLX_PRO
                ' btn_fmla_save later writes the formula back to the row stored here.
                lst_fmla_flds.Tag = .Row
                lst_fmla_flds.BeginUpdate()
                lst_fmla_flds.Items.Clear()
                For mX = 1 To .Rows.Count - 1
                    If mX <> .Row Then
                        If CType(.Rows(mX), Row).Visible Then
                            Dim mDType = Mid(.GetDataDisplay(mX, "col_dtype"), 1, 3).ToUpper
                            If mDType = "DOU" Or mDType = "INT" Or mDType = "STR" Then
                                lst_fmla_flds.Items.Add(.GetDataDisplay(mX, "col_name"))
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [AddFieldListToFormula]",
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The Finally block always closes BeginUpdate, even after an error, then sorts the
            ' names and selects the first one.
            lst_fmla_flds.EndUpdate()
            lst_fmla_flds.SortOrder = SortOrder.Ascending
            lst_fmla_flds.SelectedIndex = 0
        End Try

    End Sub
    Private Sub flx_AfterDragColumn(sender As Object, e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles flx.AfterDragColumn
        ' Sends the dropped column's new position to the settings so the layout is kept.
        _SETTINGS.UpdateSettingColumnPosition(e.Position, flx)
    End Sub
    Private Sub flx_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterResizeColumn
        ' Widths are stored by column name, so they stay attached to the right column after a
        ' drag.
        _SETTINGS.UpdateSettingColumnWidth(flx.Cols(e.Col).Name, flx.Cols(e.Col).Width)
    End Sub
    Private Sub btn_print_Click(sender As Object, e As EventArgs) Handles btn_print.Click
        ' Prints flx with a preview dialog and scales the grid to fit the page width.
        flx.PrintGrid("CHKLST", C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ClipToPageWidth Or
                            C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth)
    End Sub
    Private Sub lst_fmla_flds_DoubleClick(sender As Object, e As EventArgs) Handles lst_fmla_flds.DoubleClick
        AddFieldToFormulaEditor(lst_fmla_flds.SelectedItem)
    End Sub
    ''' <summary>
    ''' Wraps the field name in square brackets and always appends it at the end of the editor text,
    ''' not at the caret. VerifyExpression strips the brackets again before checking the name.
    ''' </summary>
    Private Sub AddFieldToFormulaEditor(ByVal pItem As String)
        Try
            pItem = "[" + pItem + "]"
            txt_fmla_edit.Text = txt_fmla_edit.Text + pItem
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [AddFieldToFormulaEditor]",
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    Private Sub btn_fmla_save_Click(sender As Object, e As EventArgs) Handles btn_fmla_save.Click
        Dim pExpTN As String = ""
        Dim pExpTF As String = ""

        ' A rejected expression returns False, so the row's stored formula is kept; an empty
        ' editor clears it. The editor closes either way.
        If VerifyFormula(pExpTN, pExpTF) Then
            ' The plain formula and its semicolon-separated form are both stored upper-cased on
            ' the row saved in the list's Tag.
            FLX_PRO.Item(CInt(lst_fmla_flds.Tag), "col_formula") = pExpTN.Trim.ToUpper.Trim
            FLX_PRO.Item(CInt(lst_fmla_flds.Tag), "col_formula_f") = pExpTF.ToUpper.Trim
        End If
        ShowFormulaEdit(False, "", "")
    End Sub
    ''' <summary>
    ''' Splits the editor text into operands and the operators + - / *, then hands both to
    ''' VerifyExpression to check and rebuild. For example, "[A]+[B]*2" gives operands "[A]", "[B]",
    ''' "2" and operators "+", "*".
    ''' </summary>
    Private Function VerifyFormula(ByRef pExpNormal As String, ByRef pExpformatted As String) As Boolean
        Dim mRes As Boolean = False
        Dim mExp As String = txt_fmla_edit.Text
        Dim mLen As Integer = 0
        Dim mX As Integer = 0
        Dim mIx As Integer = 0
        Dim mField As String = ""
        Dim mAryFld() As String = Nothing
        Dim mAryOpr() As String = Nothing
        Try
            mLen = mExp.Length
            For mX = 1 To mLen
                ' Any other character, a space included, is added to the current operand, and the
                ' array slot at mIx is overwritten with the growing text.
                If Mid(mExp, mX, 1).Trim <> "+" And Mid(mExp, mX, 1).Trim <> "-" And Mid(mExp, mX, 1).Trim <> "/" And Mid(mExp, mX, 1).Trim <> "*" Then
                    mField += Mid(mExp, mX, 1)
                    ReDim Preserve mAryFld(mIx)
                    mAryFld(mIx) = mField
                Else
                    ' A leading operator shows a message and leaves both arrays empty.
                    ' VerifyExpression then returns False, so the whole check fails.
                    If mX = 1 Then
                        MessageBox.Show("Expression not valid.",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    Else
                        ' An operator takes the same slot number as the operand before it, so
                        ' operator i follows operand i.
                        ReDim Preserve mAryOpr(mIx)
                        mAryOpr(mIx) = Mid(mExp, mX, 1)
                        mIx += 1
                        mField = ""
                    End If
                End If
            Next

            ' Both outputs are cleared on failure, so no partly built text from VerifyExpression
            ' is kept.
            If Not VerifyExpression(mAryFld, mAryOpr, pExpNormal, pExpformatted) Then
                pExpNormal = "" : pExpformatted = ""
                If mExp.Trim.Length > 0 Then Return False
            Else

            End If
            ' True here means the expression was accepted, or the editor was empty (both outputs
            ' emptied), and no exception occurred; a rejected expression returns False.
            mRes = True
        Catch ex As Exception
            mRes = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [VerifyFormula]",
                                   MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            mAryFld = Nothing
            mAryOpr = Nothing
        End Try
        Return mRes
    End Function
    ''' <summary>
    ''' Runs three checks in order: a token list must exist, every operand must be a number or a
    ''' listed field, and the text must not end in an operator. Only if all pass does it build the
    ''' plain and formatted outputs.
    ''' </summary>
    Private Function VerifyExpression(ByVal mFieldAry As System.Array, ByVal mMathOperatorAry As System.Array,
                                      ByRef pExpNormal As String, ByRef pExpformatted As String) As Boolean
        Dim mRes As Boolean = False
        Dim pExp As String = ""
        Dim mNo As Integer = 0
        Dim mX As Integer = 0
        Dim mFldname As String = ""
        Try
            ' A missing operand array throws here, which returns False without a message, for
            ' example for an empty editor.
            mNo = mFieldAry.Length
        Catch ex As Exception
            Return False
        End Try
        'verify all fields available or not
        For mX = 0 To mFieldAry.GetUpperBound(0)
            ' Numbers pass as constants. Any other operand must match a listed field name exactly
            ' once its brackets are removed, so stray spaces make it fail.
            If Not IsNumeric(mFieldAry(mX)) Then
                mFldname = mFieldAry(mX).ToString.Replace("[", "").Replace("]", "")
                mRes = lst_fmla_flds.Items.Contains(mFldname)
            Else
                mRes = True
            End If
            If Not mRes Then Exit For
        Next
        If Not mRes Then
            MessageBox.Show("Invalid data field reference.",
               My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' The last raw character of the editor text is checked, so a trailing operator is
            ' rejected.
            Select Case Mid(txt_fmla_edit.Text, txt_fmla_edit.Text.Length, 1)
                Case "+"
                    mRes = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ",
                          My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "-"
                    mRes = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ",
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "/"
                    mRes = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ",
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "*"
                    mRes = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ",
                          My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case Else
                    mRes = True
            End Select
        End If
        If mRes Then
            'verify math function
            Try
                For mX = 0 To mFieldAry.GetUpperBound(0)
                    ' Operand i is followed by operator i. The inner loop runs at most once and
                    ' not at all after the last operator. "[A]+[B]*2" gives "[A]+[B]*2" and
                    ' "[A];+;[B];*;2;". With a single operand there is no operator array, so the
                    ' exception is swallowed after the operand is added, which gives "[A]" and
                    ' "[A];".
                    pExpformatted = pExpformatted & mFieldAry(mX) & ";"
                    pExpNormal &= mFieldAry(mX)
                    For mY As Integer = mX To mMathOperatorAry.GetUpperBound(0)
                        pExpformatted = pExpformatted & mMathOperatorAry(mY) & ";"
                        pExpNormal &= mMathOperatorAry(mY)
                        Exit For
                    Next
                Next
            Catch ex As Exception
            End Try
        End If
        Return mRes
    End Function
    Private Sub txt_name_EditValueChanged(sender As Object, e As EventArgs) Handles txt_name.EditValueChanged
        ' The tag keeps the last name typed outside save-as so that unchecking save-as can restore it.
        If Not chk_saveas.Checked Then txt_name.Tag = txt_name.Text.Trim
        ' Saving needs a name that is not blank.
        btn_save.Enabled = txt_name.Text.Trim.Length > 0
    End Sub
    ''' <summary>
    ''' Turning save-as on clears the name so a new one must be typed. Turning it off puts back the
    ''' name kept in the tag.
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
    ''' Reports whether the ledger table holds any rows. Any exception shows a warning and counts as
    ''' not loaded.
    ''' </summary>
    Private Function GetRepotLoaded() As Boolean
        Dim mRes As Boolean = False
        Try
            mRes = DTBLE_LEDGER.Rows.Count > 0
        Catch ex As Exception
            mRes = False
            MessageBox.Show("[GetRepotLoaded]" + vbNewLine + ex.Message, My.Application.Info.Title + " [VerifyFormula]",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return mRes
    End Function
    Private Sub hideContainerRight_Click(sender As Object, e As EventArgs) Handles hideContainerRight.Click
        ' Clicking the right-hand hide container reloads the property settings.
        LoadProperties()
    End Sub

    ''' <summary>
    ''' For a positive account value under the account, party group, broker or address-bearing
    ''' account types, builds PARTY_ADDRESS from add1, add2 and city joined by spaces. Any other
    ''' type clears it. A value that is not positive leaves it as it was.
    ''' </summary>
    Private Sub txt_account_EditValueChanged(sender As Object, e As EventArgs) Handles txt_account.EditValueChanged
        If txt_account.EditValue > 0 Then
            Select Case cmb_account.Text.ToUpper
                Case "ACCOUNT", "PARTY GROUP", "BROKER", "A/C WITH ADD"
                    With CType(txt_account.GetSelectedDataRow, DataRowView)
                        PARTY_ADDRESS = .Item("add1").ToString.Trim + " " + .Item("add2").ToString.Trim + " " + .Item("city").ToString.Trim

                    End With

                Case Else
                    PARTY_ADDRESS = ""
            End Select
        End If
    End Sub

#End Region
End Class
