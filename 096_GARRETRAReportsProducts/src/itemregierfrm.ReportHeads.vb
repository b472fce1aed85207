' Builds the on-screen report in the C1FlexGrid `flx` from the ledger table `DTBLE_LEDGER` and the
' stored column settings held in `_SETTINGS`. `CallReport` drives the build in a fixed order.
' First it optionally reloads data. Then `InitializeColumns` sizes the grid and seeds settings on
' first use. `SetComapnyHead` adds the heading rows and chains into `SetReportHead`.
' `SetReportColHeader` adds the caption row, applies the saved column layout and refills the
' grouping and condition combos. A single row index is passed ByRef through these calls so each
' heading row lands below the last one. The remaining handlers toggle editing, remember the chosen
' condition field and swap the show button for a progress bar.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports GARRETRA.Reports.Interface
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class itemregierfrm
    Inherits XtraForm

    ''' <summary>
    ''' An empty ColName fetches fresh data through `GetData` and `WriteDataTable` before building.
    ''' Any other value rebuilds the layout from the `DTBLE_LEDGER` already in memory. If either
    ''' fetch step returns False, nothing is built, but the navigation bar and show button are still
    ''' re-enabled below.
    ''' </summary>
    Private Sub CallReport(ByVal ColName As String)
        Try
            Dim RowPos As Integer = 0


            Call GetCompanyData()
            ' Clearing rows and columns first means every heading and caption row is added from
            ' index 0.
            flx.Rows.Count = 0
            flx.Cols.Count = 0
            Me.navbar.Enabled = False
            Me.btn_show.Enabled = False

            If ColName.Trim.Length = 0 Then
                If GetData() = True Then
                    DTBLE_LEDGER = New DataTable
                    If WriteDataTable() = True Then
                        Me.Cursor = Cursors.WaitCursor

                        ' The group combo texts are saved before `SetReportColHeader` clears and
                        ' refills those combos. It then reselects these saved values.
                        GROUP_1_COL = cmb_gp1.Text
                        GROUP_2_COL = cmb_gp2.Text

                        Me.btn_print.Enabled = False

                        Call InitializeColumns()
                        Call SetComapnyHead(RowPos)
                        Call SetReportColHeader(RowPos)

                        ' The settings object gets the current selections and the target grid and
                        ' progress bar before `LoadEntries`, which works from them.
                        _SETTINGS.Group1_Text = cmb_account.Text
                        _SETTINGS.Group1_Value = txt_account.Text
                        _SETTINGS.Group2_Text = cmb_gp1.Text
                        _SETTINGS.Group3_Text = cmb_gp2.Text
                        _SETTINGS.FlxGridReport = flx
                        _SETTINGS.ProgressBarCtrl = pbar
                        _SETTINGS.Summary = chk_colmnsumm.Checked
                        _SETTINGS.DesimalFormat = COMPANY_DESIMALS_FORMAT

                        _SETTINGS.LoadEntries()

                        chk_saveas.Checked = False
                        txt_name.Text = _REP_NAME
                        _SETTINGS.SetGrdColumns(FLX_PRO)
                        _SETTINGS.FillPropertyData(FLX_PRO)
                        Me.hideContainerRight.Enabled = True
                        Me.btn_proper.Enabled = True

                        ' `SetReportColHeader` cleared and refilled this combo's items. The last
                        ' chosen field, kept in Tag by the SelectedIndexChanged handler, is
                        ' written back so the condition survives a rebuild.
                        cmb_con_fields.Text = cmb_con_fields.Tag

                        Me.btn_print.Enabled = True

                        dp_property.Enabled = GetRepotLoaded()

                        DTBLE_LEDGER.Dispose()
                        Me.Cursor = Cursors.Default
                    End If
                End If
            Else

                ' This branch repeats the build steps of the fetch branch without calling
                ' `GetData` or `WriteDataTable`.
                Me.Cursor = Cursors.WaitCursor

                GROUP_1_COL = cmb_gp1.Text
                GROUP_2_COL = cmb_gp2.Text

                Me.btn_print.Enabled = False

                Call InitializeColumns()
                Call SetComapnyHead(RowPos)
                Call SetReportColHeader(RowPos)

                _SETTINGS.Group1_Text = cmb_account.Text
                _SETTINGS.Group1_Value = txt_account.Text
                _SETTINGS.Group2_Text = cmb_gp1.Text
                _SETTINGS.Group3_Text = cmb_gp2.Text
                _SETTINGS.FlxGridReport = flx
                _SETTINGS.ProgressBarCtrl = pbar
                _SETTINGS.Summary = chk_colmnsumm.Checked
                _SETTINGS.DesimalFormat = COMPANY_DESIMALS_FORMAT

                _SETTINGS.LoadEntries()

                chk_saveas.Checked = False
                txt_name.Text = _REP_NAME
                _SETTINGS.SetGrdColumns(FLX_PRO)
                _SETTINGS.FillPropertyData(FLX_PRO)
                Me.hideContainerRight.Enabled = True
                Me.btn_proper.Enabled = True

                cmb_con_fields.Text = cmb_con_fields.Tag

                Me.btn_print.Enabled = True

                dp_property.Enabled = GetRepotLoaded()

                DTBLE_LEDGER.Dispose()
                Me.Cursor = Cursors.Default

            End If
            Me.navbar.Enabled = True
            Me.btn_show.Enabled = True
            flx.Focus()
        Catch ex As Exception
            ' The cursor and the two controls disabled at the start are restored so the form stays
            ' usable after an error.
            Me.Cursor = Cursors.Default
            Me.navbar.Enabled = True
            Me.btn_show.Enabled = True
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [CallReport]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Sizes the grid to one column per ledger column and loads this form's stored settings. Only
    ''' when no settings exist yet does it save defaults and name and tag each grid column. When
    ''' settings exist, column names, captions and widths are applied later by `SetReportColHeader`.
    ''' </summary>
    Private Sub InitializeColumns()
        Dim RowPos As Integer = 0
        Dim SETT_COL_NAME As String

        Try
            With flx
                .Rows.Count = 0
                ' Despite its name, RowPos counts columns in this method. It is the grid column
                ' index matched to each ledger column in order.
                .Cols.Count = DTBLE_LEDGER.Columns.Count

                .Cols.Fixed = 0

                ' The Using block disposes the result-set helper once the settings have been read.
                Using _getResultSet As New [interface].GetResultSet

                    _SETTINGS.SettingsTable = _getResultSet.GetReportSettings(_REP_FRM_ID, CONN)

                    If _SETTINGS.SettingsTable.Rows.Count = 0 Then
                        ' Columns are described only if saving the default settings succeeds. On
                        ' failure the grid keeps its unnamed columns.
                        If _SETTINGS.SaveSettings(DTBLE_LEDGER, _REP_ID, _REP_FRM_ID, _REP_NAME) = True Then
                            For Each colCmn As DataColumn In DTBLE_LEDGER.Columns
                                .Cols(RowPos).Name = colCmn.ColumnName

                                ' The first three letters of the .NET type name pick the flag.
                                ' Double gives "DOU" and Decimal gives "DEC", so both get flag 1.
                                ' Int32 gives "INT" and String gives "STR", so both get flag 0.
                                SETT_COL_NAME = Mid(colCmn.DataType.Name.ToUpper, 1, 3)


                                If SETT_COL_NAME = "DOU" OrElse SETT_COL_NAME = "DEC" Then
                                    ' UserData is "name;caption;1;flag;type;index;width", and the
                                    ' flag is 1 for types starting with DOU or DEC. For example,
                                    ' String column ITEM_CODE at index 2, width 100, gives
                                    ' "ITEM_CODE;ITEM CODE;1;0;String;2;100".
                                    .Cols(RowPos).UserData = colCmn.ColumnName & ";" & colCmn.ColumnName.Replace("_", " ") & ";1;1;" & colCmn.DataType.Name & ";" & RowPos.ToString & ";" & .Cols(RowPos).Width.ToString
                                Else
                                    ' The width stored is the grid column's width at this moment,
                                    ' before any saved width has been applied.
                                    .Cols(RowPos).UserData = colCmn.ColumnName & ";" & colCmn.ColumnName.Replace("_", " ") & ";1;0;" & colCmn.DataType.Name & ";" & RowPos.ToString & ";" & .Cols(RowPos).Width.ToString
                                End If

                                ' Columns whose names contain an underscore start hidden. For
                                ' example, "ITEM_CODE" is hidden while "QTY" is shown.
                                .Cols(RowPos).Visible = Not colCmn.ColumnName.Contains("_")

                                RowPos += 1
                            Next
                        End If
                    End If

                End Using
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - InitializeColumns", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Adds the company title row, and for a real company an address row too, then hands the same
    ''' row counter to `SetReportHead`. On return, pLastRow holds the index of the last row added.
    ''' </summary>
    Private Sub SetComapnyHead(ByRef pLastRow As Integer)
        Try
            With flx

                pLastRow = .Rows.Add.Index
                ' COMPANY_ID 0 takes the title from the company combo. Any other value reads row 0
                ' of `DTBLE_COMPANY`, which `GetCompanyData` loads at the start of `CallReport`.
                If COMPANY_ID = 0 Then
                    ' Every cell gets the same text and the row allows merging. Where the grid
                    ' merges cells, equal neighbours join into one centred title across the full
                    ' width.
                    For i As Integer = 0 To .Cols.Count - 1
                        .Item(pLastRow, i) = cmb_comp.Text.ToUpper
                    Next

                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 16, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                    .Rows(pLastRow).Height = 30
                Else
                    For i As Integer = 0 To .Cols.Count - 1
                        .Item(pLastRow, i) = DTBLE_COMPANY.Rows(0).Item("CO_NAME").ToString.Trim.ToUpper
                    Next
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 16, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                    .Rows(pLastRow).Height = 30

                    pLastRow = .Rows.Add.Index
                    For i As Integer = 0 To .Cols.Count - 1
                        ' The address parts are joined with single spaces and only the outer ends
                        ' are trimmed. An empty middle part, such as a blank ADD2, leaves a double
                        ' space between its neighbours.
                        .Item(pLastRow, i) = (DTBLE_COMPANY.Rows(0).Item("ADD1").ToString.Trim.ToUpper & " " & DTBLE_COMPANY.Rows(0).Item("ADD2").ToString.Trim.ToUpper & " " & DTBLE_COMPANY.Rows(0).Item("ADD3").ToString.Trim.ToUpper & " " & _
                                              DTBLE_COMPANY.Rows(0).Item("CITY").ToString.Trim.ToUpper & " " & DTBLE_COMPANY.Rows(0).Item("STATE").ToString.Trim.ToUpper).Trim
                    Next
                    .Rows(pLastRow).Height = 20

                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 10)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True

                End If
            End With

            Call SetReportHead(pLastRow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetComapnyHead", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Adds the account rows when an account is entered, then always adds a report name row and a
    ''' period row. Each row is filled across all columns for merging.
    ''' </summary>
    Private Sub SetReportHead(ByRef pLastRow As Integer)
        Dim lpPeriod As String = ""

        Try

            ' The dates are used exactly as typed in the two date boxes, with no reformatting.
            lpPeriod = "Period " & txt_frm_dt.Text & " to " & txt_to_dt.Text


            With flx

                If txt_account.Text.Trim.Length > 0 Then
                    pLastRow = .Rows.Add.Index
                    For i As Integer = 0 To .Cols.Count - 1
                        .Item(pLastRow, i) = txt_account.Text.ToUpper
                    Next
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
                    .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True

                    ' The party address row can only appear under an account row, and only when
                    ' `PARTY_ADDRESS` is not blank.
                    If PARTY_ADDRESS.Trim.Length > 0 Then
                        pLastRow = .Rows.Add.Index
                        For i As Integer = 0 To .Cols.Count - 1
                            .Item(pLastRow, i) = PARTY_ADDRESS
                        Next
                        .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Regular)
                        .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                        .Rows(pLastRow).AllowMerging = True
                    End If

                End If

                pLastRow = .Rows.Add.Index
                For i As Integer = 0 To .Cols.Count - 1
                    ' A blank menu box gives, for example, "STOCK - ALL" for a report named
                    ' "Stock". Menu text "Tiles" gives "STOCK - TILES".
                    .Item(pLastRow, i) = _REP_NAME.ToUpper & IIf(txt_menu.Text.Trim.Length = 0, " - ALL", " - " & txt_menu.Text.ToUpper.Trim)
                Next
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

                pLastRow = .Rows.Add.Index
                For i As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, i) = lpPeriod
                Next
                ' The horizontal border on the period row separates the headings from the caption
                ' row that follows.
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetReportHead]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Clearing the field also clears the operator and value, so no half-built condition remains.
    ''' The Tag copy lets `CallReport` restore the selection after the list is refilled.
    ''' </summary>
    Private Sub cmb_con_fields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_con_fields.SelectedIndexChanged
        If cmb_con_fields.Text.Trim.Length = 0 Then
            cmb_operator.Text = ""
            txt_condition.Text = ""
        End If
        cmb_con_fields.Tag = cmb_con_fields.Text
    End Sub

    ''' <summary>
    ''' AutoSearch is switched off while editing so that typing edits cells instead of jumping to
    ''' matching rows. Until `SetReportColHeader` has built the context menu, the DELROW and DELCOL
    ''' lookups return Nothing. The resulting exception is caught and reported as data not loaded.
    ''' </summary>
    Private Sub chk_editable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_editable.CheckedChanged
        Try
            If chk_editable.Checked = True Then
                flx.AllowEditing = True
                flx.AutoSearch = AutoSearchEnum.None
                cmstrip.Items("DELROW").Enabled = True
                cmstrip.Items("DELCOL").Enabled = True
            Else
                flx.AllowEditing = False
                flx.AutoSearch = AutoSearchEnum.FromCursor
                cmstrip.Items("DELROW").Enabled = False
                cmstrip.Items("DELCOL").Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show("Data not loaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the context menu and, when stored settings exist, adds the caption row. It syncs
    ''' settings with the ledger columns, lays out grid columns in settings order and refills the
    ''' grouping and condition combos. It then freezes all heading rows.
    ''' </summary>
    Private Sub SetReportColHeader(ByRef pLastRow As Integer)
        Dim iFlgWidth As Integer = 0
        Dim pDtbleSettings As DataTable = New DataTable
        Try

            cmstrip.Items.Clear()
            _SETTINGS.AddContextMenus(cmstrip, "DELROW", "&Delete Selected Rows", True, chk_colmnsumm.Checked)
            _SETTINGS.AddContextMenus(cmstrip, "DELCOL", "&Clear Current Column Data", True, chk_colmnsumm.Checked)

            With flx

                If _SETTINGS.SettingsTable.Rows.Count > 0 Then

                    cmb_gp1.Properties.BeginUpdate()
                    cmb_gp2.Properties.BeginUpdate()
                    cmb_con_fields.Properties.BeginUpdate()

                    cmb_gp1.Properties.Items.Clear()
                    cmb_gp2.Properties.Items.Clear()
                    cmb_con_fields.Properties.Items.Clear()

                    cmb_gp1.Properties.Items.Add("NONE")
                    cmb_gp2.Properties.Items.Add("NONE")
                    cmb_con_fields.Properties.Items.Add("")

                    ' The caption row is added only when settings rows exist. Otherwise pLastRow
                    ' still points at the period row, and the styling and fixed-row count below
                    ' apply to that row.
                    pLastRow = .Rows.Add.Index
                    ' Ledger columns missing from the settings are added first. Settings whose
                    ' column is absent from the ledger are then marked to hide, after earlier
                    ' marks are reset.
                    For Each dataColumn As DataColumn In DTBLE_LEDGER.Columns
                        If Not _SETTINGS.CheckSettingsRowExist(dataColumn.ColumnName) Then
                            _SETTINGS.AddColumn(dataColumn, _REP_ID, _REP_FRM_ID, _REP_NAME)
                        End If
                    Next

                    _SETTINGS.ResetMarkedSettingRows()

                    pDtbleSettings = _SETTINGS.SettingsTable
                    For Each rowSettings As DataRow In pDtbleSettings.Rows
                        If Not _SETTINGS.CheckDataColumnExist(rowSettings.Item("col_name"), DTBLE_LEDGER) Then
                            Call _SETTINGS.MarkSettingsRowToHide(rowSettings.Item("col_name"))
                        End If
                    Next

                    For Each row As DataRow In _SETTINGS.SettingsTable.Rows

                        ' Val turns an empty or non-numeric omit flag into 0, so such rows are
                        ' laid out. iFlgWidth advances only for rows kept here, so grid columns
                        ' follow settings order with omitted rows skipped.
                        If Val(row.Item("col_omit_flag")) = 0 Then
                            .Cols(iFlgWidth).Name = row.Item("col_name")
                            .Item(pLastRow, iFlgWidth) = row.Item("col_caption")
                            .Cols(iFlgWidth).Visible = IIf(row.Item("col_visible").ToString = "1", True, False)
                            .Cols(iFlgWidth).Width = Val(row.Item("col_width"))

                            If row.Item("col_name").ToString.Contains("_") = False Then

                                ' Only non-numeric columns without an underscore are offered for
                                ' grouping and conditions, listed by caption. Double and Decimal
                                ' columns are left out, while Int32 ("INT") columns are included.
                                Select Case Mid(row.Item("col_dtype").ToString.ToUpper, 1, 3)
                                    Case "DOU", "DEC"

                                    Case Else
                                        cmb_gp1.Properties.Items.Add(row.Item("col_caption"))
                                        cmb_gp2.Properties.Items.Add(row.Item("col_caption"))

                                        cmb_con_fields.Properties.Items.Add(row.Item("col_caption"))
                                End Select
                            End If

                            iFlgWidth += 1
                        End If

                    Next
                End If

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Font.FontFamily, 9, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' Every heading row up to the caption row becomes fixed. For example, company
                ' title, address, report name, period and caption occupy rows 0 to 4, so Fixed is
                ' 5.
                .Rows.Fixed = pLastRow + 1

                cmb_gp1.Properties.EndUpdate()
                cmb_gp2.Properties.EndUpdate()
                cmb_con_fields.Properties.EndUpdate()

                ' A blank saved group selects the first item, "NONE". Otherwise the saved caption
                ' captured in `CallReport` is reselected from the refilled list.
                If GROUP_1_COL.Trim.Length = 0 Then
                    cmb_gp1.SelectedIndex = 0
                Else
                    cmb_gp1.SelectedItem = GROUP_1_COL
                End If

                If GROUP_2_COL.Trim.Length = 0 Then
                    cmb_gp2.SelectedIndex = 0
                Else
                    cmb_gp2.SelectedItem = GROUP_2_COL
                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetReportColHeader]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pDtbleSettings.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the show button for the progress bar, or back, and resets the bar's text to 0.
    ''' `Application.DoEvents` lets the change paint before long work continues on the UI thread.
    ''' </summary>
    Private Sub ShowProgress(ByVal pShow As Boolean)
        Try
            btn_show.Visible = Not pShow
            pbar.Visible = pShow

            pbar.Text = 0
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowProgress]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


End Class
