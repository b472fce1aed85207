' Builds a grouped register in the flx grid from the rows of DTBLE_LEDGER. LoadEntries picks an
' outer grouping from cmb_account and takes its distinct values from DTBLE_DATA. For each value it
' selects the matching ledger rows and can nest up to two sub-groups chosen in cmb_gp1 and
' cmb_gp2. The shown header and total methods each append one row to flx and write that row's
' index back through the ByRef lastRow, which all the calls share, so the rows stack in call
' order. GenerateRegister is skipped when chk_colmnsumm is checked, which leaves only headers and
' totals.
Imports GARRETRA.Reports.[interface]
Imports System.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar

Partial Public Class itemregierfrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True once the whole grid has been built. On any exception it shows the message and
    ''' returns False. lastRow starts at the last fixed row, so with one fixed header row it is 0,
    ''' and each helper overwrites it with the index of the row it adds.
    ''' </summary>
    Private Function LoadEntries() As Boolean
        Dim loadEntriesRet As Boolean = False
        Dim lastRow As Integer = flx.Rows.Fixed - 1
        Dim groupingColumnNAME1 As String
        Dim groupingColumnNAME2 As String
        ' GetColName turns the sub-group combo text into a column name. The later "NONE" checks
        ' test the combo text itself, not this result.
        groupingColumnNAME1 = GetColName(cmb_gp1.Text)
        groupingColumnNAME2 = GetColName(cmb_gp2.Text)

        Dim dRows() As DataRow
        Dim dRows1() As DataRow
        Dim dRows2() As DataRow

        Dim tempTble As New DataTable

        ' These defaults match the "ACCOUNT" case, so if cmb_account holds unmatched text the
        ' grouping stays on AC_ID and ACCOUNT.
        Dim groupingColumn1 As String = "AC_ID"
        Dim groupingColumn2 As String = "ACCOUNT"


        Try

            ' Each choice gives an ID column, used in every row filter, and an optional display
            ' column, used as the header text. An empty groupingColumn2 means the ID column also
            ' serves as the label.
            Select Case cmb_account.Text.ToUpper
                Case "ACCOUNT"
                    groupingColumn1 = "AC_ID"
                    groupingColumn2 = "ACCOUNT"
                Case "A/C WITH ADD"
                    groupingColumn1 = "AC_ID"
                    groupingColumn2 = "PARTYADD"
                Case "BROKER WITH ADD"
                    groupingColumn1 = "BR_ID"
                    groupingColumn2 = "BROKERADD"
                Case "BROKER"
                    groupingColumn1 = "BR_ID"
                    groupingColumn2 = "BROKER"
                Case "BILL DATE"
                    groupingColumn1 = "BILLDT"
                    groupingColumn2 = ""
                Case "MONTH"
                    groupingColumn1 = "MONTHS"
                    groupingColumn2 = ""
                Case "COMPANY"
                    groupingColumn1 = "COSHRT"
                    groupingColumn2 = ""
            End Select

            ' Both branches walk the same groups. When txt_account is filled, no outer header is
            ' written, and with no sub-groups the outer total is written for every grouping,
            ' BILLDT included.
            If (txt_account.Text.Trim.Length = 0) Then

                If (groupingColumn2.Trim.Length > 0) Then
                    ' The view is sorted before ToTable(True, ...) so the distinct ID and name
                    ' pairs come out in name order. Groups therefore appear alphabetically by
                    ' display name, not by ID.
                    DTBLE_DATA.DefaultView.Sort = groupingColumn2
                    tempTble = DTBLE_DATA.DefaultView.ToTable(True, groupingColumn1, groupingColumn2)
                Else
                    DTBLE_DATA.DefaultView.Sort = groupingColumn1
                    tempTble = DTBLE_DATA.DefaultView.ToTable(True, groupingColumn1)
                End If

                ShowProgress(True)
                ' The bar gets one step per distinct outer value, including values that end up
                ' with no ledger rows.
                pbar.Properties.Maximum = tempTble.Rows.Count
                pbar.Text = 0

                For Each row As DataRow In tempTble.Rows

                    ' The value is wrapped in quotes to build a DataTable filter expression. If no
                    ' ledger rows match, the value writes nothing but still advances the progress
                    ' bar.
                    dRows = DTBLE_LEDGER.Select(groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'")

                    If (dRows.Length > 0) Then

                        ' The outer header shows the display column when there is one. Without
                        ' one, only MONTHS and COSHRT get a header, so a BILL DATE grouping has
                        ' none.
                        If (groupingColumn2.Trim.Length > 0) Then
                            SetGrpHeader_0(row(groupingColumn2), lastRow, groupingColumn2)
                        Else
                            Select Case groupingColumn1.ToUpper
                                Case "MONTHS", "COSHRT"
                                    SetGrpHeader_0(row(groupingColumn1), lastRow, groupingColumn1)
                                Case Else

                            End Select
                        End If

                        If cmb_gp1.Text.ToUpper <> "NONE" Then
                            If cmb_gp2.Text.ToUpper <> "NONE" Then
                                ' The distinct level-1 values come from the whole ledger, not only
                                ' this outer value's rows. Any non-blank level-1 value therefore
                                ' gets a header, and SetGrpTotal_1 is called for it, even when no
                                ' rows match under this outer value.
                                Dim tbl1 As New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = groupingColumnNAME1
                                tbl1 = DTBLE_LEDGER.DefaultView.ToTable(True, groupingColumnNAME1)
                                For Each srow1 As DataRow In tbl1.Rows

                                    If srow1(groupingColumnNAME1).ToString.Trim.Length > 0 Then
                                        SetGrpHeader_1(srow1(groupingColumnNAME1), lastRow, groupingColumnNAME1)
                                    End If

                                    Dim tbl As New DataTable
                                    DTBLE_LEDGER.DefaultView.Sort = groupingColumnNAME2
                                    tbl = DTBLE_LEDGER.DefaultView.ToTable(True, groupingColumnNAME2)
                                    For Each srow As DataRow In tbl.Rows
                                        ' The filter needs all three values to match: level 2,
                                        ' level 1 and outer. Single quotes in the sub-group values
                                        ' are doubled so the filter parser reads them as literal
                                        ' text, for example O'Neil becomes 'O''Neil'.
                                        dRows2 = DTBLE_LEDGER.Select(groupingColumnNAME2 & "='" & srow(groupingColumnNAME2).ToString.Replace("'", "''") & "' AND " & groupingColumnNAME1 & "='" & srow1(groupingColumnNAME1).ToString.Replace("'", "''") & "' AND " & groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'")
                                        If dRows2.Length > 0 Then
                                            ' The level-2 header takes its text from the first
                                            ' matched row.
                                            SetGrpHeader_2(dRows2(0)(groupingColumnNAME2), lastRow, groupingColumnNAME2)
                                            If Not chk_colmnsumm.Checked Then
                                                GenerateRegister(dRows2, lastRow)
                                            End If
                                            SetGrpTotal_2(dRows2, lastRow)
                                        End If
                                    Next
                                    ' The level-1 total covers every row for this outer value and
                                    ' level-1 value, across all level-2 values, and is written
                                    ' after all the level-2 blocks.
                                    SetGrpTotal_1(DTBLE_LEDGER.Select(groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'" & " AND " & groupingColumnNAME1 & "=" & "'" & srow1(groupingColumnNAME1).ToString.Replace("'", "''") & "'"), lastRow)
                                    tbl.Dispose()

                                Next
                                tbl1.Dispose()
                            Else
                                ' With one sub-group, a header and a total are written only for
                                ' level-1 values that have rows under this outer value.
                                Dim tbl As New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = groupingColumnNAME1
                                tbl = DTBLE_LEDGER.DefaultView.ToTable(True, groupingColumnNAME1)
                                For Each srow As DataRow In tbl.Rows
                                    dRows2 = DTBLE_LEDGER.Select(groupingColumnNAME1 & "='" & srow(groupingColumnNAME1) & "' AND " & groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'")
                                    If dRows2.Length > 0 Then
                                        SetGrpHeader_1(srow(groupingColumnNAME1), lastRow, groupingColumnNAME1)
                                        If Not chk_colmnsumm.Checked Then
                                            GenerateRegister(dRows2, lastRow)
                                        End If
                                        SetGrpTotal_1(dRows2, lastRow)
                                    End If
                                Next
                                tbl.Dispose()
                            End If

                        Else
                            ' With no sub-groups, the detail rows come before the outer total. As
                            ' with the header, BILLDT gets no total in this branch.
                            If Not chk_colmnsumm.Checked Then
                                GenerateRegister(dRows, lastRow)
                            End If
                            If (groupingColumn2.Trim.Length > 0) Then
                                SetGrpTotal_0(groupingColumn1, row(groupingColumn1), lastRow)
                            Else
                                Select Case groupingColumn1.ToUpper
                                    Case "MONTHS", "COSHRT"
                                        SetGrpTotal_0(groupingColumn1, row(groupingColumn1), lastRow)
                                    Case Else

                                End Select
                            End If
                        End If

                    End If


                    ' DoEvents lets the progress bar repaint and the form handle pending events
                    ' inside the loop, so UI events can run while the grid is half built.
                    pbar.PerformStep()
                    System.Windows.Forms.Application.DoEvents()

                Next
                ' The grand total row is added once, after every outer group.
                SetGrandTotal(lastRow)
            Else
                If (groupingColumn2.Trim.Length > 0) Then
                    DTBLE_DATA.DefaultView.Sort = groupingColumn2
                    tempTble = DTBLE_DATA.DefaultView.ToTable(True, groupingColumn1, groupingColumn2)
                Else
                    DTBLE_DATA.DefaultView.Sort = groupingColumn1
                    tempTble = DTBLE_DATA.DefaultView.ToTable(True, groupingColumn1)
                End If

                ShowProgress(True)
                pbar.Properties.Maximum = tempTble.Rows.Count
                pbar.Text = 0

                For Each row As DataRow In tempTble.Rows


                    ' Same lookup as the other branch. An outer value with no rows writes nothing
                    ' and, unlike there, does not step the progress bar.
                    dRows = DTBLE_LEDGER.Select(groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'")
                    If (dRows.Length > 0) Then
                        If cmb_gp1.Text.ToUpper <> "NONE" Then
                            If cmb_gp2.Text.ToUpper <> "NONE" Then
                                Dim tbl1 As New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = groupingColumnNAME1
                                tbl1 = DTBLE_LEDGER.DefaultView.ToTable(True, groupingColumnNAME1)
                                For Each srow1 As DataRow In tbl1.Rows

                                    If srow1(groupingColumnNAME1).ToString.Trim.Length > 0 Then
                                        SetGrpHeader_1(srow1(groupingColumnNAME1), lastRow, groupingColumnNAME1)
                                    End If

                                    Dim tbl As New DataTable
                                    DTBLE_LEDGER.DefaultView.Sort = groupingColumnNAME2
                                    tbl = DTBLE_LEDGER.DefaultView.ToTable(True, groupingColumnNAME2)
                                    For Each srow As DataRow In tbl.Rows
                                        dRows2 = DTBLE_LEDGER.Select(groupingColumnNAME2 & "='" & srow(groupingColumnNAME2) & "' AND " & groupingColumnNAME1 & "='" & srow1(groupingColumnNAME1) & "' AND " & groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'")
                                        If dRows2.Length > 0 Then
                                            SetGrpHeader_2(dRows2(0)(groupingColumnNAME2), lastRow, groupingColumnNAME2)
                                            If Not chk_colmnsumm.Checked Then
                                                GenerateRegister(dRows2, lastRow)
                                            End If
                                            SetGrpTotal_2(dRows2, lastRow)
                                        End If
                                    Next
                                    SetGrpTotal_1(DTBLE_LEDGER.Select(groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'" & " AND " & groupingColumnNAME1 & "=" & "'" & srow1(groupingColumnNAME1) & "'"), lastRow)
                                    tbl.Dispose()

                                Next
                                tbl1.Dispose()
                            Else
                                Dim tbl As New DataTable
                                DTBLE_LEDGER.DefaultView.Sort = groupingColumnNAME1
                                tbl = DTBLE_LEDGER.DefaultView.ToTable(True, groupingColumnNAME1)
                                For Each srow As DataRow In tbl.Rows
                                    ' Here the column name is bracketed, which lets a name with
                                    ' spaces or special characters parse in the filter. The other
                                    ' filters use bare names.
                                    dRows2 = DTBLE_LEDGER.Select("[" & groupingColumnNAME1 & "]='" & srow(groupingColumnNAME1) & "' AND " & groupingColumn1 & "=" & "'" & row(groupingColumn1) & "'")
                                    If dRows2.Length > 0 Then
                                        SetGrpHeader_1(srow(groupingColumnNAME1), lastRow, groupingColumnNAME1)
                                        If Not chk_colmnsumm.Checked Then
                                            GenerateRegister(dRows2, lastRow)
                                        End If

                                        SetGrpTotal_1(dRows2, lastRow)
                                    End If
                                Next
                                tbl.Dispose()


                            End If

                        Else
                            If Not chk_colmnsumm.Checked Then
                                GenerateRegister(dRows, lastRow)
                            End If
                            ' In this branch the outer total is written unconditionally, including
                            ' for BILLDT.
                            SetGrpTotal_0(groupingColumn1, row(groupingColumn1), lastRow)
                        End If

                    End If

                Next
                SetGrandTotal(lastRow)
            End If

            loadEntriesRet = True
        Catch ex As Exception
            ' The Return inside Catch still runs the Finally block before False reaches the
            ' caller.
            loadEntriesRet = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadEntries", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return loadEntriesRet
        Finally
            dRows = Nothing
            dRows1 = Nothing
            dRows2 = Nothing
            ' The temporary table is disposed and the progress bar hidden on both success and
            ' failure.
            tempTble.Dispose()
            ShowProgress(False)
        End Try

        Return loadEntriesRet
    End Function


    ''' <summary>
    ''' Adds a top-level header row. For MONTHS the label is the third space-separated token of the
    ''' value, so "a b c" shows "c". A value with fewer than three tokens throws before any row is
    ''' added, so pLastRow is unchanged and the exception is shown as a message. For other columns,
    ''' each § in the value is replaced by " - ".
    ''' </summary>
    Private Sub SetGrpHeader_0(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal pColName As String)
        Try

            If pColName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")

            End If

            With flx
                ' Updating pLastRow through ByRef is what makes the caller's next row go below
                ' this header.
                pLastRow = .Rows.Add().Index
                For i As Integer = 0 To .Cols.Count - 1
                    ' The same upper-cased text fills every column, and with merging allowed on
                    ' the row the grid can show it as one label spanning the row.
                    .Item(pLastRow, i) = pHeader.ToUpper.Trim
                Next

                ' Level-0 and level-1 headers drop their cell borders. The level-2 header keeps
                ' the default border.
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows(pLastRow).AllowMerging = True

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpHeader_0", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same as SetGrpHeader_0 for the level-1 sub-group, including the MONTHS token rule and the §
    ''' replacement.
    ''' </summary>
    Private Sub SetGrpHeader_1(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal colName As String)
        Try
            If colName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")

            End If

            With flx
                pLastRow = .Rows.Add().Index
                For i As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, i) = pHeader.ToUpper.Trim
                Next

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows(pLastRow).AllowMerging = True

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpHeader_1", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the other header methods for the level-2 sub-group, but it leaves the border style
    ''' unchanged.
    ''' </summary>
    Private Sub SetGrpHeader_2(ByVal pHeader As String, ByRef pLastRow As Integer, ByVal pColName As String)
        Try
            If pColName.ToUpper = "MONTHS" Then
                pHeader = pHeader.Split(" ")(2)
            Else
                pHeader = pHeader.Replace("§", " - ")

            End If

            With flx
                pLastRow = .Rows.Add().Index
                For i As Integer = 0 To .Cols.Count - 1
                    .Item(pLastRow, i) = pHeader.ToUpper.Trim
                Next

                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows(pLastRow).AllowMerging = True

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpHeader_2", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a total row of per-column aggregates over the ledger rows where field equals
    ''' fieldValue. _SETTINGS gives each column's calculation type. An empty type leaves the cell
    ''' unset, a type starting with "CON" writes an empty string, and any other type is used as the
    ''' aggregate function name. For example, "Sum" on column AMOUNT with field AC_ID and value 12
    ''' computes Sum([AMOUNT]) with the filter AC_ID='12'.
    ''' </summary>
    Private Sub SetGrpTotal_0(ByVal field As String, ByVal fieldValue As String, ByRef pLastRow As Integer)

        Dim calculationValue As Double = 0
        Dim calculationType As String = ""

        Try
            With flx
                pLastRow = .Rows.Add().Index
                For ci As Integer = 0 To .Cols.Count - 1

                    calculationType = _SETTINGS.GetColumnCalulationType(.Cols(ci).Name)

                    If calculationType.Trim.Length > 0 Then
                        Select Case Mid(calculationType, 1, 3).ToUpper
                            Case "CON"
                                .Item(pLastRow, ci) = ""
                            Case Else
                                ' Compute returns an Object, which is converted implicitly into
                                ' the Double.
                                calculationValue = DTBLE_LEDGER.Compute(calculationType & "([" & .Cols(ci).Name & "])", field & "='" & fieldValue & "'")
                                ' Columns whose data type starts with DOU or DEC use the company
                                ' decimal format. Any other type is rounded to a whole number, so
                                ' 12.6 shows as "13".
                                Select Case Mid(_SETTINGS.GetColumnDataType(.Cols(ci).Name), 1, 3).ToUpper
                                    Case "DOU", "DEC"
                                        .Item(pLastRow, ci) = calculationValue.ToString(COMPANY_DESIMALS_FORMAT)
                                    Case Else
                                        .Item(pLastRow, ci) = calculationValue.ToString("0")
                                End Select

                        End Select
                    End If

                Next

                ' Merging is turned off so each total stays in its own column instead of merging
                ' with a neighbouring cell of the same value.
                .Rows(pLastRow).AllowMerging = False

                ' Horizontal borders are set on the row just before the total and on the total row
                ' itself, which marks where the group ends.
                .GetCellRange(pLastRow - 1, 0, pLastRow - 1, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .GetCellRange(pLastRow, 0, pLastRow, .Cols.Count - 1).StyleNew.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Bold)

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - SetGrpTotal_0", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
