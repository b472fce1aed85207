' Runs the property panel of a report form: choosing a saved report format restores its saved
' grouping and summary options, and F3 opens a property grid (FLX_PRO) where each data row
' describes one report column. Edit handlers on that grid decide which cells may change, and users
' can add computed expression columns, build their formulas in a side editor from the other
' columns' names, and remove them while keeping column order contiguous. Saving passes the grid
' and the master options through _SETTINGS in three dependent steps, then reloads templates and
' re-runs the report. The handlers share _REP_ID, _REP_FRM_ID, _REP_NAME and _SETTINGS, and
' lst_fmla_flds.Tag carries the grid row being edited from opening the formula editor until its
' save.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports DevExpress

Partial Public Class itemregierfrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Field"

#End Region

#Region "Functions"
    ''' <summary>
    ''' The clicked link's Tag becomes the format ID and its Caption the report name, while _REP_ID
    ''' is kept. All three are pushed into _SETTINGS before the saved values for the new format are
    ''' loaded.
    ''' </summary>
    Private Sub navbar_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navbar.LinkClicked
        _REP_FRM_ID = DirectCast(e.Link.Item, DevExpress.XtraNavBar.NavElement).Tag
        _REP_NAME = DirectCast(e.Link.Item, DevExpress.XtraNavBar.NavElement).Caption
        _SETTINGS.GetReportID = _REP_ID
        _SETTINGS.GetReportFormatID = _REP_FRM_ID
        _SETTINGS.GetReportName = _REP_NAME
        SetSavedValues()
    End Sub

    ''' <summary>
    ''' Reads five stored items for the current format ID. Note the offset mapping: BOOK fills the
    ''' menu box, GROUP1 the account combo, GROUP2 cmb_gp1 and GROUP3 cmb_gp2. A blank value falls
    ''' back to an empty menu, "ACCOUNT" or "NONE". An exception shows a warning and leaves any
    ''' controls set so far as they are.
    ''' </summary>
    Private Sub SetSavedValues()
        Dim saved_menu As String, saved_account As String, saved_gp1 As String, saved_gp2 As String
        Dim saved_colsumm As Boolean
        Try
            saved_menu = common.GetSavedValues(_REP_FRM_ID, CONN, SAVEDITEMS.BOOK)
            saved_account = common.GetSavedValues(_REP_FRM_ID, CONN, SAVEDITEMS.GROUP1)
            saved_gp1 = common.GetSavedValues(_REP_FRM_ID, CONN, SAVEDITEMS.GROUP2)
            saved_gp2 = common.GetSavedValues(_REP_FRM_ID, CONN, SAVEDITEMS.GROUP3)
            ' The column-summary box is checked only when the stored text is exactly "1"; any
            ' other value, including empty, unchecks it.
            saved_colsumm = IIf(common.GetSavedValues(_REP_FRM_ID, CONN, SAVEDITEMS.SUMMARY) = "1", True, False)

            If saved_menu.Trim.Length > 0 Then
                txt_menu.SetEditValue(saved_menu)
            Else
                txt_menu.SetEditValue("")
            End If
            If saved_account.Trim.Length > 0 Then
                cmb_account.Text = saved_account
            Else
                cmb_account.Text = "ACCOUNT"
            End If
            If saved_gp1.Trim.Length > 0 Then
                cmb_gp1.Text = saved_gp1
            Else
                cmb_gp1.Text = "NONE"
            End If
            If saved_gp2.Trim.Length > 0 Then
                cmb_gp2.Text = saved_gp2
            Else
                cmb_gp2.Text = "NONE"
            End If
            chk_colmnsumm.Checked = saved_colsumm
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetSavedValues", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Shift must be up for every shortcut. F3, F5 and F9 need Ctrl up, and P, PageUp, PageDown and
    ''' F need Ctrl down. Each test is separate, so one key event can match at most one of them.
    ''' </summary>
    Private Sub repselectionform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F3 Then 'show properties
            LoadProperties()
        End If
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F5 Then 'preview
            btn_show.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then 'close
            btn_close.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.P Then 'print
            btn_print.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.PageUp Then 'prev
            btn_prev.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.PageDown Then 'next
            btn_next.PerformClick()
        End If
        ' Ctrl+F toggles the find panel using its current visibility.
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.F Then 'find
            If (lc_find.Visible) Then
                ShowFind(False)
            Else
                ShowFind(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid's columns are laid out before the property data is filled. Delete is enabled only
    ''' when a saved format is selected, meaning a nonzero _REP_FRM_ID.
    ''' </summary>
    Private Sub LoadProperties()
        If GetRepotLoaded() = True Then
            btn_delete.Enabled = IIf(_REP_FRM_ID = 0, False, True)
            _SETTINGS.SetGrdColumns(FLX_PRO)
            _SETTINGS.FillPropertyData(FLX_PRO)
            dp_property.Show()
        Else
            MessageBox.Show("There is no report loaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    ''' <summary>
    ''' A caption that duplicates another row's, ignoring case and surrounding spaces, is reset to
    ''' that row's col_name. A summary starting with "CON" (CONCAT) sets the data type to String,
    ''' and any other summary, blank included, sets Double. For example, "COUNT" gives "COU" and so
    ''' Double.
    ''' </summary>
    Private Sub FLX_PRO_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PRO.AfterEdit

        If e.Col = FLX_PRO.Cols("col_caption").Index Then
            If CheckCaption(e.Row) = True Then
                MessageBox.Show("Column caption already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                FLX_PRO(e.Row, "col_caption") = FLX_PRO.GetDataDisplay(e.Row, "col_name")
            End If
        ElseIf e.Col = FLX_PRO.Cols("col_summ").Index Then
            Select Case Mid(FLX_PRO.GetDataDisplay(e.Row, e.Col), 1, 3).ToUpper
                Case "CON"
                    FLX_PRO(e.Row, "col_dtype") = "String"
                Case Else
                    FLX_PRO(e.Row, "col_dtype") = "Double"
            End Select
        End If

    End Sub

    ''' <summary>
    ''' A negative r1 means no row is selected. The remove-expression button is updated only when
    ''' the selected row changes, and is enabled only for rows with a positive col_exp_index. Errors
    ''' are ignored.
    ''' </summary>
    Private Sub FLX_PRO_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX_PRO.AfterRowColChange
        Try
            If e.NewRange.r1 < 0 Then
                Exit Sub
            End If
            If e.NewRange.r1 <> e.OldRange.r1 Then
                If Val(FLX_PRO.GetDataDisplay(e.NewRange.r1, "col_exp_index")) > 0 Then
                    btn_remexps.Enabled = True
                Else
                    btn_remexps.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Acts as the whitelist of editable cells. col_repeat, col_visible, col_width and col_caption
    ''' are always editable. col_summ is editable only when the type starts with DOU or INT, and
    ''' col_formula only on expression rows. Every other column is cancelled. Once AfterEdit turns a
    ''' CONCAT row to String, this check blocks further summary edits on that row.
    ''' </summary>
    Private Sub FLX_PRO_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PRO.BeforeEdit
        Try
            ' Skips the checks while the grid has no columns, because the Cols lookups by name
            ' need them.
            If FLX_PRO.Cols.Count > 0 Then
                If e.Col = FLX_PRO.Cols("col_repeat").Index Then
                    e.Cancel = False
                ElseIf e.Col = FLX_PRO.Cols("col_summ").Index Then
                    Select Case Mid(FLX_PRO.GetDataDisplay(e.Row, FLX_PRO.Cols("col_dtype").Index).ToUpper, 1, 3)
                        Case "DOU", "INT"
                        Case Else
                            e.Cancel = True
                    End Select
                ElseIf e.Col = FLX_PRO.Cols("col_formula").Index Then
                    e.Cancel = IIf(Val(FLX_PRO.GetDataDisplay(e.Row, "col_exp_index")) = 0, True, False)
                Else
                    If e.Col = FLX_PRO.Cols("col_visible").Index Or e.Col = FLX_PRO.Cols("col_width").Index _
                        Or e.Col = FLX_PRO.Cols("col_caption").Index Then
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
    ''' Scans data rows from 1, skipping mRow, and returns True at the first caption that matches
    ''' after trimming and upper-casing. For example, "Net Pay " matches "NET PAY". With no match
    ''' the function keeps its default False.
    ''' </summary>
    Function CheckCaption(ByVal mRow As Integer) As Boolean
        Dim strcaption As String = ""
        Try
            With FLX_PRO
                strcaption = .GetDataDisplay(mRow, "col_caption").ToUpper.Trim
                For I As Integer = 1 To .Rows.Count - 1
                    If I <> mRow Then
                        If .GetDataDisplay(I, "col_caption").ToUpper.Trim = strcaption Then
                            CheckCaption = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            CheckCaption = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CheckCaption]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Keeps the positive col_exp_index of the lowest such row in the scan, not the largest, then
    ''' adds one. Rows holding 1 then 3 give 4, and no expression rows give 1. An error returns 0.
    ''' </summary>
    Function GetLastExpressionIndex() As Integer
        Dim idx As Integer = 0
        Try
            With FLX_PRO
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, "col_exp_index")) > 0 Then
                        idx = Val(.GetDataDisplay(i, "col_exp_index"))
                    End If
                Next
            End With
            idx += 1
        Catch ex As Exception
            idx = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CheckCaption]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return idx
    End Function

    ''' <summary>
    ''' Appends an expression row after the last row. It is named and captioned "XPRE" plus the
    ''' index padded to two digits, so index 3 gives "XPRE03". It takes the next col_index after the
    ''' row above and defaults to a visible Double column summed with SUM. The selection then moves
    ''' to its caption cell for renaming.
    ''' </summary>
    Private Sub btn_expre_Click(sender As Object, e As EventArgs) Handles btn_expre.Click
        Dim newrow As Integer = 0
        Dim last_expression_index As Integer = 0
        Try
            last_expression_index = GetLastExpressionIndex()
            With FLX_PRO
                newrow = .Rows.Add.Index
                .Item(newrow, "rep_id") = _REP_ID
                .Item(newrow, "rep_frm_id") = _REP_FRM_ID
                .Item(newrow, "rep_name") = _REP_NAME
                .Item(newrow, "col_name") = "XPRE" & last_expression_index.ToString("00")
                .Item(newrow, "col_caption") = "XPRE" & last_expression_index.ToString("00")
                .Item(newrow, "col_visible") = "1"
                .Item(newrow, "col_summ") = "SUM"
                .Item(newrow, "col_dtype") = "Double"
                .Item(newrow, "col_index") = Val(.GetDataDisplay(newrow - 1, "col_index")) + 1
                .Item(newrow, "col_width") = 110
                .Item(newrow, "col_formula") = ""
                .Item(newrow, "col_exp_index") = last_expression_index
                .Item(newrow, "col_formula_f") = ""
                .Item(newrow, "col_omit_flag") = "0"
                ' Per-cell styles give only this row a summary drop-down. Its leading blank entry
                ' allows the summary to be cleared.
                .GetCellRange(newrow, .Cols("col_summ").Index, newrow, .Cols("col_summ").Index).StyleNew.ComboList = " |SUM|AVG|COUNT|CONCAT"
                ' A "..." combo list gives the cell an ellipsis button, which raises
                ' CellButtonClick to open the formula editor.
                .GetCellRange(newrow, .Cols("col_formula").Index, newrow, .Cols("col_formula").Index).StyleNew.ComboList = "..."
                .Row = newrow
                .TopRow = newrow
                .Col = .Cols("col_caption").Index
                .Focus()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Add Expression]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only on expression rows, after a confirmation that defaults to No. Rows below are
    ''' renumbered starting from the removed row's own col_index. For example, removing index 5
    ''' turns the following 6 and 7 into 5 and 6, so the order stays without gaps.
    ''' </summary>
    Private Sub btn_remexps_Click(sender As Object, e As EventArgs) Handles btn_remexps.Click
        Dim r As Integer = 0, lastdid As Integer = 0
        Try
            With FLX_PRO
                r = .Row
                If Val(.GetDataDisplay(r, "col_exp_index")) > 0 Then
                    If MessageBox.Show("This expression will be removed from report columns. Are you sure you want to remove?",
                                             My.Application.Info.Title & " - Confirm Removal", MessageBoxButtons.YesNo,
                                             MessageBoxIcon.Question,
                                             MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                    lastdid = .GetDataDisplay(.Row, "col_index")
                    If Not r = .Rows.Count - 1 Then
                        For i As Integer = r + 1 To .Rows.Count - 1
                            .Item(i, "col_index") = lastdid
                            lastdid += 1
                        Next
                    End If
                    .RemoveItem(r)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Remove Expression]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Each stage runs only if the one before it returned True: grid properties, then master
    ''' options, then child rows. The report name is stored trimmed and upper-cased. After the child
    ''' save, the IDs and name are read back from _SETTINGS so the form follows whatever the save
    ''' left there. The panel then closes, templates reload and the report re-runs.
    ''' </summary>
    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        If _SETTINGS.SavePropertySettings(FLX_PRO, txt_name.Text, chk_saveas.Checked, True) Then
            _SETTINGS.GetReportID = _REP_ID
            _SETTINGS.GetReportFormatID = _REP_FRM_ID
            _SETTINGS.GetReportName = txt_name.Text.Trim.ToUpper
            If _SETTINGS.SaveSettingMaser(chk_saveas.Checked, txt_menu.Text, cmb_account.Text, cmb_gp1.Text,
                                          cmb_gp2.Text, chk_colmnsumm.Checked, "") Then
                If _SETTINGS.SaveSettingChild() Then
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
    ''' While the editor is open, the grid and its buttons are disabled, so the target row recorded
    ''' in lst_fmla_flds.Tag cannot be changed or removed under it. On close, focus returns to the
    ''' report grid.
    ''' </summary>
    Private Sub ShowFormulaEdit(ByVal mShow As Boolean, Optional pField As String = "", Optional pFormula As String = "")
        Try
            GroupControl1.Enabled = Not mShow
            FLX_PRO.Enabled = Not mShow
            btn_remexps.Enabled = Not mShow
            btn_expre.Enabled = Not mShow
            btn_save.Enabled = Not mShow
            If mShow = True Then
                ' Must run before the editor opens, because it records the current grid row in
                ' lst_fmla_flds.Tag for the later save.
                AddFieldListToFormula()
                txt_fmla_edit.Text = pFormula
                LayoutControlGroup5.Expanded = True
                lst_fmla_flds.Focus()
            Else
                LayoutControlGroup5.Expanded = False
                flx.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowFormulaEdit]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub FLX_PRO_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PRO.CellButtonClick
        ' The row's existing formula is passed in so the editor starts from it.
        ShowFormulaEdit(True, FLX_PRO.GetDataDisplay(e.Row, "col_name"), FLX_PRO.GetDataDisplay(e.Row, "col_formula"))
    End Sub

    Private Sub btn_fmla_cancel_Click(sender As Object, e As EventArgs) Handles btn_fmla_cancel.Click
        ShowFormulaEdit(False)
    End Sub

    ''' <summary>
    ''' Lists the names of visible rows whose type begins with DOU, INT or STR. The current row is
    ''' left out so a formula cannot refer to its own column. The list is sorted ascending and its
    ''' first entry is selected even after an error.
    ''' </summary>
    Private Sub AddFieldListToFormula()
        Try
            With FLX_PRO
                lst_fmla_flds.Tag = .Row
                lst_fmla_flds.BeginUpdate()
                lst_fmla_flds.Items.Clear()
                For I As Integer = 1 To .Rows.Count - 1
                    If Not I = .Row Then
                        If .Rows(I).Visible Then
                            Select Case Mid(.GetDataDisplay(I, "col_dtype"), 1, 3).ToUpper
                                Case "DOU", "INT", "STR"
                                    lst_fmla_flds.Items.Add(.GetDataDisplay(I, "col_name"))
                            End Select
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AddFieldListToFormula]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            lst_fmla_flds.EndUpdate()
            lst_fmla_flds.SortOrder = Windows.Forms.SortOrder.Ascending
            lst_fmla_flds.SelectedIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' Saves the dragged column's new position through _SETTINGS.
    ''' </summary>
    Private Sub flx_AfterDragColumn(sender As Object, e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles flx.AfterDragColumn
        _SETTINGS.UpdateSettingColumnPosition(e.Position, flx)
    End Sub

    ''' <summary>
    ''' Saves the resized width under the column's name.
    ''' </summary>
    Private Sub flx_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterResizeColumn
        _SETTINGS.UpdateSettingColumnWidth(flx.Cols(e.Col).Name, flx.Cols(e.Col).Width)
    End Sub

    Private Sub btn_print_Click(sender As Object, e As EventArgs) Handles btn_print.Click
        ' Writes an Excel copy of the grid to REPORT.XLS in the temp folder before printing.
        flx.SaveExcel(IO.Path.Combine(IO.Path.GetTempPath(), "REPORT.XLS"), 8, 8)
        flx.PrintGrid("PAYREG", 21)
    End Sub

    Private Sub lst_fmla_flds_DoubleClick(sender As Object, e As EventArgs) Handles lst_fmla_flds.DoubleClick
        AddFieldToFormulaEditor(lst_fmla_flds.SelectedItem)
    End Sub

    ''' <summary>
    ''' Wraps the field name in brackets and appends it at the end of the text, not at the caret.
    ''' For example, BASIC becomes [BASIC].
    ''' </summary>
    Private Sub AddFieldToFormulaEditor(ByVal pItem As String)
        Try
            pItem = "[" & pItem & "]"
            txt_fmla_edit.Text = txt_fmla_edit.Text & pItem
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AddFieldToFormulaEditor]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the row saved in lst_fmla_flds.Tag, not the grid's current row, with both forms
    ''' upper-cased. The editor closes either way, and a failed check leaves the row's formula
    ''' unchanged.
    ''' </summary>
    Private Sub btn_fmla_save_Click(sender As Object, e As EventArgs) Handles btn_fmla_save.Click
        Dim fmla As String = "", fmla_f As String = ""
        If VerifyFormula(fmla, fmla_f) Then
            FLX_PRO.Item(lst_fmla_flds.Tag, "col_formula") = fmla.Trim.ToUpper.Trim
            FLX_PRO.Item(lst_fmla_flds.Tag, "col_formula_f") = fmla_f.ToUpper.Trim
        End If
        ShowFormulaEdit(False)
    End Sub

    ''' <summary>
    ''' Splits the editor text at +, -, / and *. Other characters build the current term, and each
    ''' operator is stored at the current slot before the slot advances. For example, "[A]+[B]*2"
    ''' gives terms [A], [B], 2 and operators +, *. An operator in the first position shows a
    ''' message and stops the scan.
    ''' </summary>
    Private Function VerifyFormula(ByRef pExpNormal As String, ByRef pExpformatted As String) As Boolean
        Dim bVerify As Boolean = False
        Dim exp As String = txt_fmla_edit.Text
        Dim idx As Integer = 0
        Dim [char] As String = ""
        Dim terms() As String = Nothing, operators() As String = Nothing
        Try
            For i As Integer = 1 To exp.Length
                ' Each character is trimmed before comparing, so a space is not an operator and
                ' stays inside the current term.
                If Mid(exp, i, 1).Trim <> "+" And Mid(exp, i, 1).Trim <> "-" And Mid(exp, i, 1).Trim <> "/" And Mid(exp, i, 1).Trim <> "*" Then
                    [char] += Mid(exp, i, 1)
                    ' Each character rewrites terms(idx) with the running term, so the array grows
                    ' only when idx advances after an operator.
                    ReDim Preserve terms(idx)
                    terms(idx) = [char]
                Else
                    If i = 1 Then
                        MessageBox.Show("Expression not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    End If
                    ReDim Preserve operators(idx)
                    operators(idx) = Mid(exp, i, 1)
                    idx += 1
                    [char] = ""
                End If
            Next
            ' The parsed arrays and both ByRef outputs go straight to VerifyExpression, which
            ' decides whether the formula is accepted.
            If VerifyExpression(terms, operators, pExpNormal, pExpformatted) = False Then
                pExpNormal = ""
                pExpformatted = ""
                If exp.Trim.Length > 0 Then Return False
            End If
            ' Returns True unless an exception occurs or a non-empty expression fails the check. An
            ' empty editor clears both outputs, so empty formulas are stored.
            bVerify = True
        Catch ex As Exception
            bVerify = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [VerifyFormula]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            terms = Nothing
            operators = Nothing
        End Try
        Return bVerify
    End Function

#End Region
End Class
