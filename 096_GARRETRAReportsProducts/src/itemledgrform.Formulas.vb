' Lets a user choose a saved report format, tune its column properties and build calculated
' expression columns for a report grid. Picking a navigation link sets the shared _REP_ID,
' _REP_FRM_ID and _REP_NAME fields, copies them into _SETTINGS, restores the saved filter values
' and shows the report. F3 fills the property grid FLX_PRO through _SETTINGS, where expression
' rows can be added, removed and given formulas. The formula editor remembers its target row in
' lst_fmla_flds.Tag and writes the checked formula back there. Saving persists the properties,
' then the master settings, then the child settings, and reloads the report.
Imports C1.Win.C1FlexGrid
Imports System.Windows
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraLayout
Imports GARRETRA.Common

Partial Public Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Enable Click on selection"

    ''' <summary>
    ''' The link's Tag holds the format id and its Caption the report name, so the navigation items
    ''' must be built with a numeric Tag or CInt fails. _REP_ID is not changed here; only the format
    ''' id and name switch.
    ''' </summary>
    Private Sub navbar_LinkClicked(sender As Object, e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navbar.LinkClicked
        _REP_FRM_ID = CInt(CType(e.Link.Item, DevExpress.XtraNavBar.NavElement).Tag)
        _REP_NAME = CType(e.Link.Item, DevExpress.XtraNavBar.NavElement).Caption
        _SETTINGS.GetReportID = _REP_ID
        _SETTINGS.GetReportFormatID = _REP_FRM_ID
        _SETTINGS.GetReportName = _REP_NAME
        SetSavedValues()
        btn_show.PerformClick()
    End Sub

    ''' <summary>
    ''' Each saved item is read separately for the current format id, and blank values fall back to
    ''' fixed defaults so an unsaved format starts from a known state.
    ''' </summary>
    Private Sub SetSavedValues()
        Try
            ' The BOOK item goes to txt_menu, and the GROUP1, GROUP2 and GROUP3 items go to the
            ' account, first-group and second-group combos in that order.
            Dim word As String = common.GetSavedValues(_REP_FRM_ID, CONN, Enumerations.SAVEDITEMS.BOOK)
            Dim account As String = common.GetSavedValues(_REP_FRM_ID, CONN, Enumerations.SAVEDITEMS.GROUP1)
            Dim group1 As String = common.GetSavedValues(_REP_FRM_ID, CONN, Enumerations.SAVEDITEMS.GROUP2)
            Dim group2 As String = common.GetSavedValues(_REP_FRM_ID, CONN, Enumerations.SAVEDITEMS.GROUP3)
            ' Only the exact stored text "1" turns column summary on; anything else, including an
            ' empty value, leaves it off.
            Dim colsumm As Boolean = IIf(common.GetSavedValues(_REP_FRM_ID, CONN, Enumerations.SAVEDITEMS.SUMMARY) = "1", True, False)

            If word.Trim.Length > 0 Then
                txt_menu.SetEditValue(word)
            Else
                txt_menu.SetEditValue("")
            End If
            If account.Trim.Length > 0 Then
                cmb_account.Text = account
            Else
                cmb_account.Text = "ACCOUNT"
            End If

            If group1.Trim.Length > 0 Then
                cmb_gp1.Text = group1
            Else
                cmb_gp1.Text = "NONE"
            End If

            If group2.Trim.Length > 0 Then
                cmb_gp2.Text = group2
            Else
                cmb_gp2.Text = "NONE"
            End If

            chk_colmnsumm.Checked = colsumm
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetSavedValues", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Shortcuts with no modifiers: F3 opens properties, F5 shows the report and F9 closes. With
    ''' Ctrl only: P prints, PageUp (Keys.Prior) and PageDown (Keys.Next) page back and forward, and
    ''' F toggles the find panel. Any Shift press disables all of them.
    ''' </summary>
    Private Sub repselectionform_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.KeyCode = Windows.Forms.Keys.F3 Then LoadProperties()
        If e.Control = False And e.Shift = False And e.KeyCode = Windows.Forms.Keys.F5 Then btn_show.PerformClick()
        If e.Control = False And e.Shift = False And e.KeyCode = Windows.Forms.Keys.F9 Then btn_close.PerformClick()
        If e.Control = True And e.Shift = False And e.KeyCode = Windows.Forms.Keys.P Then btn_print.PerformClick()
        If e.Control = True And e.Shift = False And e.KeyCode = Windows.Forms.Keys.Prior Then btn_prev.PerformClick()
        If e.Control = True And e.Shift = False And e.KeyCode = Windows.Forms.Keys.Next Then btn_next.PerformClick()

        If e.Control = True And e.Shift = False And e.KeyCode = Windows.Forms.Keys.F Then
            If lc_find.Visible = True Then
                ShowFind(False)
            Else
                ShowFind(True)
            End If
        End If

    End Sub

    Private Sub LoadProperties()
        If GetRepotLoaded() = True Then
            ' Delete is offered only for a saved format, one whose id is not zero.
            btn_delete.Enabled = CBool(_REP_FRM_ID <> 0)
            ' Columns are laid out before data is filled, so FillPropertyData can address cells by
            ' column name.
            _SETTINGS.SetGrdColumns(FLX_PRO)
            _SETTINGS.FillPropertyData(FLX_PRO)
            dp_property.Show()
        Else
            MessageBox.Show("There is no report loaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region


#Region "Report Property Functions"

    ''' <summary>
    ''' A duplicate caption is reverted to the row's col_name, not to the previous caption. Choosing
    ''' a summary also resets the data type. For example, "CONCAT" gives "String", while "SUM",
    ''' "AVG", "COUNT" or the blank entry give "Double".
    ''' </summary>
    Private Sub FLX_PRO_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles FLX_PRO.AfterEdit
        If e.Col = FLX_PRO.Cols.Item("col_caption").Index Then
            If CheckCaption(e.Row) Then
                MessageBox.Show("Column caption already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                FLX_PRO.Item(e.Row, "col_caption") = FLX_PRO.GetDataDisplay(e.Row, "col_name")
            End If
        ElseIf e.Col = FLX_PRO.Cols.Item("col_summ").Index Then

            Select Case Mid(FLX_PRO.GetDataDisplay(e.Row, e.Col), 1, 3).ToUpper
                Case "CON"
                    FLX_PRO.Item(e.Row, "col_dtype") = "String"
                Case Else
                    FLX_PRO.Item(e.Row, "col_dtype") = "Double"
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Only a move to a different row re-evaluates the remove button, which is enabled only for
    ''' expression rows (col_exp_index above zero). Negative rows are ignored.
    ''' </summary>
    Private Sub FLX_PRO_AfterRowColChange(ByVal sender As Object, ByVal e As RangeEventArgs) Handles FLX_PRO.AfterRowColChange
        Try
                If e.NewRange.r1 < 0 Then Exit Sub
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
    ''' Sets the grid's editing rules. col_repeat is always editable. The summary cell is editable
    ''' only when the data type starts with "DOU" or "INT". The formula cell is editable only on
    ''' expression rows. Visible, width and caption are editable, and every other column is locked.
    ''' </summary>
    Private Sub FLX_PRO_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles FLX_PRO.BeforeEdit
        Try
            If FLX_PRO.Cols.Count > 0 Then
                If e.Col = FLX_PRO.Cols.Item("col_repeat").Index Then
                    e.Cancel = False
                ElseIf e.Col = FLX_PRO.Cols.Item("col_summ").Index Then
                    Select Case Mid(CType(FLX_PRO.GetDataDisplay(e.Row, FLX_PRO.Cols.Item("col_dtype").Index).ToUpper, String), 1, 3)
                        Case "DOU", "INT"
                        Case Else
                            e.Cancel = True
                    End Select
                ElseIf e.Col = FLX_PRO.Cols.Item("col_formula").Index Then
                    ' Val returns 0 for blank or non-numeric text, so ordinary columns with no
                    ' expression index cannot receive a formula.
                    e.Cancel = IIf(Val(FLX_PRO.GetDataDisplay(e.Row, "col_exp_index")) = 0, True, False)
                Else
                    If e.Col = FLX_PRO.Cols.Item("col_visible").Index Or e.Col = FLX_PRO.Cols.Item("col_width").Index Or e.Col = FLX_PRO.Cols.Item("col_caption").Index Then
                        e.Cancel = False
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#Region "Other Property Functions"

    ''' <summary>
    ''' Returns True when another row, from row 1 upward, has the same caption as mRow, comparing
    ''' case-insensitively after trimming. For example, "Net " matches "NET". On error it returns
    ''' False, so the edit is accepted.
    ''' </summary>
    Public Function CheckCaption(ByVal mRow As Integer) As Boolean
        CheckCaption = False
        Dim sColDesc As String = ""
        Try
            With FLX_PRO
                sColDesc = CType(.GetDataDisplay(mRow, "col_caption"), String).ToUpper.Trim
                For i As Integer = 1 To .Rows.Count - 1
                    If Not i = mRow Then
                        If CType(.GetDataDisplay(i, "col_caption"), String).ToUpper.Trim = sColDesc Then
                            CheckCaption = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            CheckCaption = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CheckCaption]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return CheckCaption
    End Function

    ''' <summary>
    ''' Returns one more than the last positive col_exp_index found when scanning rows in order. The
    ''' last value seen wins, not the largest. Rows holding 1 and then 3 give 4, and a grid with no
    ''' expression rows gives 1.
    ''' </summary>
    Public Function GetLastExpressionIndex() As Integer
        GetLastExpressionIndex = 0
        Try
            With FLX_PRO
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, "col_exp_index")) > 0 Then GetLastExpressionIndex = CInt(Val(.GetDataDisplay(i, "col_exp_index")))
                Next
            End With
            GetLastExpressionIndex += 1
        Catch ex As Exception
            GetLastExpressionIndex = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CheckCaption]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return GetLastExpressionIndex
    End Function

#End Region

    Private Sub btn_expre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_expre.Click
        Dim row_id As Integer = 0
        Dim i As Integer = 0
        Try
            i = GetLastExpressionIndex() 'get next expression no
            With FLX_PRO
                ' The new expression row is always appended at the bottom, and its position index
                ' continues from the row above it.
                row_id = .Rows.Add.Index  ' index of last row
                .Item(row_id, "rep_id") = _REP_ID
                .Item(row_id, "rep_frm_id") = _REP_FRM_ID
                .Item(row_id, "rep_name") = _REP_NAME
                ' The two-digit format builds names such as "XPRE03" for index 3. The same text is
                ' used as the initial caption, so CheckCaption can compare it with existing
                ' captions.
                .Item(row_id, "col_name") = "XPRE" & i.ToString("00")
                .Item(row_id, "col_caption") = "XPRE" & i.ToString("00")
                .Item(row_id, "col_visible") = "1"
                .Item(row_id, "col_summ") = "SUM"
                .Item(row_id, "col_dtype") = "Double"
                .Item(row_id, "col_index") = Val(.GetDataDisplay(row_id - 1, "col_index")) + 1
                .Item(row_id, "col_width") = 110
                .Item(row_id, "col_formula") = ""
                .Item(row_id, "col_exp_index") = i
                .Item(row_id, "col_formula_f") = ""
                .Item(row_id, "col_omit_flag") = "0"

                ' The leading space in the list gives a blank summary choice alongside SUM, AVG,
                ' COUNT and CONCAT.
                .GetCellRange(row_id, .Cols.Item("col_summ").Index, row_id, .Cols.Item("col_summ").Index).StyleNew.ComboList = " |SUM|AVG|COUNT|CONCAT"
                ' A ComboList of "..." shows an ellipsis button in the formula cell, which raises
                ' CellButtonClick and opens the formula editor.
                .GetCellRange(row_id, .Cols.Item("col_formula").Index, row_id, .Cols.Item("col_formula").Index).StyleNew.ComboList = "..."
                ' The new row is selected and scrolled to the top, with the caption cell current,
                ' so the user can rename it at once.
                .Row = row_id
                .TopRow = row_id
                .Col = .Cols.Item("col_caption").Index
                .Focus()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Add Expression]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected row only if it is an expression row and the user confirms; No is the
    ''' default button.
    ''' </summary>
    Private Sub btn_remexps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remexps.Click
        Dim row_id As Integer = 0
        Dim invcnt As Integer = 0
        Try
            With FLX_PRO
                row_id = .Row
                If Val(.GetDataDisplay(row_id, "col_exp_index")) > 0 Then
                    If MessageBox.Show("This expression will be removed from report columns. Are you sure you want to remove?", My.Application.Info.Title & " - Confirm Removal", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' Every row below the removed one is renumbered, starting from the removed
                        ' row's col_index, so positions stay contiguous. For example, removing
                        ' index 5 renumbers the rows below as 5, 6, 7 and so on.
                        invcnt = CInt(.GetDataDisplay(.Row, "col_index"))
                        'replace position of those following
                        If Not row_id = .Rows.Count - 1 Then
                            For i As Integer = row_id + 1 To .Rows.Count - 1
                                .Item(i, "col_index") = invcnt
                                invcnt += 1
                            Next
                        End If
                        .RemoveItem(row_id)
                    End If

                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Remove Expression]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' The three saves are chained, so each stage runs only if the one before it succeeded. Saving
    ''' as a new format can give _SETTINGS new ids, so they are copied back into the form fields
    ''' before the templates and report are reloaded.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        If _SETTINGS.SavePropertySettings(FLX_PRO, txt_name.Text, chk_saveas.Checked, True) Then
            _SETTINGS.GetReportID = _REP_ID
            _SETTINGS.GetReportFormatID = _REP_FRM_ID
            ' The name is stored trimmed and in upper case, matching how _REP_NAME is set after
            ' the save.
            _SETTINGS.GetReportName = txt_name.Text.Trim.ToUpper

            If _SETTINGS.SaveSettingMaser(chk_saveas.Checked, txt_menu.Text, cmb_account.Text, cmb_gp1.Text, cmb_gp2.Text, chk_colmnsumm.Checked, "") Then
                If _SETTINGS.SaveSettingChild() Then
                    _REP_ID = _SETTINGS.GetReportID
                    _REP_FRM_ID = _SETTINGS.GetReportFormatID
                    _REP_NAME = _SETTINGS.GetReportName.Trim.ToUpper
                    dp_property.HideSliding()
                    GetTemplates()
                    AddTemplates()
                    'TO LOAD REPORT STRUCTURE AFTER SAVING AS TEMPLATE
                    btn_show.PerformClick()
                End If
            End If
        End If
    End Sub

#End Region


#Region "Formula Editor Funtions"
    ''' <summary>
    ''' While the editor is open, the grid and the property buttons are disabled so the target row
    ''' cannot change. Closing the editor collapses its panel and returns focus to the report grid
    ''' flx.
    ''' </summary>
    Private Sub ShowFormulaEdit(ByVal mShow As Boolean, Optional ByVal pField As String = "", Optional ByVal pFormula As String = "")
        Try
            GroupControl1.Enabled = Not mShow
            FLX_PRO.Enabled = Not mShow
            btn_remexps.Enabled = Not mShow
            btn_expre.Enabled = Not mShow
            btn_save.Enabled = Not mShow
            If mShow = True Then
                ' The field list is built first because it records the grid's current row as the
                ' target in lst_fmla_flds.Tag.
                AddFieldListToFormula()
                txt_fmla_edit.Text = pFormula
                Me.LayoutControlGroup5.Expanded = True
                lst_fmla_flds.Focus()
            Else
                Me.LayoutControlGroup5.Expanded = False
                flx.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowFormulaEdit]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub
    ''' <summary>
    ''' Opens the editor with the row's current formula text, so editing continues from the saved
    ''' expression.
    ''' </summary>
    Private Sub FLX_PRO_CellButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PRO.CellButtonClick
        ShowFormulaEdit(True, FLX_PRO.GetDataDisplay(e.Row, "col_name"), FLX_PRO.GetDataDisplay(e.Row, "col_formula"))
    End Sub
    Private Sub btn_fmla_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_fmla_cancel.Click
        ShowFormulaEdit(False)
    End Sub
    ''' <summary>
    ''' Fills the field picker with the col_name of every other visible row whose data type starts
    ''' with "DOU", "INT" or "STR". The current row is skipped, so an expression cannot list itself.
    ''' </summary>
    Private Sub AddFieldListToFormula()
        Try
            With FLX_PRO
                lst_fmla_flds.Tag = .Row
                lst_fmla_flds.BeginUpdate()
                lst_fmla_flds.Items.Clear()

                For i As Integer = 1 To .Rows.Count - 1
                    If Not i = .Row Then
                        If CType(.Rows.Item(i), C1.Win.C1FlexGrid.RowCol).Visible = True Then
                            Select Case Mid(.GetDataDisplay(i, "col_dtype"), 1, 3).ToUpper
                                Case "DOU", "INT", "STR"
                                    lst_fmla_flds.Items.Add(.GetDataDisplay(i, "col_name"))
                                Case Else
                            End Select
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AddFieldListToFormula]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lst_fmla_flds.EndUpdate()
            lst_fmla_flds.SortOrder = Windows.Forms.SortOrder.Ascending
            lst_fmla_flds.SelectedIndex = 0
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Dragging or resizing a report column is written straight into the settings, so the layout is
    ''' kept on the next save.
    ''' </summary>
    Private Sub flx_AfterDragColumn(ByVal sender As Object, ByVal e As DragRowColEventArgs) Handles flx.AfterDragColumn
        _SETTINGS.UpdateSettingColumnPosition(e.Position, flx)
    End Sub
    Private Sub flx_AfterResizeColumn(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterResizeColumn
        _SETTINGS.UpdateSettingColumnWidth(flx.Cols.Item(e.Col).Name, flx.Cols.Item(e.Col).Width)
    End Sub

    Private Sub btn_print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_print.Click
        ' Prints the report grid scaled to the page width, showing the print dialog and a preview
        ' first.
        flx.PrintGrid("PAYREG", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog)
    End Sub


#Region "Formula Editor"
    Private Sub lst_fmla_flds_DoubleClick(sender As Object, e As EventArgs) Handles lst_fmla_flds.DoubleClick
        AddFieldToFormulaEditor(CStr(lst_fmla_flds.SelectedItem))
    End Sub
    ''' <summary>
    ''' The field name is wrapped in brackets and appended to the end of the text, not at the caret.
    ''' For example, picking NET after "[GROSS]-" gives "[GROSS]-[NET]".
    ''' </summary>
    Private Sub AddFieldToFormulaEditor(ByVal pItem As String)
        Try
            pItem = "[" & pItem & "]"
            txt_fmla_edit.Text = txt_fmla_edit.Text & pItem
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AddFieldToFormulaEditor]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Both forms of the formula are stored in upper case on the row saved in lst_fmla_flds.Tag.
    ''' The editor closes whether or not the formula was accepted.
    ''' </summary>
    Private Sub btn_fmla_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_fmla_save.Click
        Dim pTrueFm As String = ""
        Dim format_text As String = ""
        If VerifyFormula(pTrueFm, format_text) = True Then
            FLX_PRO.Item(CInt(lst_fmla_flds.Tag), "col_formula") = pTrueFm.Trim.ToUpper.Trim
            FLX_PRO.Item(CInt(lst_fmla_flds.Tag), "col_formula_f") = format_text.ToUpper.Trim
        End If
        ShowFormulaEdit(False)
    End Sub

    ''' <summary>
    ''' Splits the editor text into operands and operators, then hands both arrays to
    ''' VerifyExpression with the two output strings. For example, "[A]+[B]*2" gives sCode = "[A]",
    ''' "[B]", "2" and sOper = "+", "*".
    ''' </summary>
    Private Function VerifyFormula(ByRef pExpNormal As String, ByRef pExpformatted As String) As Boolean
        VerifyFormula = False
        Dim pFormula As String = txt_fmla_edit.Text
        Dim pIdx As Integer = 0
        Dim word As String = ""
        Dim sCode() As String = Nothing
        Dim sOper() As String = Nothing
        Try
            ' Mid is 1-based, so p runs from 1 to the full length. With empty text the loop does
            ' not run and both arrays stay Nothing.
            For p As Integer = 1 To pFormula.Length

                ' Each character is trimmed before the comparison, so a space is never taken for
                ' an operator and stays inside the current operand.
                If Mid(pFormula, p, 1).Trim <> "+" And Mid(pFormula, p, 1).Trim <> "-" And Mid(pFormula, p, 1).Trim <> "/" And Mid(pFormula, p, 1).Trim <> "*" Then
                    word += Mid(pFormula, p, 1)
                    ' The operand slot is rewritten after every character, so sCode(pIdx) always
                    ' holds the operand read so far.
                    ReDim Preserve sCode(pIdx)
                    sCode(pIdx) = word
                Else
                    ' A formula that begins with an operator has no left operand, so scanning
                    ' stops with a message.
                    If p = 1 Then
                        MessageBox.Show("Expression not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For
                    Else
                        ' The operator shares the index of the operand before it, then pIdx moves
                        ' on so the next operand fills the next slot.
                        ReDim Preserve sOper(pIdx)
                        sOper(pIdx) = Mid(pFormula, p, 1)
                        pIdx += 1
                        word = ""
                    End If
                End If
            Next
            ' When VerifyExpression rejects the formula, both outputs are emptied and
            ' VerifyFormula returns False, so the row keeps its formula; an empty editor returns
            ' True and clears it.
            If VerifyExpression(sCode, sOper, pExpNormal, pExpformatted) = False Then
                pExpNormal = ""
                pExpformatted = ""
                If pFormula.Trim.Length > 0 Then Return False
            End If
            VerifyFormula = True
        Catch ex As Exception
            VerifyFormula = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [VerifyFormula]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Both arrays are erased on every path, including errors.
            Erase sCode
            Erase sOper
        End Try
    End Function

#End Region
End Class
