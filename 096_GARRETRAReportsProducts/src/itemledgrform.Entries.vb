' Builds a grouped ledger register in the flx grid from the rows of DTBLE_LEDGER, grouped on a
' column chosen through cmb_account and optionally sub-grouped by the columns chosen in cmb_gp1
' and cmb_gp2. LoadEntries reads the distinct group values from DTBLE_DATA and selects the
' matching ledger rows for each one. For each group it writes header rows (SetGrpHeader_0/1/2),
' detail rows (GenerateRegister, unless chk_colmnsumm is checked) and subtotal rows
' (SetGrpTotal_*), then ends with SetGrandTotal. The row index pLastRow is threaded through every
' call, and the shown helpers take it ByRef to set it to the row they just appended. SetGrpTotal_0
' also styles the row just above its own, so it depends on that order.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Reports.[interface]
Imports GARRETRA.Reports.[interface].Utils
Imports GARRETRA.Common.SLCommon
Imports GARRETRA.Common.GridReport
Imports DevExpress.XtraBars
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Partial Public Class itemledgrform
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True once the whole grid has been built, or False after showing the exception text.
    ''' In both cases the finally block hides the progress bar and disposes the group table.
    ''' </summary>
    Private Function LoadEntries() As Boolean

        Dim retVal As Boolean = False
        Dim myArr As DataRow()
        Dim CHILD_DT_SORT_NODE As DataRow() = Nothing

        ' Starts at the last fixed row, for example 0 with one fixed header row, so the first row
        ' appended becomes the first data row.
        Dim pLastRow As Integer = flx.Rows.Fixed - 1
        Dim GRP1ColName As String = GetColName(cmb_gp1.Text)
        Dim GRP2ColName As String = GetColName(cmb_gp2.Text)

        Dim _DATE_GROUP_TABLE As DataTable = New DataTable

        ' These defaults stay in force when cmb_account holds none of the listed texts, so
        ' grouping then falls back to AC_ID with the ACCOUNT header.
        Dim GROUPON_COLM_NAME As String = "AC_ID"
        Dim GROUPON_COLM_HEADER As String = "ACCOUNT"
        Dim SELECTED_PARENT_NODE_ID() As DataRow

        Try

            ' GROUPON_COLM_NAME is the key used in every row filter, and GROUPON_COLM_HEADER is
            ' the column shown as the group heading. An empty header means the key itself is
            ' shown, which is done only for MONTHS and COSHRT.
            Select Case cmb_account.Text.ToUpper()

                Case "ACCOUNT"
                    GROUPON_COLM_NAME = "AC_ID"
                    GROUPON_COLM_HEADER = "ACCOUNT"

                Case "A/C WITH ADD"
                    GROUPON_COLM_NAME = "AC_ID"
                    GROUPON_COLM_HEADER = "PARTYADD"

                Case "BROKER WITH ADD"
                    GROUPON_COLM_NAME = "BR_ID"
                    GROUPON_COLM_HEADER = "BROKERADD"

                Case "BROKER"
                    GROUPON_COLM_NAME = "BR_ID"
                    GROUPON_COLM_HEADER = "BROKER"

                Case "BILL DATE"
                    GROUPON_COLM_NAME = "BILLDT"
                    GROUPON_COLM_HEADER = ""

                Case "MONTH"
                    GROUPON_COLM_NAME = "MONTHS"
                    GROUPON_COLM_HEADER = ""

                Case "COMPANY"
                    GROUPON_COLM_NAME = "COSHRT"
                    GROUPON_COLM_HEADER = ""

            End Select

            ' Both branches build the same nesting. With txt_account empty, level-0 headings are
            ' written and absent sub-group values are skipped. With it filled, there are no
            ' level-0 headings, and every non-blank sub-group value gets a heading and subtotal.
            If txt_account.Text.Trim.Length = 0 Then

                If GROUPON_COLM_HEADER.Trim.Length > 0 Then
                    ' ToTable(True, ...) keeps the view's sort order, so the distinct key/heading
                    ' pairs come out ordered by heading text rather than by key.
                    DTBLE_DATA.DefaultView.Sort = GROUPON_COLM_HEADER
                    _DATE_GROUP_TABLE = DTBLE_DATA.DefaultView.ToTable(True, GROUPON_COLM_NAME, GROUPON_COLM_HEADER)
                Else
                    DTBLE_DATA.DefaultView.Sort = GROUPON_COLM_NAME
                    _DATE_GROUP_TABLE = DTBLE_DATA.DefaultView.ToTable(True, GROUPON_COLM_NAME)
                End If

                ShowProgress(True)

                ' One step per distinct group value, including groups that later turn out to have
                ' no ledger rows.
                pbar.Properties.Maximum = _DATE_GROUP_TABLE.Rows.Count
                pbar.Text = 0

                For Each ROW As DataRow In _DATE_GROUP_TABLE.Rows

                    ' These are all ledger rows of the current group. If there are none, the group
                    ' produces no output but still advances the progress bar.
                    myArr = DTBLE_LEDGER.Select(GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME) & "'")

                    If myArr.Length > 0 Then

                        ' For BILLDT, the heading is empty and the key is not MONTHS or COSHRT, so
                        ' no level-0 heading is written.
                        If GROUPON_COLM_HEADER.Trim.Length > 0 Then
                            SetGrpHeader_0(ROW(GROUPON_COLM_HEADER), pLastRow, GROUPON_COLM_HEADER)
                        Else
                            Select Case GROUPON_COLM_NAME.ToUpper
                                Case "MONTHS", "COSHRT"
                                    SetGrpHeader_0(ROW(GROUPON_COLM_NAME), pLastRow, GROUPON_COLM_NAME)
                                Case Else
                                    ' Not Possible
                            End Select
                        End If

                        ' Sub-grouping is turned off by the text NONE, and level 2 is only looked
                        ' at when level 1 is active.
                        If cmb_gp1.Text.ToUpper <> "NONE" Then

                            If cmb_gp2.Text.ToUpper <> "NONE" Then

                                Dim DTBL As DataTable = New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = GRP1ColName
                                ' The distinct level-1 values come from the whole ledger, not from
                                ' this group alone, so each value has to be filtered again against
                                ' the current group key.
                                DTBL = DTBLE_LEDGER.DefaultView.ToTable(True, GRP1ColName)

                                For Each GROUP1ROW As DataRow In DTBL.Rows

                                    ' Sub-group 1 values absent from this group get no heading or subtotal.
                                    Dim GROUP1_ROWS As DataRow() = DTBLE_LEDGER.Select(GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME).ToString.Replace("'", "''") & "' AND " & GRP1ColName & "='" & GROUP1ROW(GRP1ColName).ToString.Replace("'", "''") & "'")
                                    ' Replace doubles each single quote, so a value containing an
                                    ' apostrophe still forms a valid filter literal.
                                    If GROUP1_ROWS.Length = 0 Then Continue For

                                    ' A blank level-1 value gets no heading, but its rows are
                                    ' still listed and subtotalled.
                                    If GROUP1ROW(GRP1ColName).ToString.Trim.Length > 0 Then SetGrpHeader_1(GROUP1ROW(GRP1ColName), pLastRow, GRP1ColName)

                                    Dim DTBL2 As DataTable = New DataTable
                                    DTBLE_LEDGER.DefaultView.Sort = GRP2ColName
                                    ' This distinct level-2 list is rebuilt for every level-1
                                    ' value, although it always covers the whole ledger.
                                    DTBL2 = DTBLE_LEDGER.DefaultView.ToTable(True, GRP2ColName)

                                    For Each GROUP2ROW As DataRow In DTBL2.Rows

                                        ' The filter needs all three keys to match (level 2, level
                                        ' 1 and the main group), so each block holds only the rows
                                        ' that sit under every open heading.
                                        CHILD_DT_SORT_NODE = DTBLE_LEDGER.Select(GRP2ColName & "='" & GROUP2ROW(GRP2ColName).ToString.Replace("'", "''") & "' AND " & GRP1ColName & "='" & GROUP1ROW(GRP1ColName).ToString.Replace("'", "''") & "' AND " & GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME).ToString.Replace("'", "''") & "'")

                                        If CHILD_DT_SORT_NODE.Length > 0 Then

                                            ' The heading text is taken from the first matching
                                            ' row, because all of them share the same level-2
                                            ' value.
                                            SetGrpHeader_2(CHILD_DT_SORT_NODE(0)(GRP2ColName), pLastRow, GRP2ColName)
                                            ' When column summary is checked, only headings and
                                            ' totals appear and the detail rows are left out.
                                            If Not chk_colmnsumm.Checked Then GenerateRegister(CHILD_DT_SORT_NODE, pLastRow)
                                            SetGrpTotal_2(CHILD_DT_SORT_NODE, pLastRow)

                                        End If

                                    Next

                                    ' The level-1 subtotal comes after all of its level-2 blocks
                                    ' and is taken over every row of the level-1 value in this
                                    ' group.
                                    SetGrpTotal_1(GROUP1_ROWS, pLastRow)

                                    DTBL2.Dispose()

                                Next

                                DTBL.Dispose()

                            Else

                                Dim DTBL As DataTable = New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = GRP1ColName
                                DTBL = DTBLE_LEDGER.DefaultView.ToTable(True, GRP1ColName)

                                For Each GROUP1ROW As DataRow In DTBL.Rows

                                    ' Single sub-group level: a heading, the rows and a total are
                                    ' written only when the value occurs in this group.
                                    CHILD_DT_SORT_NODE = DTBLE_LEDGER.Select(GRP1ColName & "='" & GROUP1ROW(GRP1ColName) & "' AND " & GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME) & "'")

                                    If CHILD_DT_SORT_NODE.Length > 0 Then
                                        SetGrpHeader_1(GROUP1ROW(GRP1ColName), pLastRow, GRP1ColName)
                                        If Not chk_colmnsumm.Checked Then GenerateRegister(CHILD_DT_SORT_NODE, pLastRow)
                                        SetGrpTotal_1(CHILD_DT_SORT_NODE, pLastRow)
                                    End If

                                Next

                                DTBL.Dispose()

                            End If

                        Else    ' NO Group on Account

                            ' With no sub-grouping, the group's rows go straight into the grid,
                            ' followed by one total computed from the ledger by key value.
                            If Not chk_colmnsumm.Checked Then GenerateRegister(myArr, pLastRow)

                            ' BILLDT groups get no total in this branch, matching the missing
                            ' heading above.
                            If GROUPON_COLM_HEADER.Trim.Length > 0 Then
                                SetGrpTotal_0(GROUPON_COLM_NAME, ROW(GROUPON_COLM_NAME), pLastRow)
                            Else
                                Select Case GROUPON_COLM_NAME.ToUpper
                                    Case "MONTHS", "COSHRT"
                                        SetGrpTotal_0(GROUPON_COLM_NAME, ROW(GROUPON_COLM_NAME), pLastRow)
                                    Case Else
                                        ' Not Possible
                                End Select
                            End If


                        End If

                    End If

                    pbar.PerformStep()
                    ' DoEvents lets the form repaint the progress bar and the growing grid,
                    ' because this loop runs on the UI thread.
                    Application.DoEvents()
                Next

                ' The grand total is written once, after every group has been emitted.
                SetGrandTotal(pLastRow)

            Else

                If GROUPON_COLM_HEADER.Trim.Length > 0 Then
                    DTBLE_DATA.DefaultView.Sort = GROUPON_COLM_HEADER
                    _DATE_GROUP_TABLE = DTBLE_DATA.DefaultView.ToTable(True, GROUPON_COLM_NAME, GROUPON_COLM_HEADER)
                Else
                    DTBLE_DATA.DefaultView.Sort = GROUPON_COLM_NAME
                    _DATE_GROUP_TABLE = DTBLE_DATA.DefaultView.ToTable(True, GROUPON_COLM_NAME)
                End If

                ShowProgress(True)

                pbar.Properties.Maximum = _DATE_GROUP_TABLE.Rows.Count
                pbar.Text = 0

                For Each ROW As DataRow In _DATE_GROUP_TABLE.Rows

                    myArr = DTBLE_LEDGER.Select(GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME) & "'")

                    If myArr.Length > 0 Then

                        ' No level-0 heading is written in this branch, so groups are separated
                        ' only by their sub-group headings and totals.
                        If cmb_gp1.Text.ToUpper <> "NONE" Then

                            If cmb_gp2.Text.ToUpper <> "NONE" Then

                                Dim DTBL As DataTable = New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = GRP1ColName
                                DTBL = DTBLE_LEDGER.DefaultView.ToTable(True, GRP1ColName)

                                ' Unlike the first branch, level-1 values missing from this group
                                ' are not skipped. Each non-blank one still gets a heading and a
                                ' subtotal row.
                                For Each GROUP1ROW As DataRow In DTBL.Rows

                                    If GROUP1ROW(GRP1ColName).ToString.Trim.Length > 0 Then SetGrpHeader_1(GROUP1ROW(GRP1ColName), pLastRow, GRP1ColName)

                                    Dim DTBL2 As DataTable = New DataTable
                                    DTBLE_LEDGER.DefaultView.Sort = GRP2ColName
                                    DTBL2 = DTBLE_LEDGER.DefaultView.ToTable(True, GRP2ColName)

                                    For Each GROUP2ROW As DataRow In DTBL2.Rows

                                        CHILD_DT_SORT_NODE = DTBLE_LEDGER.Select(GRP2ColName & "='" & GROUP2ROW(GRP2ColName) & "' AND " & GRP1ColName & "='" & GROUP1ROW(GRP1ColName) & "' AND " & GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME) & "'")

                                        If CHILD_DT_SORT_NODE.Length > 0 Then
                                            SetGrpHeader_2(CHILD_DT_SORT_NODE(0)(GRP2ColName), pLastRow, GRP2ColName)
                                            If Not chk_colmnsumm.Checked Then GenerateRegister(CHILD_DT_SORT_NODE, pLastRow)
                                            SetGrpTotal_2(CHILD_DT_SORT_NODE, pLastRow)
                                        End If

                                    Next

                                    ' The subtotal filter is rebuilt inline here and covers the
                                    ' same rows as GROUP1_ROWS in the first branch.
                                    SetGrpTotal_1(DTBLE_LEDGER.Select(GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME) & "' AND " & GRP1ColName & "='" & GROUP1ROW(GRP1ColName) & "'"), pLastRow)

                                    DTBL2.Dispose()

                                Next

                                DTBL.Dispose()

                            Else

                                Dim DTBL As DataTable = New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = GRP1ColName
                                DTBL = DTBLE_LEDGER.DefaultView.ToTable(True, GRP1ColName)

                                For Each GROUP1ROW As DataRow In DTBL.Rows

                                    ' Here the column name is bracketed, which lets a name
                                    ' containing spaces parse in the filter.
                                    CHILD_DT_SORT_NODE = DTBLE_LEDGER.Select("[" & GRP1ColName & "]='" & GROUP1ROW(GRP1ColName) & "' AND " & GROUPON_COLM_NAME & "='" & ROW(GROUPON_COLM_NAME) & "'")

                                    If CHILD_DT_SORT_NODE.Length > 0 Then
                                        SetGrpHeader_1(GROUP1ROW(GRP1ColName), pLastRow, GRP1ColName)
                                        If Not chk_colmnsumm.Checked Then GenerateRegister(CHILD_DT_SORT_NODE, pLastRow)
                                        SetGrpTotal_1(CHILD_DT_SORT_NODE, pLastRow)
                                    End If

                                Next

                                DTBL.Dispose()

                            End If

                        Else    ' NO Group on Account

                            If Not chk_colmnsumm.Checked Then GenerateRegister(myArr, pLastRow)
                            ' A total is written for every key here, including BILLDT.
                            SetGrpTotal_0(GROUPON_COLM_NAME, ROW(GROUPON_COLM_NAME), pLastRow)

                        End If

                    End If

                    pbar.PerformStep()
                    Application.DoEvents()

                Next

                SetGrandTotal(pLastRow)

            End If

            retVal = True

        Catch ex As Exception
            retVal = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - LoadEntries", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            myArr = Nothing
            SELECTED_PARENT_NODE_ID = Nothing
            CHILD_DT_SORT_NODE = Nothing
            ' Disposes whichever group table ended up assigned. ShowProgress(False) runs even when
            ' an exception was caught.
            _DATE_GROUP_TABLE.Dispose()
            ShowProgress(False)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Appends a level-0 heading row and puts the same upper-cased text into every column, so the
    ''' cells can show as one band once merging is allowed. The band is bold 10pt on silver with no
    ''' border.
    ''' </summary>
    Private Sub SetGrpHeader_0(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal pColName As String)

        Try

            ' For MONTHS, the value is split on spaces and the third token is kept, so "a b c"
            ' gives "c". A value with fewer than three tokens throws, and the catch shows the
            ' message. Other values turn each "§" into " - ", so "X§Y" gives "X - Y".
            If pColName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")
            End If

            With flx

                ' Rows.Add.Index gives the new row's position, which is handed back through the
                ' ByRef argument to the next writer.
                pLastRow = .Rows.Add.Index

                For i As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, i) = pHeader.ToUpper.Trim
                Next

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Drawing.Font(Font.FontFamily, 10, Drawing.FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.BackColor = Drawing.Color.Silver
                .Rows(pLastRow).AllowMerging = True

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - SetGrpHeader_0", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Same layout as the level-0 heading, only on a Gainsboro background.
    ''' </summary>
    Private Sub SetGrpHeader_1(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal colName As String)

        Try

            If colName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")
            End If

            With flx

                pLastRow = .Rows.Add.Index

                For i As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, i) = pHeader.ToUpper.Trim
                Next

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Style = BorderStyleEnum.None
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Drawing.Font(Font.FontFamily, 10, Drawing.FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.BackColor = Drawing.Color.Gainsboro
                .Rows(pLastRow).AllowMerging = True

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - SetGrpHeader_1", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Level-2 heading: the text is prepared the same way, but the border is left at the grid's
    ''' default and the background is LightGray.
    ''' </summary>
    Private Sub SetGrpHeader_2(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal pColName As String)

        Try

            If pColName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")
            End If

            With flx

                pLastRow = .Rows.Add.Index
                For i As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, i) = pHeader.ToUpper.Trim
                Next

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Drawing.Font(Font.FontFamily, 10, Drawing.FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.BackColor = Drawing.Color.LightGray
                .Rows(pLastRow).AllowMerging = True

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - SetGrpHeader_2", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    ''' <summary>
    ''' Appends the level-0 total row. For each column, the calculation type from _SETTINGS decides
    ''' the cell. No type, or a type starting with CON, leaves the cell blank. Otherwise
    ''' DataTable.Compute aggregates the column over the ledger rows whose field equals fieldValue,
    ''' for example Sum([AMT]) with AC_ID='12'.
    ''' </summary>
    Private Sub SetGrpTotal_0(ByVal field As String, ByVal fieldValue As String, ByRef pLastRow As Integer)

        Dim oTotalValue As Double = 0
        Dim ColCalType As String = ""

        Try

            With flx

                pLastRow = .Rows.Add.Index

                For i As Integer = 0 To .Cols.Count - 1

                    ColCalType = _SETTINGS.GetColumnCalulationType(.Cols(i).Name)

                    If ColCalType.Trim.Length > 0 Then
                        ' Only the first three letters are compared, so any type beginning with
                        ' CON counts as a blank column.
                        Select Case Mid(ColCalType, 1, 3).ToUpper
                            Case "CON"
                                .Item(pLastRow, i) = ""
                                Continue For

                        End Select

                        ' The calculation type is used directly as the aggregate function name in
                        ' the expression, so it must be one that Compute accepts.
                        oTotalValue = DTBLE_LEDGER.Compute(ColCalType & "([" & .Cols(i).Name & "])", field & "='" & fieldValue & "'")

                        ' Double and decimal columns use the company decimal format. Every other
                        ' type is rounded to a whole number, so 12.6 shows as "13".
                        Select Case Mid(_SETTINGS.GetColumnDataType(.Cols(i).Name), 1, 3).ToUpper
                            Case "DOU", "DEC"
                                .Item(pLastRow, i) = oTotalValue.ToString(COMPANY_DESIMALS_FORMAT)
                            Case Else
                                .Item(pLastRow, i) = oTotalValue.ToString("0")
                        End Select

                    End If

                Next

                ' Merging is turned off so that the separate totals are not joined into one cell.
                .Rows(pLastRow).AllowMerging = False
                ' Borders are drawn on both sides of the row just above, which is the last detail
                ' row, or the heading when details are hidden.
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = BorderDirEnum.Both
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Drawing.Font(Font.FontFamily, 10, Drawing.FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = TextAlignEnum.RightCenter

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - SetGrpTotal_0", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

End Class
