' Builds the title block and column header at the top of the flx grid, and handles a few form
' controls around it. SetComapnyHead adds the company rows, then calls SetReportHead for the
' account, report-name and period rows. SetReportColHeader then adds the column-caption row from
' _SETTINGS and DTBLE_LEDGER, fixes every row up to it, and refills the grouping and condition
' combos. The ByRef pLastRow is carried through each builder so that each one appends below the
' last row written. Each builder catches its own exceptions and reports them in a message box
' rather than passing them up.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports GARRETRA.Reports.[interface]
Imports System.Data.OleDb
Imports GARRETRA.Common

Partial Public Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm




#Region "Form Level Variables"
#End Region

    ''' <summary>
    ''' Adds the company banner rows and leaves pLastRow on the last one added, then continues into
    ''' SetReportHead. A failure shows its message, and the report-head rows are then skipped.
    ''' </summary>
    Private Sub SetComapnyHead(ByRef pLastRow As Integer)

        Try
            With Me.flx
                pLastRow = .Rows.Add().Index
                ' With COMPANY_ID 0 the banner is just the combo's text with no address row;
                ' otherwise the name and address come from the first row of DTBLE_COMPANY, which
                ' must have at least one row.
                If COMPANY_ID = 0 Then
                    ' The same text goes into every column so that, with row merging allowed, the
                    ' equal adjacent cells can be drawn as one centred banner across the grid.
                    For i As Integer = 0 To .Cols.Count - 1
                        .Item(pLastRow, i) = Me.cmb_comp.Text.ToUpper
                    Next

                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 16, FontStyle.Bold)
                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                    .Rows(pLastRow).Height = 30

                Else

                    For i As Integer = 0 To .Cols.Count - 1
                        .Item(pLastRow, i) = Me.DTBLE_COMPANY.Rows(0)("CO_NAME").ToString.Trim.ToUpper
                    Next

                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 16, FontStyle.Bold)
                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                    .Rows(pLastRow).Height = 30

                    ' This is a second row holding the address, in a smaller font and shorter row.
                    pLastRow = .Rows.Add().Index

                    For i As Integer = 0 To .Cols.Count - 1
                        ' Only the outer ends are trimmed, so an empty part leaves a double space
                        ' inside, for example ADD1 "A", ADD2 "", ADD3 "B", CITY "C", STATE "D"
                        ' gives "A  B C D".
                        .Item(pLastRow, i) = (Me.DTBLE_COMPANY.Rows(0)("ADD1").ToString.Trim.ToUpper & " " & Me.DTBLE_COMPANY.Rows(0)("ADD2").ToString.Trim.ToUpper & " " & Me.DTBLE_COMPANY.Rows(0)("ADD3").ToString.Trim.ToUpper & " " & Me.DTBLE_COMPANY.Rows(0)("CITY").ToString.Trim.ToUpper & " " & Me.DTBLE_COMPANY.Rows(0)("STATE").ToString.Trim.ToUpper).Trim

                    Next

                    .Rows(pLastRow).Height = 20

                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10)
                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True
                End If


            End With

            ' pLastRow now points at the last company row, so the report-head rows follow directly
            ' below it.
            SetReportHead(pLastRow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetComapnyHead", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Appends the optional account and party-address rows, then the report-name row and the period
    ''' row, moving pLastRow to each new row in turn.
    ''' </summary>
    Private Sub SetReportHead(ByRef pLastRow As Integer)
        Dim MES As String = ""

        Try

            MES = "Period " & Me.txt_frm_dt.Text & " to " & Me.txt_to_dt.Text

            With Me.flx
                ' The account row, and the party-address row under it, appear only when an account
                ' was entered; an address without an account is never shown.
                If (txt_account.Text.Trim.Length > 0) Then
                    pLastRow = .Rows.Add().Index


                    For i As Integer = 0 To .Cols.Count - 1
                        .Item(pLastRow, i) = txt_account.Text.ToUpper
                    Next

                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                    Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                    .Rows(pLastRow).AllowMerging = True

                    If (PARTY_ADDRESS.Trim.Length > 0) Then
                        pLastRow = .Rows.Add().Index

                        For i As Integer = 0 To .Cols.Count - 1
                            .Item(pLastRow, i) = PARTY_ADDRESS
                        Next

                        Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Regular)
                        Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                        .Rows(pLastRow).AllowMerging = True


                    End If

                End If


                pLastRow = .Rows.Add().Index

                For i As Integer = 0 To .Cols.Count - 1
                    ' An empty menu box gives, for example, "LEDGER - ALL", while a menu text of
                    ' "tea" gives "LEDGER - TEA".
                    .Item(pLastRow, i) = Me._REP_NAME.ToUpper & IIf(Me.txt_menu.Text.Trim.Length = 0, " - ALL", " - " & Me.txt_menu.Text.ToUpper.Trim)
                Next

                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

                pLastRow = .Rows.Add().Index

                For i As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, i) = MES
                Next

                ' The period row is the last title row; SetReportColHeader puts the caption row
                ' right after it.
                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Vertical
                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Rows(pLastRow).AllowMerging = True

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetReportHead]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Clearing the condition field also blanks the operator and condition value, so no stale
    ''' filter parts are left behind.
    ''' </summary>
    Private Sub cmb_con_fields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_con_fields.SelectedIndexChanged
        If (Me.cmb_con_fields.Text.Trim.Length = 0) Then
            Me.cmb_operator.Text = ""
            Me.txt_condition.Text = ""
        End If

        ' Tag keeps the chosen field's caption text for code that reads the selection later.
        Me.cmb_con_fields.Tag = Me.cmb_con_fields.Text
    End Sub

    ''' <summary>
    ''' Switches the grid between edit mode and browse mode, and enables the row-delete and
    ''' column-clear menu items only while editing.
    ''' </summary>
    Private Sub chk_editable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_editable.CheckedChanged
        Try
            If Me.chk_editable.Checked = True Then
                Me.flx.AllowEditing = True
                ' Type-ahead search is turned off while editing so that keystrokes go to the cell
                ' editor; in browse mode it searches from the cursor.
                Me.flx.AutoSearch = AutoSearchEnum.None

                Me.cmstrip.Items("DELROW").Enabled = True
                Me.cmstrip.Items("DELCOL").Enabled = True
            Else
                Me.flx.AllowEditing = False
                Me.flx.AutoSearch = AutoSearchEnum.FromCursor

                Me.cmstrip.Items("DELROW").Enabled = False
                Me.cmstrip.Items("DELCOL").Enabled = False
            End If

        Catch ex As Exception
            ' The DELROW and DELCOL items exist only after SetReportColHeader has built the menu.
            ' Before that, the key lookup yields Nothing, the property access throws, and this
            ' message is shown.
            MessageBox.Show("Data not loaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the column-caption row, maps each non-omitted settings row onto the next grid column,
    ''' and fixes all title rows. It also refills the group and condition combos with the captions
    ''' that qualify.
    ''' </summary>
    Private Sub SetReportColHeader(ByRef pLastRow As Integer)
        Dim colPos As Integer = 0
        Dim dtColSettings As New System.Data.DataTable

        Try

            ' The context menu is rebuilt from scratch on each call, so the two items are never
            ' added twice.
            Me.cmstrip.Items.Clear()

            Me._SETTINGS.AddContextMenus(cmstrip, "DELROW", "&Delete Selected Rows", True, Me.chk_colmnsumm.Checked)
            Me._SETTINGS.AddContextMenus(cmstrip, "DELCOL", "&Clear Current Column Data", True, Me.chk_colmnsumm.Checked)

            With Me.flx
                ' With an empty settings table no caption row is added, so the styling and
                ' fixed-row count below fall on the row pLastRow already points to.
                If (Me._SETTINGS.SettingsTable.Rows.Count > 0) Then
                    Me.cmb_gp1.Properties.BeginUpdate()
                    Me.cmb_gp2.Properties.BeginUpdate()
                    Me.cmb_con_fields.Properties.BeginUpdate()

                    Me.cmb_gp1.Properties.Items.Clear()
                    Me.cmb_gp2.Properties.Items.Clear()
                    Me.cmb_con_fields.Properties.Items.Clear()

                    ' Index 0 of each group combo is "NONE" and of the condition combo is blank,
                    ' which the selection code below relies on for "no grouping".
                    Me.cmb_gp1.Properties.Items.Add("NONE")
                    Me.cmb_gp2.Properties.Items.Add("NONE")
                    Me.cmb_con_fields.Properties.Items.Add("")

                    pLastRow = .Rows.Add().Index

                    ' Any ledger column with no settings row gets one first, so new query columns
                    ' still appear in the grid.
                    For Each col As System.Data.DataColumn In Me.DTBLE_LEDGER.Columns
                        If (Me._SETTINGS.CheckSettingsRowExist(col.ColumnName) = False) Then
                            Me._SETTINGS.AddColumn(col, Me._REP_ID, Me._REP_FRM_ID, Me._REP_NAME)
                        End If
                    Next

                    ' Old marks are cleared first; then settings rows whose column is no longer in
                    ' DTBLE_LEDGER are marked to hide.
                    Me._SETTINGS.ResetMarkedSettingRows()

                    dtColSettings = Me._SETTINGS.SettingsTable

                    For Each row As System.Data.DataRow In dtColSettings.Rows
                        If (Me._SETTINGS.CheckDataColumnExist(row("col_name"), Me.DTBLE_LEDGER) = False) Then
                            Me._SETTINGS.MarkSettingsRowToHide(row("col_name"))
                        End If

                    Next

                    For Each row As System.Data.DataRow In Me._SETTINGS.SettingsTable.Rows
                        ' colPos advances only for non-omitted rows, so grid columns are filled
                        ' left to right in settings order with no gaps.
                        If (Val(row("col_omit_flag")) = 0) Then
                            .Cols(colPos).Name = row("col_name")
                            .Cols(colPos).Item(pLastRow) = row("col_caption")
                            .Cols(colPos).Visible = IIf(row("col_visible").ToString = "1", True, False)
                            .Cols(colPos).Width = Val(row("col_width"))

                            ' Names with an underscore, and types whose first three letters are
                            ' DOU or DEC, are kept out of the combos. For example, "Decimal" gives
                            ' "DEC" and is skipped, while "String" gives "STR" and is added.
                            If Not (row("col_name").ToString.Contains("_")) Then
                                Select Case Mid(row("col_dtype").ToString.ToUpper, 1, 3)
                                    Case "DOU", "DEC"
                                    Case Else
                                        Me.cmb_gp1.Properties.Items.Add(row("col_caption"))
                                        Me.cmb_gp2.Properties.Items.Add(row("col_caption"))

                                        Me.cmb_con_fields.Properties.Items.Add(row("col_caption"))
                                End Select
                            End If

                            colPos = colPos + 1
                        End If
                    Next

                End If

                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Horizontal
                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                Me.flx.GetCellRange(pLastRow, 0, pLastRow, Me.flx.Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' Every row through the caption row becomes fixed and stays in place while
                ' scrolling. For example, a head starting at row 0 with rows 0 to 4 gives Fixed =
                ' 5.
                .Rows.Fixed = pLastRow + 1

                Me.cmb_gp1.Properties.EndUpdate()
                Me.cmb_gp2.Properties.EndUpdate()
                Me.cmb_con_fields.Properties.EndUpdate()


                ' A blank stored group column falls back to the "NONE" entry at index 0; otherwise
                ' the stored caption is selected.
                If (Me.GROUP_1_COL.Trim.Length = 0) Then
                    Me.cmb_gp1.SelectedIndex = 0
                Else
                    Me.cmb_gp1.SelectedItem = Me.GROUP_1_COL
                End If

                If (Me.GROUP_2_COL.Trim.Length = 0) Then
                    Me.cmb_gp2.SelectedIndex = 0
                Else
                    Me.cmb_gp2.SelectedItem = Me.GROUP_2_COL

                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetReportColHeader]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dtColSettings.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the Show button for the progress bar while work runs, and back again afterwards.
    ''' </summary>
    Private Sub ShowProgress(ByVal pShow As Boolean)
        Try
            Me.btn_show.Visible = Not (pShow)
            Me.pbar.Visible = pShow
            Me.pbar.Text = 0
            ' Pending window messages are processed so the swap paints at once, before the
            ' caller's long work holds up the UI thread.
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowProgress]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
