' Builds the stacked title block at the top of the C1FlexGrid report and then the column caption
' row, and handles report selection, restoring saved choices, shortcut keys and the column
' property grid. SetComapnyHead writes the company rows and then calls SetReportHead, which
' appends account, party address, report name and period rows. Both pass pLastRow by reference, so
' each one appends after the last row index written so far. SetReportColHeader then adds the
' caption row, rebuilds the grouping and condition combos from the settings table, and fixes every
' row up to the caption row. The context menu items it creates are the ones
' chk_editable_CheckedChanged later enables.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraNavBar

Partial Public Class chcklistform
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each title row writes the same text into every column and sets AllowMerging on the row, so
    ''' the equal cells can show as one centred banner across the grid width.
    ''' </summary>
    Private Sub SetComapnyHead(ByRef pLastRow As Integer)
        Try
            With Me.flx
                pLastRow = .Rows.Add().Index
                ' A COMPANY_ID of 0 writes only the combo text as a single row with no address
                ' row. Otherwise row 0 of DTBLE_COMPANY is read. An empty table throws, the Catch
                ' shows the message, and SetReportHead is then never reached.
                If Me.COMPANY_ID = 0 Then
                    For idx As Integer = 0 To .Cols.Count - 1
                        .Item(pLastRow, idx) = Me.cmb_comp.Text.ToUpper
                    Next
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 16, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                    .Rows(pLastRow).Height = 30
                Else
                    Dim idx As Integer
                    For idx = 0 To .Cols.Count - 1
                        .Item(pLastRow, idx) = Me.DTBLE_COMPANY.Rows(0)("CO_NAME").ToString.Trim.ToUpper
                    Next
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 16, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                    .Rows(pLastRow).Height = 30

                    pLastRow = .Rows.Add().Index
                    For idx2 As Integer = 0 To .Cols.Count - 1
                        ' The parts are joined with single spaces and only the outer ends are
                        ' trimmed. For example ADD1 "A1", ADD2 "", ADD3 "", CITY "C" and STATE ""
                        ' give "A1   C", with three inner spaces left in.
                        .Item(pLastRow, idx2) = ( _
                                        Me.DTBLE_COMPANY.Rows(0)("ADD1").ToString.Trim.ToUpper & " " & _
                                        Me.DTBLE_COMPANY.Rows(0)("ADD2").ToString.Trim.ToUpper & " " & _
                                        Me.DTBLE_COMPANY.Rows(0)("ADD3").ToString.Trim.ToUpper & " " & _
                                        Me.DTBLE_COMPANY.Rows(0)("CITY").ToString.Trim.ToUpper & " " & _
                                        Me.DTBLE_COMPANY.Rows(0)("STATE").ToString.Trim.ToUpper _
                                        ).Trim
                    Next
                    .Rows(pLastRow).Height = 20
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 10)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                End If

            End With
            ' Runs after the company rows so the report title rows follow them, using the updated
            ' pLastRow.
            SetReportHead(pLastRow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetComapnyHead", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub SetReportHead(ByRef pLastRow As Integer)
        Dim REP_DT As String = ""
        Try
            ' The period text is taken as typed in the two date boxes, with no parsing or
            ' formatting.
            REP_DT = "Period " & Me.txt_frm_dt.Text & " to " & Me.txt_to_dt.Text
            If Me.txt_account.EditValue > 0 Then

            End If

            With Me.flx
                Dim idx As Integer
                Dim idx2 As Integer
                ' The account row and the nested party address row appear only when an account is
                ' entered, so PARTY_ADDRESS is never shown on its own.
                If Me.txt_account.Text.Trim.Length > 0 Then
                    pLastRow = .Rows.Add().Index
                    For idx = 0 To .Cols.Count - 1
                        .Item(pLastRow, idx) = Me.txt_account.Text.ToUpper
                    Next
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True

                    If Me.PARTY_ADDRESS.Trim.Length > 0 Then
                        pLastRow = .Rows.Add().Index
                        For idx2 = 0 To .Cols.Count - 1
                            .Item(pLastRow, idx2) = Me.PARTY_ADDRESS
                        Next
                        .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Regular)
                        .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                        .Rows(pLastRow).AllowMerging = True
                    End If
                End If
                pLastRow = .Rows.Add().Index
                Dim idx3 As Integer
                For idx3 = 0 To .Cols.Count - 1
                    ' The title is the report name plus the menu filter, or " - ALL" when no menu
                    ' is chosen. For example, _REP_NAME "Ledger" with an empty menu gives "LEDGER
                    ' - ALL".
                    .Item(pLastRow, idx3) = Me._REP_NAME.ToUpper & _
                                   IIf(Me.txt_menu.Text.Trim.Length = 0, " - ALL", " - " & Me.txt_menu.Text.ToUpper.Trim)
                Next
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

                pLastRow = .Rows.Add().Index
                For idx4 As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, idx4) = REP_DT
                Next

                ' The horizontal border on the period row marks the end of the title block above
                ' the caption row.
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetReportHead]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub cmb_con_fields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_con_fields.SelectedIndexChanged
        ' Clearing the field choice also clears the operator and condition, so no condition is
        ' left without a field.
        If Me.cmb_con_fields.Text.Trim.Length = 0 Then
            Me.cmb_operator.Text = ""
            Me.txt_condition.Text = ""
        End If

        ' Tag keeps the text of the last chosen field.
        Me.cmb_con_fields.Tag = Me.cmb_con_fields.Text

    End Sub
    Private Sub chk_editable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_editable.CheckedChanged
        Try
            ' While editing, AutoSearch is turned off so that typed keys go into the cell and do
            ' not jump to a matching row. Row deletion and column clearing are offered only in
            ' this mode.
            If Me.chk_editable.Checked Then
                Me.flx.AllowEditing = True
                Me.flx.AutoSearch = AutoSearchEnum.None
                Me.cmstrip.Items.Item("DELROW").Enabled = True
                Me.cmstrip.Items.Item("DELCOL").Enabled = True
            Else
                Me.flx.AllowEditing = False
                Me.flx.AutoSearch = AutoSearchEnum.FromCursor
                Me.cmstrip.Items.Item("DELROW").Enabled = False
                Me.cmstrip.Items.Item("DELCOL").Enabled = False
            End If
        Catch ex As Exception
            ' The DELROW and DELCOL items exist only after SetReportColHeader has rebuilt cmstrip.
            ' Before that the lookup yields nothing, setting Enabled throws, and this message is
            ' shown.
            MessageBox.Show("Data not loaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub SetReportColHeader(ByRef pLastRow As Integer)
        Dim colidx As Integer = 0
        Dim dtblehider As New System.Data.DataTable
        Try
            ' The menu is cleared and rebuilt on each header build, so the two items are never
            ' added twice.
            Me.cmstrip.Items.Clear()

            Me._SETTINGS.AddContextMenus(Me.cmstrip, "DELROW", "&Delete Selected Rows", True, Me.chk_colmnsumm.Checked)
            Me._SETTINGS.AddContextMenus(Me.cmstrip, "DELCOL", "&Clear Current Column Data", True, Me.chk_colmnsumm.Checked)

            With Me.flx
                ' With an empty settings table no caption row is added, and the styling and
                ' fixed-row count below then apply to the last title row.
                If Me._SETTINGS.SettingsTable.Rows.Count > 0 Then
                    Me.cmb_gp1.Properties.BeginUpdate()
                    Me.cmb_gp2.Properties.BeginUpdate()
                    Me.cmb_con_fields.Properties.BeginUpdate()
                    Me.cmb_gp1.Properties.Items.Clear()
                    Me.cmb_gp2.Properties.Items.Clear()
                    Me.cmb_con_fields.Properties.Items.Clear()
                    Me.cmb_gp1.Properties.Items.Add("NONE")
                    Me.cmb_gp2.Properties.Items.Add("NONE")
                    Me.cmb_con_fields.Properties.Items.Add("")

                    pLastRow = .Rows.Add().Index

                    ' Each ledger column that has no settings row gets one, so new query columns
                    ' appear with default settings.
                    For Each dc As DataColumn In Me.DTBLE_LEDGER.Columns
                        If Not Me._SETTINGS.CheckSettingsRowExist(dc.ColumnName) Then
                            Me._SETTINGS.AddColumn(dc, Me._REP_ID, Me._REP_FRM_ID, Me._REP_NAME)
                        End If
                    Next
                    ' Marks are reset first, so only settings rows whose column is missing from
                    ' the current ledger are marked to hide.
                    Me._SETTINGS.ResetMarkedSettingRows()
                    dtblehider = Me._SETTINGS.SettingsTable
                    For Each dr As DataRow In dtblehider.Rows
                        If Not Me._SETTINGS.CheckDataColumnExist(dr("col_name"), Me.DTBLE_LEDGER) Then
                            Me._SETTINGS.MarkSettingsRowToHide(dr("col_name"))
                        End If
                    Next

                    ' Only rows with col_omit_flag 0 take a grid column. colidx advances only for
                    ' those rows, so the nth kept settings row maps to grid column n, and the grid
                    ' needs at least that many columns.
                    For Each dr As DataRow In Me._SETTINGS.SettingsTable.Rows
                        If Val(dr("col_omit_flag")) = 0 Then
                            .Cols.Item(colidx).Name = dr("col_name")
                            .Cols.Item(colidx).Item(pLastRow) = dr("col_caption")
                            ' Only the stored text "1" makes a column visible. Any other value
                            ' hides it.
                            .Cols.Item(colidx).Visible = IIf(dr("col_visible").ToString = "1", True, False)
                            .Cols.Item(colidx).Width = Val(dr("col_width"))

                            ' Columns whose names contain "_" still get grid columns but are left
                            ' out of the grouping and condition combos.
                            If Not dr("col_name").ToString.Contains("_") Then

                                ' The first three letters of the data type decide where a column
                                ' is listed. "Double" gives "DOU" and goes only to the condition
                                ' fields. "String" gives "STR" and goes to both group combos and
                                ' the condition fields.
                                Select Case Mid(dr("col_dtype").ToString.ToUpper, 1, 3)
                                    Case "DOU", "DEC"
                                        Me.cmb_con_fields.Properties.Items.Add(dr("col_caption"))
                                    Case Else
                                        Me.cmb_gp1.Properties.Items.Add(dr("col_caption"))
                                        Me.cmb_gp2.Properties.Items.Add(dr("col_caption"))

                                        Me.cmb_con_fields.Properties.Items.Add(dr("col_caption"))
                                End Select
                            End If

                            colidx += 1
                        End If
                    Next

                End If

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' All rows up to the caption row become fixed. If the caption row is index 5, rows
                ' 0 to 5 stay fixed and data starts at row 6.
                .Rows.Fixed = pLastRow + 1
                Me.cmb_gp1.Properties.EndUpdate()
                Me.cmb_gp2.Properties.EndUpdate()
                Me.cmb_con_fields.Properties.EndUpdate()

                ' An empty stored group selects index 0, which is the "NONE" entry added above.
                If Me.GROUP_1_COL.Trim.Length = 0 Then
                    Me.cmb_gp1.SelectedIndex = 0
                Else
                    Me.cmb_gp1.Text = Me.GROUP_1_COL
                End If
                If Me.GROUP_2_COL.Trim.Length = 0 Then
                    Me.cmb_gp2.SelectedIndex = 0
                Else
                    Me.cmb_gp2.Text = Me.GROUP_2_COL
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetReportColHeader]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtblehider.Dispose()
        End Try
    End Sub

    Private Sub navbar_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navbar.LinkClicked
        ' The link Tag must hold a numeric format id. CInt throws on anything else, and this
        ' handler has no Try.
        Me._REP_FRM_ID = CInt(e.Link.Item.Tag)
        Me._REP_NAME = e.Link.Item.Caption
        ' The id, format and name are passed to the settings object before the saved values are
        ' read, so both refer to the newly chosen format.
        Me._SETTINGS.GetReportID = Me._REP_ID
        Me._SETTINGS.GetReportFormatID = Me._REP_FRM_ID
        Me._SETTINGS.GetReportName = Me._REP_NAME
        Call SetSavedValues()
    End Sub

    Private Sub SetSavedValues()
        Dim rep_m_vals As String
        Dim rep_acc_vals As String
        Dim gp1_vals As String
        Dim gp2_vals As String
        Dim rec_disp_vals As String
        Dim colmnumm_vals As Boolean
        Try
            'Get the paramter value from settings table in database.
            rep_m_vals = Me.common.GetSavedValues(Me._REP_FRM_ID, Me.CONN, GARRETRA.Common.Enumerations.SAVEDITEMS.BOOK)
            rep_acc_vals = Me.common.GetSavedValues(Me._REP_FRM_ID, Me.CONN, GARRETRA.Common.Enumerations.SAVEDITEMS.GROUP1)
            gp1_vals = Me.common.GetSavedValues(Me._REP_FRM_ID, Me.CONN, GARRETRA.Common.Enumerations.SAVEDITEMS.GROUP2)
            gp2_vals = Me.common.GetSavedValues(Me._REP_FRM_ID, Me.CONN, GARRETRA.Common.Enumerations.SAVEDITEMS.GROUP3)
            ' Only the stored text "1" checks the summary box.
            colmnumm_vals = IIf(Me.common.GetSavedValues(Me._REP_FRM_ID, Me.CONN, GARRETRA.Common.Enumerations.SAVEDITEMS.SUMMARY) = "1", True, False)
            rec_disp_vals = Me.common.GetSavedValues(Me._REP_FRM_ID, Me.CONN, GARRETRA.Common.Enumerations.SAVEDITEMS.REC_TYPE)

            If rep_m_vals.Trim.Length > 0 Then
                Me.txt_menu.SetEditValue(rep_m_vals)
            Else
                Me.txt_menu.SetEditValue("")
            End If

            ' Blank saved values fall back to "ACCOUNT" and "NONE", so values from a previously
            ' chosen format do not remain.
            If rep_acc_vals.Trim.Length > 0 Then
                Me.cmb_account.Text = rep_acc_vals
            Else
                Me.cmb_account.Text = "ACCOUNT"
            End If

            If gp1_vals.Trim.Length > 0 Then
                Me.cmb_gp1.Text = gp1_vals
            Else
                Me.cmb_gp1.Text = "NONE"
            End If
            If gp2_vals.Trim.Length > 0 Then
                Me.cmb_gp2.Text = gp2_vals
            Else
                Me.cmb_gp2.Text = "NONE"
            End If

            ' The record filter is changed only when a value was saved. Otherwise the current
            ' selection stays.
            If rec_disp_vals.Trim.Length > 0 Then
                Me.cmb_records.SetEditValue(rec_disp_vals)
            End If
            Me.chk_colmnsumm.Checked = colmnumm_vals

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetSavedValues", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub repselectionform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut needs Shift up. F3, F5 and F9 also need Ctrl up, while P, PageUp, PageDown
        ' and F need Ctrl down.
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F3 Then Call LoadProperties()
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F5 Then Me.btn_show.PerformClick()
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then Me.btn_close.PerformClick()

        If e.Control = True And e.Shift = False And e.KeyCode = Keys.P Then Me.btn_print.PerformClick()
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.PageUp Then Me.btn_prev.PerformClick()
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.PageDown Then Me.btn_next.PerformClick()
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.F Then
            ' Ctrl+F toggles the find panel based on whether it is visible now.
            If Me.lc_find.Visible Then
                Call ShowFind(False)
            Else
                Call ShowFind(True)
            End If
        End If
    End Sub

    Private Sub LoadProperties()
        If Me.GetRepotLoaded Then
            ' Delete is offered only when a format id is set, that is, when it is not 0.
            Me.btn_delete.Enabled = (Me._REP_FRM_ID <> 0)
            ' The property grid columns are set up before the settings data is filled into them.
            Me._SETTINGS.SetGrdColumns(Me.FLX_PRO)
            Me._SETTINGS.FillPropertyData(Me.FLX_PRO)
            Me.dp_property.Show()
        Else
            MessageBox.Show("There is no report loaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub FLX_PRO_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PRO.AfterEdit
        ' A duplicate caption is rejected by putting the column's own name back as its caption.
        If e.Col = Me.FLX_PRO.Cols.Item("col_caption").Index Then
            If CheckCaption(e.Row) Then
                MessageBox.Show("Column caption already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.FLX_PRO.Item(e.Row, "col_caption") = Me.FLX_PRO.GetDataDisplay(e.Row, "col_name")
            End If
        ElseIf e.Col = Me.FLX_PRO.Cols.Item("col_summ").Index Then
            ' A summary starting with "CON" makes the column a String. Any other summary makes it
            ' a Double, so SetReportColHeader then lists it only among the condition fields.
            Select Case Mid(Me.FLX_PRO.GetDataDisplay(e.Row, e.Col), 1, 3).ToUpper
                Case "CON"
                    Me.FLX_PRO.Item(e.Row, "col_dtype") = "String"
                Case Else
                    Me.FLX_PRO.Item(e.Row, "col_dtype") = "Double"
            End Select
        End If
    End Sub

    Private Sub FLX_PRO_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX_PRO.AfterRowColChange
        Try
            ' A negative row means there is no selection, so nothing is evaluated.
            If e.NewRange.r1 < 0 Then Exit Sub
            ' The button state changes only when the row changes. It is enabled when col_exp_index
            ' is above 0. Any error here is ignored, and the button keeps its previous state.
            If e.NewRange.r1 <> e.OldRange.r1 Then
                If Val(Me.FLX_PRO.GetDataDisplay(e.NewRange.r1, "col_exp_index")) > 0 Then
                    Me.btn_remexps.Enabled = True
                Else
                    Me.btn_remexps.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
