' Implements a modal dialog for editing the column layout of one report. The columns of
' Settings.SettingsTable become columns of the C1FlexGrid `flx`, and each table row becomes a grid
' row. In the grid the user can change captions, visibility, widths and summaries, add or remove
' numeric expression rows, and build their formulas in a popup editor. Callers construct the form
' with a Settings object and call ShowMeNow, which blocks while the dialog is open; afterwards
' they read SettingsSaved, SaveAs and GetReportName. Grid row 0 is the header, so data rows start
' at 1, and every cell is addressed by its table column name.
Imports C1
Imports C1.Win
Imports DevExpress

Public Class faceform
    Private _SETTINGS As Settings
    ''' <summary>
    ''' Identifiers passed to ShowMeNow; btn_expre_Click stamps them onto each new expression row so
    ''' it matches the rows loaded from the table.
    ''' </summary>
    Private _REP_ID As Integer = 0
    Private _REP_FRM_ID As Integer = 0
    Private _REP_NAME As String = ""
    ''' <summary>
    ''' Becomes True only in btn_save_Click after SaveSettings succeeds, and is cleared by Cancel or
    ''' a failed save.
    ''' </summary>
    Private _SAVED As Boolean = False

    ''' <summary>
    ''' The Settings object is both the source and the destination of the grid data, and it also
    ''' supplies the parent window for ShowDialog.
    ''' </summary>
    Public Sub New(ByVal pSettingClass As Settings)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _SETTINGS = pSettingClass

    End Sub

    Public ReadOnly Property SettingsSaved As Boolean
        Get
            Return _SAVED
        End Get
    End Property

    ''' <summary>
    ''' Reads the checkbox live; SaveSettings passes the same state to CheckFormatExist when it
    ''' tests whether the name is taken.
    ''' </summary>
    Public ReadOnly Property SaveAs As Boolean
        Get
            Return chk_saveas.Checked
        End Get
    End Property

    ''' <summary>
    ''' Holds the name given to ShowMeNow until a successful save replaces it with the trimmed,
    ''' uppercased first 75 characters of the name box.
    ''' </summary>
    Public ReadOnly Property GetReportName As String
        Get
            Return _REP_NAME
        End Get
    End Property

    ''' <summary>
    ''' Loads one report's settings into the grid and shows the dialog modally. The grid columns
    ''' must be built before FillData runs, because FillData writes each cell by column name. If
    ''' filling fails, the dialog is never shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal pRepid As Integer, ByVal pRepFrmid As Integer, ByVal pRepName As String)
        Me.Text = "Report Settings"

        _REP_ID = pRepid
        _REP_FRM_ID = pRepFrmid
        _REP_NAME = pRepName
        ' The Tag keeps the original name, so chk_saveas_CheckedChanged can restore it when Save
        ' As is unchecked again.
        txt_name.Tag = pRepName

        txt_name.Text = _REP_NAME
        ' An empty or blank name leaves Save disabled; txt_name_EditValueChanged keeps this rule
        ' as the user types.
        btn_save.Enabled = _REP_NAME.Trim.Length > 0

        ' Shows the id, the name and the form id of the report being edited, separated by commas.
        Me.LabelControl2.Text = pRepid.ToString + ", " + pRepName + ", " + pRepFrmid.ToString

        ' Hiding the editor also re-enables btn_remexps, so the next statement disables it again
        ' until an expression row is selected.
        ShowFormulaEdit(False)

        btn_remexps.Enabled = False

        SetGrdColumns()
        If FillData() Then
            ' ShowDialog does not return until the form closes, so the caller's properties are
            ' final once ShowMeNow returns.
            Me.ShowDialog(_SETTINGS._Parantform)
        Else
            Me.Close()
        End If

    End Sub

    Private Sub faceform_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' Closing by Cancel reports no save, even if an earlier save attempt in this session
        ' failed.
        _SAVED = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid columns from scratch, one per SettingsTable column, in table order, each
    ''' named after its table column. Bookkeeping columns are hidden, the user-facing ones get
    ''' captions and widths, and any column not listed keeps its defaults and stays visible. Errors
    ''' are only reported in a message box.
    ''' </summary>
    Private Sub SetGrdColumns()
        Dim mCol As Integer = 0
        Try
            With flx
                ' Resets the grid to a single fixed header row with no fixed columns, so repeated
                ' calls do not keep old columns.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                .Cols.Fixed = 0
                For Each dc As DataColumn In _SETTINGS.SettingsTable.Columns
                    mCol = .Cols.Add().Index
                    .Cols(mCol).Name = dc.ColumnName
                    ' Names are matched in uppercase, so the table may use any case for its column
                    ' names.
                    Select Case dc.ColumnName.ToUpper
                        Case "REP_ID", "REP_FRM_ID", "REP_NAME",
                             "COL_DTYPE", "COL_EXP_INDEX", "COL_FORMULA_F",
                             "COL_OMIT_FLAG", "COL_INDEX"

                            .Cols(mCol).Visible = False
                            .Cols(mCol).Caption = dc.ColumnName

                        Case "COL_NAME"
                            .Cols(mCol).Caption = "Field"
                            .Cols(mCol).Width = 100


                        Case "COL_CAPTION"
                            .Cols(mCol).Caption = "Caption"
                            .Cols(mCol).Width = 110

                        Case "COL_VISIBLE"
                            .Cols(mCol).Caption = "Show"
                            ' A Boolean data type makes the grid show this column as check boxes;
                            ' SaveSettings reads them back with GetCellCheck.
                            .Cols(mCol).DataType = GetType(Boolean)
                            .Cols(mCol).Width = 50

                        Case "COL_SUMM"
                            .Cols(mCol).Caption = "Calculate"
                            .Cols(mCol).Width = 60


                        Case "COL_WIDTH"
                            .Cols(mCol).Caption = "Width"
                            .Cols(mCol).DataType = GetType(Integer)
                            .Cols(mCol).Width = 60

                        Case "COL_FORMULA"
                            .Cols(mCol).Caption = "Expression"
                            .Cols(mCol).Width = 100

                    End Select
                Next

                ' The expression column takes the room left over in GroupControl3. Example:
                ' visible widths 100+110+50+60+60 = 380 and a group width of 600 give
                ' 600-40-380-20 = 160.
                mCol = 0
                For iCol As Integer = 0 To .Cols.Count - 1
                    If .Cols(iCol).Visible Then
                        If iCol <> .Cols("COL_FORMULA").Index Then
                            mCol = mCol + .Cols(iCol).Width
                        End If
                    End If
                Next

                .Cols("COL_FORMULA").Width = Me.GroupControl3.Width - 40 - mCol - 20 ' minimum width

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [SetGrdColumns]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the grid to one header row plus one row per table row, then copies every value by
    ''' column name. It also sets per-row editors and row visibility. Returns True on success; any
    ''' exception is shown and gives False, which stops ShowMeNow from opening the dialog.
    ''' </summary>
    Private Function FillData() As Boolean
        FillData = False
        Dim Rowcntr As Integer = 1
        Try
            With flx
                .Rows.Count = _SETTINGS.SettingsTable.Rows.Count + 1
                For Each dr As DataRow In _SETTINGS.SettingsTable.Rows
                    For Each dc As DataColumn In _SETTINGS.SettingsTable.Columns
                        .Item(Rowcntr, dc.ColumnName) = dr(dc)
                        ' Only the first three letters of the data type are tested, so any type
                        ' beginning with "DOU" gets the numeric editors.
                        Dim pColName As String = Mid(dr.Item("col_dtype").ToUpper, 1, 3)
                        Select Case pColName
                            Case "DOU"
                                ' The list gives a drop-down with a blank choice and three
                                ' aggregates for the summary cell of a numeric row.
                                .GetCellRange(Rowcntr, .Cols("col_summ").Index, Rowcntr, .Cols("col_summ").Index).StyleNew.ComboList = " |SUM|AVG|COUNT"
                                If dr.Item("col_name").ToString.ToUpper.Contains("XPRE") Then
                                    ' A ComboList of "..." puts an ellipsis button in the cell,
                                    ' whose CellButtonClick opens the formula editor; only rows
                                    ' whose name contains XPRE, as btn_expre_Click creates, get
                                    ' it.
                                    .GetCellRange(Rowcntr, .Cols("col_formula").Index, Rowcntr, .Cols("col_formula").Index).StyleNew.ComboList = "..."
                                Else
                                    .GetCellRange(Rowcntr, .Cols("col_formula").Index, Rowcntr, .Cols("col_formula").Index).StyleNew.ComboList = ""
                                End If
                            Case Else
                                .GetCellRange(Rowcntr, .Cols("col_summ").Index, Rowcntr, .Cols("col_summ").Index).StyleNew.ComboList = ""
                                .GetCellRange(Rowcntr, .Cols("col_formula").Index, Rowcntr, .Cols("col_formula").Index).StyleNew.ComboList = ""
                        End Select
                    Next
                    ' Rows whose field name contains an underscore are hidden, and so are rows
                    ' whose omit flag is nonzero. For example, "CUST_ID" is hidden, while "AMOUNT"
                    ' with flag "0" stays visible.
                    .Rows(Rowcntr).Visible = Not (.GetDataDisplay(Rowcntr, "col_name").Contains("_"))
                    If .Rows(Rowcntr).Visible Then
                        .Rows(Rowcntr).Visible = Val(.GetDataDisplay(Rowcntr, "col_omit_flag")) = 0
                    End If
                    Rowcntr = Rowcntr + 1
                Next
            End With
            FillData = True
        Catch mEx As Exception
            FillData = False
            MessageBox.Show(mEx.Message, My.Application.Info.Title + " [FillData]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' After a caption edit, a caption that duplicates another row's caption is replaced by the
    ''' row's field name.
    ''' </summary>
    Private Sub flx_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterEdit
        If e.Col = flx.Cols("col_caption").Index Then
            If CheckCaption(e.Row) Then
                MessageBox.Show("Column caption already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                With flx
                    .Item(e.Row, "col_caption") = .GetDataDisplay(e.Row, "col_name")
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables Remove only when the newly selected row is an expression row, that is, one with a
    ''' positive expression index. A negative row means nothing is selected; a move to another
    ''' column of the same row changes nothing.
    ''' </summary>
    Private Sub flx_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx.AfterRowColChange
        If e.NewRange.r1 < 0 Then Exit Sub
        If e.NewRange.r1 = e.OldRange.r1 Then Exit Sub
        If Val(flx.GetDataDisplay(e.NewRange.r1, "col_exp_index")) > 0 Then
            btn_remexps.Enabled = True
        Else
            btn_remexps.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Decides which cells may be edited. A summary cell is editable only when the data type reads
    ''' "DOUBLE" in any case. An expression cell is editable only on expression rows. Show, Width
    ''' and Caption are always editable, and every other column is locked.
    ''' </summary>
    Private Sub flx_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        If e.Col = flx.Cols("col_summ").Index Then
            e.Cancel = Not (flx.GetDataDisplay(e.Row, flx.Cols("col_dtype").Index).ToUpper = "DOUBLE")
        Else
            If e.Col = flx.Cols("col_formula").Index Then
                e.Cancel = (Val(flx.GetDataDisplay(e.Row, "col_exp_index")) = 0)
            Else
                If (e.Col = flx.Cols("col_visible").Index) Or
                    (e.Col = flx.Cols("col_width").Index) Or
                    (e.Col = flx.Cols("col_caption").Index) Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any other data row, hidden rows included, has the same caption after
    ''' trimming and uppercasing; for example, "Total " and "TOTAL" count as duplicates. An
    ''' exception gives False after a message.
    ''' </summary>
    Public Function CheckCaption(ByVal mRow As Integer) As Boolean
        CheckCaption = False
        Dim mCaption As String = ""
        Try
            With flx
                mCaption = .GetDataDisplay(mRow, "col_caption").ToUpper.Trim
                For i = 1 To .Rows.Count - 1
                    If i = mRow Then
                        Continue For
                    End If
                    If .GetDataDisplay(i, "col_caption").ToUpper.Trim = mCaption Then
                        CheckCaption = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            CheckCaption = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [CheckCaption]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Returns the next expression number rather than the last one. It takes the expression index
    ''' of the last row, in grid order, that has a positive index, then adds 1. Example: rows with
    ''' indexes 1 and 2 give 3, and a grid with no expression rows gives 1. An exception gives 0.
    ''' </summary>
    Public Function GetLastExpressionIndex() As Integer
        GetLastExpressionIndex = 0
        Try
            With flx
                For i = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, "col_exp_index")) > 0 Then
                        GetLastExpressionIndex = Val(.GetDataDisplay(i, "col_exp_index"))
                    End If
                Next
            End With
            GetLastExpressionIndex = GetLastExpressionIndex + 1
        Catch ex As Exception
            GetLastExpressionIndex = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [CheckCaption]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Appends a new numeric expression row at the bottom of the grid and selects its caption cell
    ''' for editing. The formula starts empty, and SaveSettings drops expression rows with a blank
    ''' formula, so the row is kept only once a formula is stored.
    ''' </summary>
    Private Sub btn_expre_Click(sender As Object, e As EventArgs) Handles btn_expre.Click
        Dim Row As Integer = 0
        Dim mExpNr As Integer = 0
        Try
            mExpNr = GetLastExpressionIndex()
            With flx
                Row = .Rows.Add().Index
                .Item(Row, "rep_id") = _REP_ID
                .Item(Row, "rep_frm_id") = _REP_FRM_ID
                .Item(Row, "rep_name") = _REP_NAME
                ' The number is padded to two digits, so 3 gives "XPRE03"; the XPRE prefix is what
                ' FillData later looks for to restore the ellipsis button.
                .Item(Row, "col_name") = "XPRE" + mExpNr.ToString("00")
                .Item(Row, "col_caption") = "XPRE" + mExpNr.ToString("00") 'caption
                .Item(Row, "col_visible") = "1"
                .Item(Row, "col_summ") = "SUM"
                .Item(Row, "col_dtype") = "Double"
                ' Continues the column order from the row above, so the new row's order value is
                ' the previous row's value plus 1.
                .Item(Row, "col_index") = Val(.GetDataDisplay(Row - 1, "col_index")) + 1
                .Item(Row, "col_width") = 110
                .Item(Row, "col_formula") = ""
                .Item(Row, "col_exp_index") = mExpNr
                .Item(Row, "col_formula_f") = ""
                .Item(Row, "col_omit_flag") = "0"

                ' Repeats the per-row editors that FillData sets on loaded numeric expression
                ' rows.
                .GetCellRange(Row, .Cols("col_summ").Index, Row, .Cols("col_summ").Index).StyleNew.ComboList = " |SUM|AVG|COUNT"
                .GetCellRange(Row, .Cols("col_formula").Index, Row, .Cols("col_formula").Index).StyleNew.ComboList = "..."

                .Row = Row
                .TopRow = Row
                .Col = .Cols("col_caption").Index

                .Focus()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Add Expression]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected row only when it is an expression row and the user confirms; the
    ''' confirmation defaults to No.
    ''' </summary>
    Private Sub btn_remexps_Click(sender As Object, e As EventArgs) Handles btn_remexps.Click
        Dim Row As Integer = 0
        Dim mIndexNr As Integer = 0
        Try
            With flx
                Row = .Row
                If Val(.GetDataDisplay(Row, "col_exp_index")) > 0 Then
                    ' check if index is at the end. if not end, reset the index
                    If MessageBox.Show("This expression will be removed from report columns. Are you sure you want to remove?", My.Application.Info.Title + " - Confirm Removal", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        ' Before the row is removed, each later row's order value is renumbered
                        ' consecutively from the removed row's value. For example, removing the
                        ' row with value 7 turns the following values 8 and 9 into 7 and 8.
                        ' Expression indexes are left unchanged.
                        mIndexNr = .GetDataDisplay(.Row, "col_index")
                        If Row <> .Rows.Count - 1 Then
                            For r = Row + 1 To .Rows.Count - 1
                                .Item(r, "col_index") = mIndexNr
                                mIndexNr = mIndexNr + 1
                            Next
                        End If
                        .RemoveItem(Row)
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [Remove Expression]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' On success, stores the final name, marks the form as saved and closes it; on failure the
    ''' form stays open for correction.
    ''' </summary>
    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        If SaveSettings() Then
            _REP_NAME = Mid(txt_name.Text.Trim.ToUpper, 1, 75)
            _SAVED = True
            Me.Close()
        Else
            _SAVED = False
        End If

    End Sub

    ''' <summary>
    ''' Asks Settings whether the template name already exists, using the first 25 characters of the
    ''' name box. If it does not, the table is cleared and rebuilt from every grid row in grid
    ''' order, hidden rows included. Expression rows with a blank formula are skipped. An exception
    ''' after the clear leaves the table holding only the rows added so far.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        SaveSettings = False
        Dim drw As DataRow
        Try
            With flx
                If Not (_SETTINGS.CheckFormatExist(Mid(txt_name.Text, 1, 25), Me.chk_saveas.Checked, True)) Then
                    _SETTINGS.SettingsTable.Rows.Clear()
                    For r = 1 To .Rows.Count - 1
                        'save data in settings 
                        If Val(.GetDataDisplay(r, "col_exp_index")) > 0 Then
                            If .GetDataDisplay(r, "col_formula").Trim.Length > 0 Then
                                drw = _SETTINGS.SettingsTable.NewRow
                                ' Every grid column was created from a table column in
                                ' SetGrdColumns, so each grid column name is also a valid column
                                ' of the new table row.
                                For c = 0 To .Cols.Count - 1
                                    If .Cols(c).Name.ToUpper = "COL_VISIBLE" Then
                                        ' The Show column is stored as "1" or "0" from its check
                                        ' state, not from display text; every other cell is stored
                                        ' as its display text.
                                        If .GetCellCheck(r, c) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                            drw(.Cols(c).Name) = "1"
                                        Else
                                            drw(.Cols(c).Name) = "0"
                                        End If
                                    Else
                                        drw(.Cols(c).Name) = .GetDataDisplay(r, c)
                                    End If
                                Next
                                _SETTINGS.SettingsTable.Rows.Add(drw)
                            End If
                        Else
                            drw = _SETTINGS.SettingsTable.NewRow
                            For c = 0 To .Cols.Count - 1
                                If .Cols(c).Name.ToUpper = "COL_VISIBLE" Then
                                    If .GetCellCheck(r, c) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                        drw(.Cols(c).Name) = "1"
                                    Else
                                        drw(.Cols(c).Name) = "0"
                                    End If
                                Else
                                    drw(.Cols(c).Name) = .GetDataDisplay(r, c)
                                End If
                            Next
                            _SETTINGS.SettingsTable.Rows.Add(drw)
                        End If
                    Next
                    SaveSettings = True
                Else
                    SaveSettings = False
                    MessageBox.Show("A report with this template name already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End With
        Catch ex As Exception
            SaveSettings = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [SaveSettings]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drw = Nothing
        End Try
    End Function


    '*************************************************
    '*  Formula Editor
    '*  Set properties
    Private Sub ShowFormulaEdit(ByVal mShow As Boolean, Optional ByVal pField As String = "", Optional ByVal pFormula As String = "")
        ' Switches between grid mode and formula-editor mode. While the editor is open, the grid,
        ' the name group and the main buttons are disabled. Save is re-enabled only when the name
        ' is not blank.
        Try
            'enable/disable controls
            GroupControl1.Enabled = Not mShow
            flx.Enabled = Not mShow
            btn_remexps.Enabled = Not mShow
            btn_expre.Enabled = Not mShow
            btn_save.Enabled = Not mShow AndAlso txt_name.Text.Trim.Length > 0

            'show/hide formula editor control
            If mShow Then
                gp_formula.Text = "Formula Editor [" + pField + "]"
                ' Centres the editor horizontally and places it two thirds of the way down the
                ' free height. Example: a 400-high group and a 250-high editor give a top of
                ' 150/1.5 = 100.
                gp_formula.Left = (GroupControl2.Width - gp_formula.Width) / 2
                gp_formula.Top = (GroupControl2.Height - gp_formula.Height) / 1.5
                gp_formula.BringToFront()

                ' The field list must be built first, because it records which grid row is being
                ' edited.
                AddFieldListToFormula()

                txt_fmla_edit.Text = pFormula
                gp_formula.Visible = True
                lst_fmla_flds.Focus()
            Else
                gp_formula.Visible = False
                flx.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [ShowFormulaEdit]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the ellipsis button that FillData and btn_expre_Click put on expression rows. It
    ''' opens the editor with the row's field name as the title and its current formula.
    ''' </summary>
    Private Sub flx_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.CellButtonClick
        ShowFormulaEdit(True, flx.GetDataDisplay(e.Row, "col_name"), flx.GetDataDisplay(e.Row, "col_formula"))
    End Sub

    Private Sub btn_fmla_cancel_Click(sender As Object, e As EventArgs) Handles btn_fmla_cancel.Click
        ShowFormulaEdit(False)

    End Sub

    ''' <summary>
    ''' Stores the grid row being edited in the list's Tag, where btn_fmla_save_Click reads it back.
    ''' It lists the field names of all other visible numeric rows, so an expression cannot refer to
    ''' itself or to hidden fields.
    ''' </summary>
    Private Sub AddFieldListToFormula()
        Try
            With flx
                lst_fmla_flds.Tag = .Row
                lst_fmla_flds.BeginUpdate()
                lst_fmla_flds.Items.Clear()
                For i = 1 To .Rows.Count - 1
                    If i = .Row Then Continue For
                    If Not (.Rows(i).Visible) Then Continue For
                    If .GetDataDisplay(i, "col_dtype").ToUpper = "DOUBLE" Then
                        lst_fmla_flds.Items.Add(.GetDataDisplay(i, "col_name"))
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [AddFieldListToFormula]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            lst_fmla_flds.EndUpdate()
            lst_fmla_flds.SortOrder = SortOrder.Ascending
            ' The first field is preselected, so a double-click inserts a field straight away.
            lst_fmla_flds.SelectedIndex = 0
        End Try
    End Sub

    Private Sub lst_fmla_flds_DoubleClick(sender As Object, e As EventArgs) Handles lst_fmla_flds.DoubleClick
        AddFieldToFormulaEditor(lst_fmla_flds.SelectedItem)
    End Sub

    ''' <summary>
    ''' Wraps the field name in brackets and appends it to the end of the text. For example, with
    ''' "[QTY]*" in the editor, AMOUNT gives "[QTY]*[AMOUNT]". Operators are typed by hand.
    ''' </summary>
    Private Sub AddFieldToFormulaEditor(ByVal pItem As String)
        Try
            pItem = "[" + pItem + "]"

            txt_fmla_edit.Text = txt_fmla_edit.Text + pItem
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [AddFieldToFormulaEditor]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_fmla_save_Click(sender As Object, e As EventArgs) Handles btn_fmla_save.Click
        Dim mExpressionNormal As String = ""
        Dim mExpressionFormalized As String = ""
        ' VerifyFormula returns True whenever no exception occurs, even for a rejected expression.
        ' The outputs are then empty, so the row's formula cells are kept. The editor closes
        ' either way.
        If VerifyFormula(mExpressionNormal, mExpressionFormalized) AndAlso mExpressionNormal.Length > 0 Then
            ' The Tag holds the row set by AddFieldListToFormula. col_formula gets the readable
            ' text, and col_formula_f gets the semicolon-separated tokens.
            flx.Item(lst_fmla_flds.Tag, "col_formula") = mExpressionNormal
            flx.Item(lst_fmla_flds.Tag, "col_formula_f") = mExpressionFormalized
        End If

        ShowFormulaEdit(False)

    End Sub

    ''' <summary>
    ''' Splits the editor text at +, -, / and *. Each run of other characters becomes a field token,
    ''' and each operator is stored at the index of the token before it. Example: "[A]+2*[B]" gives
    ''' the tokens "[A]", "2", "[B]" and the operators "+" at 0 and "*" at 1. Spaces are not
    ''' separators, so they stay inside the tokens.
    ''' </summary>
    Private Function VerifyFormula(ByRef pExpNormal As String, ByRef pExpformatted As String) As Boolean
        VerifyFormula = False
        Dim mTextExp As String = txt_fmla_edit.Text
        Dim mCntr As Integer = 0
        Dim mFieldStr As String = ""
        Dim pFieldAry() As String = Nothing
        Dim pMathAry() As String = Nothing
        Try
            'parse expression
            For i = 1 To mTextExp.Length
                If Mid(mTextExp, i, 1).Trim <> "+" And Mid(mTextExp, i, 1).Trim <> "-" And Mid(mTextExp, i, 1).Trim <> "/" And Mid(mTextExp, i, 1).Trim <> "*" Then
                    mFieldStr = mFieldStr + Mid(mTextExp, i, 1)
                    ReDim Preserve pFieldAry(mCntr)
                    pFieldAry(mCntr) = mFieldStr
                Else
                    ' With a leading operator, parsing stops before any array is filled.
                    ' VerifyExpression then fails on the empty arrays and both outputs are
                    ' cleared; empty text ends the same way.
                    If i = 1 Then
                        MessageBox.Show("Expression not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    Else
                        ReDim Preserve pMathAry(mCntr)
                        pMathAry(mCntr) = Mid(mTextExp, i, 1)
                        mCntr = mCntr + 1
                        mFieldStr = ""
                    End If
                End If
            Next

            If Not (VerifyExpression(pFieldAry, pMathAry, pExpNormal, pExpformatted)) Then
                pExpNormal = ""
                pExpformatted = ""
            Else
                MessageBox.Show("Expression has been verified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            VerifyFormula = True
        Catch ex As Exception
            VerifyFormula = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [VerifyFormula]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            pFieldAry = Nothing
            pMathAry = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Accepts a token that is numeric or that, with its brackets removed, exactly matches an entry
    ''' in the field list; checking stops at the first failure. Text that ends in an operator is
    ''' also rejected. On success it builds both output forms. The outputs are appended to, so
    ''' callers must pass empty strings.
    ''' </summary>
    Private Function VerifyExpression(ByVal mFieldAry As Array, ByVal mMathOperatorAry As Array, ByRef pExpNormal As String, ByRef pExpformatted As String) As Boolean
        VerifyExpression = False
        Dim pExpVerified As Boolean = False
        Dim mFormulaNormal As String = ""
        Dim NrFld As Integer = 0
        Dim mFieldStr As String = ""
        Try
            ' The arrays are Nothing when parsing produced no tokens; Length then throws, and the
            ' method returns False without a message.
            NrFld = mFieldAry.Length
        Catch ex As Exception
            VerifyExpression = False
            Exit Function
        End Try

        'check field types (data fields or mathematical functions)
        For i = 0 To mFieldAry.GetUpperBound(0)
            If Not (IsNumeric(mFieldAry(i))) Then
                'check if exist in field list
                mFieldStr = mFieldAry(i).ToString.Replace("[", "").Replace("]", "")
                pExpVerified = lst_fmla_flds.Items.Contains(mFieldStr)
            Else
                'if numeric field
                pExpVerified = True
            End If
            If Not pExpVerified Then
                Exit For
            End If
        Next

        If Not pExpVerified Then
            MessageBox.Show("Invalid data field reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Only the last character of the raw text is tested, because a trailing operator
            ' leaves an operator without a following field.
            Select Case Mid(txt_fmla_edit.Text, txt_fmla_edit.Text.Length, 1)
                Case "+"
                    pExpVerified = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "-"
                    pExpVerified = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "/"
                    pExpVerified = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case "*"
                    pExpVerified = False
                    MessageBox.Show("Expression '" + txt_fmla_edit.Text + "' not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case Else
                    pExpVerified = True
            End Select

        End If

        'get formalized text
        If pExpVerified Then
            Try
                ' Each token is followed by the operator at its own index, if there is one.
                ' Example: the tokens "[A]", "2" with "+" give "[A];+;2;" and "[A]+2". With a
                ' single token there are no operators, and the empty Catch absorbs the error from
                ' reading the missing operator array.
                For i = 0 To mFieldAry.GetUpperBound(0)
                    pExpformatted = pExpformatted & mFieldAry(i) & ";"
                    pExpNormal = pExpNormal & mFieldAry(i)
                    For j = i To mMathOperatorAry.GetUpperBound(0)
                        pExpformatted = pExpformatted & mMathOperatorAry(j) & ";"
                        pExpNormal = pExpNormal & mMathOperatorAry(j)
                        Exit For
                    Next
                Next
            Catch ex As Exception
            End Try
        End If

        VerifyExpression = pExpVerified
    End Function

    ''' <summary>
    ''' While Save As is unchecked, the Tag follows the typed name so it can be restored later. When
    ''' Save As clears the box, the Tag keeps the previous name.
    ''' </summary>
    Private Sub txt_name_EditValueChanged(sender As Object, e As EventArgs) Handles txt_name.EditValueChanged
        If Not chk_saveas.Checked Then txt_name.Tag = txt_name.Text.Trim
        btn_save.Enabled = txt_name.Text.Trim.Length > 0

    End Sub

    ''' <summary>
    ''' Checking Save As empties the box for a new name; unchecking it puts back the name remembered
    ''' in the Tag.
    ''' </summary>
    Private Sub chk_saveas_CheckedChanged(sender As Object, e As EventArgs) Handles chk_saveas.CheckedChanged

        If chk_saveas.Checked Then
            txt_name.Text = ""
            txt_name.Focus()
        Else
            txt_name.Text = txt_name.Tag
        End If

    End Sub

    Private Sub lst_fmla_flds_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_fmla_flds.SelectedIndexChanged

    End Sub

    Private Sub flx_Click(sender As Object, e As EventArgs) Handles flx.Click

    End Sub
End Class
