' Walks the rows of one SQL query and writes them into a report grid, either as a flat register or
' nested under up to five levels of grouping columns, with a subtotal row after every group and a
' grand-total row at the end. GenerateReport is the entry point: it opens the cursor, sizes the
' accumulators and picks one generator by the number of group entries, and its Finally block
' closes the grid initialisation and releases the cursor and progress form. The generators share
' the cursor, the column settings in aColInfo and six accumulator arrays, one per nesting level
' plus the grand total. All of them feed PutTotal, which turns an accumulator into a sum, count or
' average per column. The cursor must arrive sorted by the group columns in their listed order,
' because a group ends at the first row whose key differs.
Option Explicit On
Imports Xceed.Grid

Public Class DirectReport

    ''' <summary>
    ''' Grid whose column titles, taken in index order, name both the cursor field read for each row
    ''' and the report field written; indexes 0 to nTotCol - 1 are used, so it must hold at least
    ''' nTotCol columns.
    ''' </summary>
    Public oGrid As GridControl
    ''' <summary>
    ''' Query text that GenerateReport passes to odDatabase.SqlCursor; its row order decides where
    ''' groups break.
    ''' </summary>
    Public cSqlString As String = ""
    ''' <summary>
    ''' One entry per grouping level, outermost first. Entry (0) is the cursor field name, also used
    ''' as the report column that subtotal rows fill, and entry (1) is the caption shown before the
    ''' value in the heading row. Nothing means a flat register; an upper bound of 0 to 4 selects
    ''' one to five levels.
    ''' </summary>
    Public aGroup As String()()
    ''' <summary>
    ''' Number of columns every loop visits, indexes 0 to nTotCol - 1, in oGrid, aColInfo and each
    ''' accumulator.
    ''' </summary>
    Public nTotCol As Integer
    ''' <summary>
    ''' Per-column settings in grid order: (0) the column name that IsSupress matches, (1) the total
    ''' mode read with CDbl, where 0 is no total, 1 a sum, 2 a row count and 3 an average, and (2) a
    ''' flag where 1 blanks a value repeated from the previous row.
    ''' </summary>
    Public aColInfo As String()()
    ''' <summary>
    ''' Report being filled; every detail row, heading and total row goes through its InsertRow,
    ''' AutoWord and Fields calls.
    ''' </summary>
    Public ReportObject As SlReport
    ''' <summary>
    ''' Cursor opened in GenerateReport and shared by all generators; each detail row advances it
    ''' once with MoveNext, and every loop tests Eof before reading a field.
    ''' </summary>
    Private oReportCursor As sqlCursor
    ''' <summary>
    ''' Grand-total accumulator covering every row; slot i holds the text pair {running value,
    ''' divisor} that PutTotal divides.
    ''' </summary>
    Private aTotal As String()()
    ''' <summary>
    ''' Accumulator for the current first-level group, restarted each time that group's key changes
    ''' while aTotal keeps running.
    ''' </summary>
    Private bTotal As String()()
    ''' <summary>
    ''' Accumulator for the current second-level group; dTotal, eTotal and fTotal below do the same
    ''' for the third, fourth and fifth levels and are used only when that many levels exist.
    ''' </summary>
    Private cTotal As String()()
    Private dTotal As String()()
    Private eTotal As String()()
    Private fTotal As String()()
    ''' <summary>
    ''' Progress form shown for the whole run and updated once per detail row.
    ''' </summary>
    Private opBar As FrmOpBar

    ''' <summary>
    ''' Entry point; the caller sets oGrid, cSqlString, nTotCol, aColInfo, ReportObject and, for
    ''' grouped output, aGroup before calling.
    ''' </summary>
    Public Sub GenerateReport()
        opBar = New FrmOpBar
        opBar.SetCaption("Generating Report....")
        opBar.Show()
        ' Grid initialisation is opened here and closed by EndInit in the Finally block, so a
        ' generator that throws cannot leave it open.
        oGrid.BeginInit()
        Try
        ' ReDim with upper bound nTotCol gives nTotCol + 1 empty slots per array; each generator
        ' refills the arrays it uses through InitializeTotalVariable before adding to them.
        ReDim aTotal(nTotCol)
        ReDim bTotal(nTotCol)
        ReDim cTotal(nTotCol)
        ReDim dTotal(nTotCol)
        ReDim eTotal(nTotCol)
        ReDim fTotal(nTotCol)
        ' The cursor is opened once for the whole report; the chosen generator reads it from the
        ' first row to Eof.
        oReportCursor = odDatabase.SqlCursor(cSqlString)
        ' The upper bound of aGroup is the number of grouping levels minus one, so 0 means one
        ' level and 4 means five. Six levels get a message and no rows, and any higher count
        ' matches no branch and produces nothing.
        If TypeName(aGroup) <> "Nothing" Then
            If UBound(aGroup) = 0 Then
                GenerateFirstGroupReport()
            ElseIf UBound(aGroup) = 1 Then
                GenerateSecondGroupReport()
            ElseIf UBound(aGroup) = 2 Then
                GenerateThirdGroupReport()
            ElseIf UBound(aGroup) = 3 Then
                GenerateFourthGroupReport()
            ElseIf UBound(aGroup) = 4 Then
                GenerateFifthGroupReport()
            ElseIf UBound(aGroup) = 5 Then
                ' Refusing six levels still goes through Finally, so the grid is closed and the
                ' cursor and form released.
                MessageBox.Show("Grouping Not Possible", "Northwind Software")
            End If
        Else
            ' Without grouping the rows become a flat list with only a grand total.
            GenerateSimpleRegister()
        End If
        Finally
            oGrid.EndInit()
            ' Both are released even after an exception, so the next GenerateReport call opens a
            ' fresh cursor and progress form.
            Donil(oReportCursor)
            Donil(opBar)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one report row per cursor row, adds each totalled column to aTotal, then a dash line
    ''' and one grand-total row. Expects the cursor open at its first row, as GenerateReport leaves
    ''' it.
    ''' </summary>
    Public Sub GenerateSimpleRegister()
        Dim i As Integer
        Dim cColName As String
        Dim cVal1 As String = ""
        Dim cVal2 As String = ""
        Dim cSuppString1 As String = ""
        Dim cSuppString2 As String = ""
        ' Only the grand total is used here; the per-level arrays stay as GenerateReport sized
        ' them.
        InitializeTotalVariable(aTotal)

        cSuppString1 = ""
        cSuppString2 = ""
        While Not oReportCursor.Eof
            ' Progress is the share of rows reached, e.g. record 25 of 200 gives 25 * 100 / 200 =
            ' 12.5.
            opBar.SetValue(oReportCursor.RecNo * 100 / oReportCursor.RecordCount)
            ' Concatenated values of every suppressible column in this row, compared below with
            ' the previous row's string to decide whether to blank them.
            cSuppString1 = GetSuppString()
            For i = 0 To nTotCol - 1
                'Inserting Row
                If i = 0 Then
                    ' Only the first column opens a new report row; the remaining columns fill
                    ' that same row.
                    ReportObject.InsertRow()
                End If
                ' The title doubles as the cursor field name and the report field name, so grid
                ' titles must match the query's field names.
                cColName = oGrid.Columns(i).Title

                'Checking 
                If Alltrim(cSuppString1) <> "" AndAlso Alltrim(cSuppString2) <> "" Then
                    ' A suppressible column is left unwritten only when this row and the previous
                    ' row both have non-blank suppress strings and they are equal. With one
                    ' suppressible column holding A, A, B: the first A prints because there is no
                    ' previous string, the second A is blank, and B prints because the strings
                    ' differ. The empty branch is what leaves the field unwritten.
                    If cSuppString1 = cSuppString2 AndAlso IsSupress(cColName) Then

                    Else
                        'Inserting Fields 
                        ReportObject.Fields(cColName, oReportCursor(cColName), False)
                    End If
                Else
                    'Inserting Fields 
                    ReportObject.Fields(cColName, oReportCursor(cColName), False)
                End If

                'Aditing Tatal
                If CDbl(aColInfo(i)(1)) = 1 Then
                    '--------------------------------Total------------------------------------
                    aTotal(i)(0) += oReportCursor(cColName)
                    ' Mode 1 sums: the value is added and the divisor pinned at 1, so PutTotal
                    ' prints the plain sum, e.g. 5, 7 and 8 give 20 / 1 = 20.
                    aTotal(i)(1) = 1
                    '-------------------------------------------------------------------------
                ElseIf CDbl(aColInfo(i)(1)) = 2 Then
                    ' Mode 2 counts rows: the running value rises by one per row whatever the
                    ' column holds and the divisor stays 1, so three rows print 3.
                    aTotal(i)(0) += 1
                    aTotal(i)(1) = 1
                ElseIf CDbl(aColInfo(i)(1)) = 3 Then
                    ' Mode 3 averages: value and divisor both grow, so 10, 20 and 30 leave {60, 3}
                    ' and PutTotal prints 60 / 3 = 20.
                    aTotal(i)(0) += oReportCursor(cColName)
                    aTotal(i)(1) += 1
                End If
            Next
            ' Advancing before shifting the suppress strings lets the next pass compare its own
            ' row with this one.
            oReportCursor.MoveNext()
            ' The current row's string becomes the previous one for the next comparison.
            cSuppString2 = cSuppString1
            cSuppString1 = ""
        End While
        ' A dash line and a fresh row separate the detail from the grand total that PutTotal
        ' writes into that row.
        ReportObject.AutoLineFill("-")
        ReportObject.InsertRow()
        ' On an empty cursor the loop never runs, and each totalled column is computed from the
        ' initial pair as 0 / 0.
        PutTotal(aTotal)
    End Sub

    ''' <summary>
    ''' Builds the suppression key for the current row by appending, in grid order, the text of each
    ''' flagged column. Values are joined without a separator, so A + BC and AB + C give the same
    ''' key. With no flagged column it returns an empty string, which turns suppression off because
    ''' the caller needs both strings non-blank.
    ''' </summary>
    Private Function GetSuppString()
        Dim i As Integer, cVal1 As String, cColName As String
        cVal1 = ""
        For i = 0 To nTotCol - 1
            cColName = oGrid.Columns(i).Title
            If IsSupress(cColName) Then
                cVal1 = cVal1 & oReportCursor(cColName).ToString
            End If

        Next
        Return cVal1
    End Function

    ''' <summary>
    ''' Looks the column up by name, not by index, scanning aColInfo from the start and stopping at
    ''' the first entry with that name and a flag of 1; a name not found, or found only with other
    ''' flags, gives False.
    ''' </summary>
    Private Function IsSupress(cColName As String) As Boolean
        Dim i As Integer
        Dim lFlag As Boolean = False

        For i = 0 To UBound(aColInfo)
            If aColInfo(i)(0) = cColName AndAlso CDbl(aColInfo(i)(2)) = 1 Then
                lFlag = True
                Exit For
            End If
        Next
        Return lFlag
    End Function

    ''' <summary>
    ''' One grouping level: for each run of rows sharing the first group value it writes a heading,
    ''' the detail rows and a subtotal row from bTotal, then a grand-total row from aTotal. If a
    ''' value reappears after another value, it starts a second group with its own heading and
    ''' subtotal.
    ''' </summary>
    Public Sub GenerateFirstGroupReport()
        Dim i As Integer
        Dim cColName As String
        Dim cVal1 As String = ""
        Dim cAliasName As String = ""
        Dim cSuppString1 As String = ""
        Dim cSuppString2 As String = ""
        InitializeTotalVariable(aTotal)

        While Not oReportCursor.Eof
            'ReportDetail
            cVal1 = GetSqlFieldGroupVal(1)
            cAliasName = GetSqlFieldCap(1)
            'Auto wording
            ReportObject.AutoWord(GetAutowordString(1))
            ' bTotal restarts for every group while aTotal keeps running across all of them.
            InitializeTotalVariable(bTotal)
            cSuppString1 = ""
            ' Clearing the previous suppress string makes the first row of every group print its
            ' suppressible values in full, even when they equal the last row of the previous
            ' group.
            cSuppString2 = ""

            While Not oReportCursor.Eof AndAlso cVal1 = GetSqlFieldGroupVal(1)
                ' Progress uses the overall record number, so it keeps rising across group
                ' boundaries.
                opBar.SetValue(oReportCursor.RecNo * 100 / oReportCursor.RecordCount)
                cSuppString1 = GetSuppString()
                For i = 0 To nTotCol - 1
                    'Inserting Row
                    If i = 0 Then
                        ReportObject.InsertRow()
                    End If
                    cColName = oGrid.Columns(i).Title

                    'Checking 
                    If Alltrim(cSuppString1) <> "" AndAlso Alltrim(cSuppString2) <> "" Then
                        If cSuppString1 = cSuppString2 AndAlso IsSupress(cColName) Then

                        Else
                            'Inserting Fields 
                            ReportObject.Fields(cColName, oReportCursor(cColName), False)
                        End If
                    Else
                        'Inserting Fields 
                        ReportObject.Fields(cColName, oReportCursor(cColName), False)
                    End If

                    'Aditing Tatal
                    If CDbl(aColInfo(i)(1)) = 1 Then
                        '--------------------------------Total------------------------------------
                        aTotal(i)(0) += oReportCursor(cColName)
                        aTotal(i)(1) = 1
                        ' Every detail row is added to the group and grand accumulators in the
                        ' same way, so a subtotal and the grand total use the same mode per
                        ' column.
                        bTotal(i)(0) += oReportCursor(cColName)
                        bTotal(i)(1) = 1
                        '-------------------------------------------------------------------------
                    ElseIf CDbl(aColInfo(i)(1)) = 2 Then
                        aTotal(i)(0) += 1
                        aTotal(i)(1) = 1
                        bTotal(i)(0) += 1
                        bTotal(i)(1) = 1
                    ElseIf CDbl(aColInfo(i)(1)) = 3 Then
                        aTotal(i)(0) += oReportCursor(cColName)
                        aTotal(i)(1) += 1
                        bTotal(i)(0) += oReportCursor(cColName)
                        bTotal(i)(1) += 1
                    End If
                Next
                oReportCursor.MoveNext()
                cSuppString2 = cSuppString1
                cSuppString1 = ""
            End While
            ' Subtotal row: the group's own field column gets the group value, then PutTotal
            ' writes the bTotal results into the totalled columns.
            ReportObject.InsertRow()
            ReportObject.Fields(cAliasName, cVal1, False)
            PutTotal(bTotal)
        End While
        ' The grand-total row reuses cAliasName and cVal1 from the last group processed, so it
        ' carries that group's value in the group column; with an empty cursor both are still
        ' empty strings.
        ReportObject.InsertRow()
        ReportObject.Fields(cAliasName, cVal1, False)
        PutTotal(aTotal)
        ' Group text and hidden group columns are set only after every row and total is in.
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Two nested levels: the outer loop holds the first key, the middle loop the second key and
    ''' the inner loop the detail rows. Each level closes with its own subtotal row, cTotal for the
    ''' inner group and bTotal for the outer, and aTotal closes the report.
    ''' </summary>
    Public Sub GenerateSecondGroupReport()
        Dim i As Integer
        Dim cColName As String
        Dim cVal1 As String = ""
        Dim cVal2 As String = ""
        Dim cAliasName1 As String = "", cAliasName2 As String = ""
        Dim cSuppString1 As String = ""
        Dim cSuppString2 As String = ""
        InitializeTotalVariable(aTotal)

        While Not oReportCursor.Eof

            'ReportDetail
            cVal1 = GetSqlFieldGroupVal(1)
            cAliasName1 = GetSqlFieldCap(1)
            'Auto wording
            ReportObject.AutoWord(GetAutowordString(1))
            InitializeTotalVariable(bTotal)

            ' Runs while the first key is unchanged; each pass opens one second-level group with
            ' its own heading and cTotal.
            While Not oReportCursor.Eof AndAlso cVal1 = GetSqlFieldGroupVal(1)
                ' ''GroupDetail
                cVal2 = GetSqlFieldGroupVal(2)
                cAliasName2 = GetSqlFieldCap(2)
                'Auto wording
                ReportObject.AutoWord(GetAutowordString(2))
                InitializeTotalVariable(cTotal)
                cSuppString1 = ""
                cSuppString2 = ""

                ' The first key is tested again so that a change in it ends the inner group even
                ' when the second key matches, e.g. rows (A, X) then (B, X) must close group A
                ' before B starts.
                While Not oReportCursor.Eof AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                    opBar.SetValue(oReportCursor.RecNo * 100 / oReportCursor.RecordCount)
                    cSuppString1 = GetSuppString()
                    For i = 0 To nTotCol - 1
                        'Inserting Row
                        If i = 0 Then
                            ReportObject.InsertRow()
                        End If
                        cColName = oGrid.Columns(i).Title

                        'Checking 
                        If Alltrim(cSuppString1) <> "" AndAlso Alltrim(cSuppString2) <> "" Then
                            If cSuppString1 = cSuppString2 AndAlso IsSupress(cColName) Then

                            Else
                                'Inserting Fields 
                                ReportObject.Fields(cColName, oReportCursor(cColName), False)
                            End If
                        Else
                            'Inserting Fields 
                            ReportObject.Fields(cColName, oReportCursor(cColName), False)
                        End If

                        'Aditing Tatal
                        If CDbl(aColInfo(i)(1)) = 1 Then
                            '--------------------------------Total------------------------------------
                            aTotal(i)(0) += oReportCursor(cColName)
                            aTotal(i)(1) = 1
                            bTotal(i)(0) += oReportCursor(cColName)
                            bTotal(i)(1) = 1
                            cTotal(i)(0) += oReportCursor(cColName)
                            cTotal(i)(1) = 1
                            '-------------------------------------------------------------------------
                        ElseIf CDbl(aColInfo(i)(1)) = 2 Then
                            aTotal(i)(0) += 1
                            aTotal(i)(1) = 1
                            bTotal(i)(0) += 1
                            bTotal(i)(1) = 1
                            cTotal(i)(0) += 1
                            cTotal(i)(1) = 1
                        ElseIf CDbl(aColInfo(i)(1)) = 3 Then
                            aTotal(i)(0) += oReportCursor(cColName)
                            aTotal(i)(1) += 1
                            bTotal(i)(0) += oReportCursor(cColName)
                            bTotal(i)(1) += 1
                            cTotal(i)(0) += oReportCursor(cColName)
                            cTotal(i)(1) += 1
                        End If
                    Next
                    oReportCursor.MoveNext()
                    cSuppString2 = cSuppString1
                    cSuppString1 = ""
                End While
                ' Inner subtotal row carries both group values, then the cTotal results.
                ReportObject.InsertRow()
                ReportObject.Fields(cAliasName1, cVal1, False)
                ReportObject.Fields(cAliasName2, cVal2, False)
                PutTotal(cTotal)
            End While
            ' Outer subtotal row: cVal2 still holds the second key of the last inner group, so
            ' that value appears on this row as well.
            ReportObject.InsertRow()
            ReportObject.Fields(cAliasName1, cVal1, False)
            ReportObject.Fields(cAliasName2, cVal2, False)
            PutTotal(bTotal)
        End While
        ReportObject.InsertRow()
        ReportObject.Fields(cAliasName1, cVal1, False)
        ReportObject.Fields(cAliasName2, cVal2, False)
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Three levels, built the same way with dTotal for the innermost group, cTotal for the middle
    ''' and bTotal for the outer; each deeper loop condition repeats every outer key test.
    ''' </summary>
    Public Sub GenerateThirdGroupReport()
        Dim i As Integer
        Dim cColName As String
        Dim cVal1 As String = ""
        Dim cVal2 As String = ""
        Dim cVal3 As String = ""
        Dim cAliasName1 As String = "", cAliasName2 As String = "", cAliasName3 As String = ""
        Dim cSuppString1 As String = ""
        Dim cSuppString2 As String = ""
        InitializeTotalVariable(aTotal)

        While Not oReportCursor.Eof
            'ReportDetail
            cVal1 = GetSqlFieldGroupVal(1)
            cAliasName1 = GetSqlFieldCap(1)
            'Auto wording
            If Alltrim(cVal1) <> "" Then ReportObject.AutoWord(GetAutowordString(1))
            InitializeTotalVariable(bTotal)

            While Not oReportCursor.Eof AndAlso cVal1 = GetSqlFieldGroupVal(1)
                ' ''GroupDetail
                cVal2 = GetSqlFieldGroupVal(2)
                cAliasName2 = GetSqlFieldCap(2)
                'Auto wording
                If Alltrim(cVal2) <> "" Then ReportObject.AutoWord(GetAutowordString(2))
                InitializeTotalVariable(cTotal)
                While Not oReportCursor.Eof AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)

                    ' ''GroupDetail
                    cVal3 = GetSqlFieldGroupVal(3)
                    cAliasName3 = GetSqlFieldCap(3)
                    'Auto wording
                    If Alltrim(cVal3) <> "" Then ReportObject.AutoWord(GetAutowordString(3))
                    ' dTotal and the suppress strings restart only here, at the innermost level,
                    ' so suppression and the lowest subtotal reset per innermost group.
                    InitializeTotalVariable(dTotal)
                    cSuppString1 = ""
                    cSuppString2 = ""

                    ' Innermost loop: ends at Eof or when any of the three keys changes; AndAlso
                    ' stops at Eof before any field is read.
                    While Not oReportCursor.Eof AndAlso cVal3 = GetSqlFieldGroupVal(3) AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                        opBar.SetValue(oReportCursor.RecNo * 100 / oReportCursor.RecordCount)
                        cSuppString1 = GetSuppString()
                        For i = 0 To nTotCol - 1
                            'Inserting Row
                            If i = 0 Then
                                ReportObject.InsertRow()
                            End If
                            cColName = oGrid.Columns(i).Title


                            'Checking 
                            If Alltrim(cSuppString1) <> "" AndAlso Alltrim(cSuppString2) <> "" Then
                                If cSuppString1 = cSuppString2 AndAlso IsSupress(cColName) Then

                                Else
                                    'Inserting Fields 
                                    ReportObject.Fields(cColName, oReportCursor(cColName), False)
                                End If
                            Else
                                'Inserting Fields 
                                ReportObject.Fields(cColName, oReportCursor(cColName), False)
                            End If

                            'Aditing Tatal
                            If CDbl(aColInfo(i)(1)) = 1 Then
                                '--------------------------------Total------------------------------------
                                aTotal(i)(0) += oReportCursor(cColName)
                                aTotal(i)(1) = 1
                                bTotal(i)(0) += oReportCursor(cColName)
                                bTotal(i)(1) = 1
                                cTotal(i)(0) += oReportCursor(cColName)
                                cTotal(i)(1) = 1
                                dTotal(i)(0) += oReportCursor(cColName)
                                dTotal(i)(1) = 1
                                '-------------------------------------------------------------------------
                            ElseIf CDbl(aColInfo(i)(1)) = 2 Then
                                aTotal(i)(0) += 1
                                aTotal(i)(1) = 1
                                bTotal(i)(0) += 1
                                bTotal(i)(1) = 1
                                cTotal(i)(0) += 1
                                cTotal(i)(1) = 1
                                dTotal(i)(0) += 1
                                dTotal(i)(1) = 1
                            ElseIf CDbl(aColInfo(i)(1)) = 3 Then
                                aTotal(i)(0) += oReportCursor(cColName)
                                aTotal(i)(1) += 1
                                bTotal(i)(0) += oReportCursor(cColName)
                                bTotal(i)(1) += 1
                                cTotal(i)(0) += oReportCursor(cColName)
                                cTotal(i)(1) += 1
                                dTotal(i)(0) += oReportCursor(cColName)
                                dTotal(i)(1) += 1
                            End If
                        Next
                        oReportCursor.MoveNext()
                        cSuppString2 = cSuppString1
                        cSuppString1 = ""
                    End While
                    ' Subtotal rows are written innermost first as the loops unwind, dTotal here,
                    ' then cTotal, bTotal and finally aTotal, each filling all three group columns
                    ' with the latest values.
                    ReportObject.InsertRow()
                    ReportObject.Fields(cAliasName1, cVal1, False)
                    ReportObject.Fields(cAliasName2, cVal2, False)
                    ReportObject.Fields(cAliasName3, cVal3, False)
                    PutTotal(dTotal)
                End While
                ReportObject.InsertRow()
                ReportObject.Fields(cAliasName1, cVal1, False)
                ReportObject.Fields(cAliasName2, cVal2, False)
                ReportObject.Fields(cAliasName3, cVal3, False)
                PutTotal(cTotal)
            End While
            ReportObject.InsertRow()
            ReportObject.Fields(cAliasName1, cVal1, False)
            ReportObject.Fields(cAliasName2, cVal2, False)
            ReportObject.Fields(cAliasName3, cVal3, False)
            PutTotal(bTotal)
        End While
        ReportObject.InsertRow()
        ReportObject.Fields(cAliasName1, cVal1, False)
        ReportObject.Fields(cAliasName2, cVal2, False)
        ReportObject.Fields(cAliasName3, cVal3, False)
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Four levels; eTotal covers the innermost group, and the nesting, blank-checked headings,
    ''' suppression reset and unwinding order of subtotal rows follow the three-level version with
    ''' one more key.
    ''' </summary>
    Public Sub GenerateFourthGroupReport()
        Dim i As Integer
        Dim cColName As String
        Dim cVal1 As String = ""
        Dim cVal2 As String = ""
        Dim cVal3 As String = ""
        Dim cVal4 As String = ""
        Dim cAliasName1 As String = "", cAliasName2 As String = "", cAliasName3 As String = "", cAliasName4 As String = ""
        Dim cSuppString1 As String = ""
        Dim cSuppString2 As String = ""
        InitializeTotalVariable(aTotal)

        While Not oReportCursor.Eof
            'ReportDetail
            cVal1 = GetSqlFieldGroupVal(1)
            cAliasName1 = GetSqlFieldCap(1)
            'Auto wording
            If Alltrim(cVal1) <> "" Then ReportObject.AutoWord(GetAutowordString(1))
            InitializeTotalVariable(bTotal)

            While Not oReportCursor.Eof AndAlso cVal1 = GetSqlFieldGroupVal(1)
                ' ''GroupDetail
                cVal2 = GetSqlFieldGroupVal(2)
                cAliasName2 = GetSqlFieldCap(2)
                'Auto wording
                If Alltrim(cVal2) <> "" Then ReportObject.AutoWord(GetAutowordString(2))
                InitializeTotalVariable(cTotal)
                While Not oReportCursor.Eof AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                    ' ''GroupDetail
                    cVal3 = GetSqlFieldGroupVal(3)
                    cAliasName3 = GetSqlFieldCap(3)
                    'Auto wording
                    If Alltrim(cVal3) <> "" Then ReportObject.AutoWord(GetAutowordString(3))
                    InitializeTotalVariable(dTotal)

                    While Not oReportCursor.Eof AndAlso cVal3 = GetSqlFieldGroupVal(3) AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                        ' ''GroupDetail
                        cVal4 = GetSqlFieldGroupVal(4)
                        cAliasName4 = GetSqlFieldCap(4)
                        'Auto wording
                        If Alltrim(cVal4) <> "" Then ReportObject.AutoWord(GetAutowordString(4))
                        InitializeTotalVariable(eTotal)
                        cSuppString1 = ""
                        cSuppString2 = ""

                        ' A detail row belongs to the current innermost group only while all four
                        ' keys equal the values captured on entry.
                        While Not oReportCursor.Eof AndAlso cVal4 = GetSqlFieldGroupVal(4) AndAlso cVal3 = GetSqlFieldGroupVal(3) AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                            opBar.SetValue(oReportCursor.RecNo * 100 / oReportCursor.RecordCount)
                            cSuppString1 = GetSuppString()
                            For i = 0 To nTotCol - 1
                                'Inserting Row
                                If i = 0 Then
                                    ReportObject.InsertRow()
                                End If
                                cColName = oGrid.Columns(i).Title

                                'Checking 
                                If Alltrim(cSuppString1) <> "" AndAlso Alltrim(cSuppString2) <> "" Then
                                    If cSuppString1 = cSuppString2 AndAlso IsSupress(cColName) Then

                                    Else
                                        'Inserting Fields 
                                        ReportObject.Fields(cColName, oReportCursor(cColName), False)
                                    End If
                                Else
                                    'Inserting Fields 
                                    ReportObject.Fields(cColName, oReportCursor(cColName), False)
                                End If

                                'Aditing Tatal
                                If CDbl(aColInfo(i)(1)) = 1 Then
                                    '--------------------------------Total------------------------------------
                                    aTotal(i)(0) += oReportCursor(cColName)
                                    aTotal(i)(1) = 1
                                    bTotal(i)(0) += oReportCursor(cColName)
                                    bTotal(i)(1) = 1
                                    cTotal(i)(0) += oReportCursor(cColName)
                                    cTotal(i)(1) = 1
                                    dTotal(i)(0) += oReportCursor(cColName)
                                    dTotal(i)(1) = 1
                                    eTotal(i)(0) += oReportCursor(cColName)
                                    eTotal(i)(1) = 1
                                    '-------------------------------------------------------------------------
                                ElseIf CDbl(aColInfo(i)(1)) = 2 Then
                                    aTotal(i)(0) += 1
                                    aTotal(i)(1) = 1
                                    bTotal(i)(0) += 1
                                    bTotal(i)(1) = 1
                                    cTotal(i)(0) += 1
                                    cTotal(i)(1) = 1
                                    dTotal(i)(0) += 1
                                    dTotal(i)(1) = 1
                                    eTotal(i)(0) += 1
                                    eTotal(i)(1) = 1
                                ElseIf CDbl(aColInfo(i)(1)) = 3 Then
                                    aTotal(i)(0) += oReportCursor(cColName)
                                    aTotal(i)(1) += 1
                                    bTotal(i)(0) += oReportCursor(cColName)
                                    bTotal(i)(1) += 1
                                    cTotal(i)(0) += oReportCursor(cColName)
                                    cTotal(i)(1) += 1
                                    dTotal(i)(0) += oReportCursor(cColName)
                                    dTotal(i)(1) += 1
                                    eTotal(i)(0) += oReportCursor(cColName)
                                    eTotal(i)(1) += 1
                                End If
                            Next
                            oReportCursor.MoveNext()
                            cSuppString2 = cSuppString1
                            cSuppString1 = ""
                        End While
                        ' Each of the four closing rows fills all four group columns, so outer
                        ' rows show the keys of their last inner group.
                        ReportObject.InsertRow()
                        ReportObject.Fields(cAliasName1, cVal1, False)
                        ReportObject.Fields(cAliasName2, cVal2, False)
                        ReportObject.Fields(cAliasName3, cVal3, False)
                        ReportObject.Fields(cAliasName4, cVal4, False)
                        PutTotal(eTotal)
                    End While
                    ReportObject.InsertRow()
                    ReportObject.Fields(cAliasName1, cVal1, False)
                    ReportObject.Fields(cAliasName2, cVal2, False)
                    ReportObject.Fields(cAliasName3, cVal3, False)
                    ReportObject.Fields(cAliasName4, cVal4, False)
                    PutTotal(dTotal)
                End While
                ReportObject.InsertRow()
                ReportObject.Fields(cAliasName1, cVal1, False)
                ReportObject.Fields(cAliasName2, cVal2, False)
                ReportObject.Fields(cAliasName3, cVal3, False)
                ReportObject.Fields(cAliasName4, cVal4, False)
                PutTotal(cTotal)
            End While
            ReportObject.InsertRow()
            ReportObject.Fields(cAliasName1, cVal1, False)
            ReportObject.Fields(cAliasName2, cVal2, False)
            ReportObject.Fields(cAliasName3, cVal3, False)
            ReportObject.Fields(cAliasName4, cVal4, False)
            PutTotal(bTotal)
        End While
        ReportObject.InsertRow()
        ReportObject.Fields(cAliasName1, cVal1, False)
        ReportObject.Fields(cAliasName2, cVal2, False)
        ReportObject.Fields(cAliasName3, cVal3, False)
        ReportObject.Fields(cAliasName4, cVal4, False)
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Five levels, the deepest supported; fTotal is the innermost accumulator and every detail row
    ''' is added to all six arrays, so the five subtotal levels and the grand total are kept at
    ''' once.
    ''' </summary>
    Public Sub GenerateFifthGroupReport()
        Dim i As Integer
        Dim cColName As String
        Dim cVal1 As String = ""
        Dim cVal2 As String = ""
        Dim cVal3 As String = ""
        Dim cVal4 As String = ""
        Dim cVal5 As String = ""
        Dim cAliasName1 As String = "", cAliasName2 As String = "", cAliasName3 As String = "", cAliasName4 As String = "", cAliasName5 As String = ""
        Dim cSuppString1 As String = ""
        Dim cSuppString2 As String = ""
        InitializeTotalVariable(aTotal)

        While Not oReportCursor.Eof
            'ReportDetail
            cVal1 = GetSqlFieldGroupVal(1)
            cAliasName1 = GetSqlFieldCap(1)
            'Auto wording
            If Alltrim(cVal1) <> "" Then ReportObject.AutoWord(GetAutowordString(1))
            InitializeTotalVariable(bTotal)

            While Not oReportCursor.Eof AndAlso cVal1 = GetSqlFieldGroupVal(1)
                ' ''GroupDetail
                cVal2 = GetSqlFieldGroupVal(2)
                cAliasName2 = GetSqlFieldCap(2)
                'Auto wording
                If Alltrim(cVal2) <> "" Then ReportObject.AutoWord(GetAutowordString(2))
                InitializeTotalVariable(cTotal)
                While Not oReportCursor.Eof AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                    ' ''GroupDetail
                    cVal3 = GetSqlFieldGroupVal(3)
                    cAliasName3 = GetSqlFieldCap(3)
                    'Auto wording
                    If Alltrim(cVal3) <> "" Then ReportObject.AutoWord(GetAutowordString(3))
                    InitializeTotalVariable(dTotal)
                    While Not oReportCursor.Eof AndAlso cVal3 = GetSqlFieldGroupVal(3) AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                        ' ''GroupDetail
                        cVal4 = GetSqlFieldGroupVal(4)
                        cAliasName4 = GetSqlFieldCap(4)
                        'Auto wording
                        If Alltrim(cVal4) <> "" Then ReportObject.AutoWord(GetAutowordString(4))
                        InitializeTotalVariable(eTotal)
                        While Not oReportCursor.Eof AndAlso cVal4 = GetSqlFieldGroupVal(4) AndAlso cVal3 = GetSqlFieldGroupVal(3) AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)

                            ' The fifth key is captured at the start of each innermost group,
                            ' after the four outer keys; like them it stays fixed until its loop
                            ' ends.
                            cVal5 = GetSqlFieldGroupVal(5)
                            cAliasName5 = GetSqlFieldCap(5)
                            'Auto wording
                            If Alltrim(cVal5) <> "" Then ReportObject.AutoWord(GetAutowordString(5))
                            InitializeTotalVariable(fTotal)
                            cSuppString1 = ""
                            cSuppString2 = ""

                            While Not oReportCursor.Eof AndAlso cVal5 = GetSqlFieldGroupVal(5) AndAlso cVal4 = GetSqlFieldGroupVal(4) AndAlso cVal3 = GetSqlFieldGroupVal(3) AndAlso cVal2 = GetSqlFieldGroupVal(2) AndAlso cVal1 = GetSqlFieldGroupVal(1)
                                opBar.SetValue(oReportCursor.RecNo * 100 / oReportCursor.RecordCount)
                                cSuppString1 = GetSuppString()
                                For i = 0 To nTotCol - 1
                                    'Inserting Row
                                    If i = 0 Then
                                        ReportObject.InsertRow()
                                    End If
                                    cColName = oGrid.Columns(i).Title

                                    'Checking 
                                    If Alltrim(cSuppString1) <> "" AndAlso Alltrim(cSuppString2) <> "" Then
                                        If cSuppString1 = cSuppString2 AndAlso IsSupress(cColName) Then

                                        Else
                                            'Inserting Fields 
                                            ReportObject.Fields(cColName, oReportCursor(cColName), False)
                                        End If
                                    Else
                                        'Inserting Fields 
                                        ReportObject.Fields(cColName, oReportCursor(cColName), False)
                                    End If

                                    'Aditing Tatal
                                    If CDbl(aColInfo(i)(1)) = 1 Then
                                        '--------------------------------Total------------------------------------
                                        aTotal(i)(0) += oReportCursor(cColName)
                                        aTotal(i)(1) = 1
                                        bTotal(i)(0) += oReportCursor(cColName)
                                        bTotal(i)(1) = 1
                                        cTotal(i)(0) += oReportCursor(cColName)
                                        cTotal(i)(1) = 1
                                        dTotal(i)(0) += oReportCursor(cColName)
                                        dTotal(i)(1) = 1
                                        eTotal(i)(0) += oReportCursor(cColName)
                                        eTotal(i)(1) = 1
                                        fTotal(i)(0) += oReportCursor(cColName)
                                        fTotal(i)(1) = 1
                                        '-------------------------------------------------------------------------
                                    ElseIf CDbl(aColInfo(i)(1)) = 2 Then
                                        aTotal(i)(0) += 1
                                        aTotal(i)(1) = 1
                                        bTotal(i)(0) += 1
                                        bTotal(i)(1) = 1
                                        cTotal(i)(0) += 1
                                        cTotal(i)(1) = 1
                                        dTotal(i)(0) += 1
                                        dTotal(i)(1) = 1
                                        eTotal(i)(0) += 1
                                        eTotal(i)(1) = 1
                                        fTotal(i)(0) += 1
                                        fTotal(i)(1) = 1
                                    ElseIf CDbl(aColInfo(i)(1)) = 3 Then
                                        aTotal(i)(0) += oReportCursor(cColName)
                                        aTotal(i)(1) += 1
                                        bTotal(i)(0) += oReportCursor(cColName)
                                        bTotal(i)(1) += 1
                                        cTotal(i)(0) += oReportCursor(cColName)
                                        cTotal(i)(1) += 1
                                        dTotal(i)(0) += oReportCursor(cColName)
                                        dTotal(i)(1) += 1
                                        eTotal(i)(0) += oReportCursor(cColName)
                                        eTotal(i)(1) += 1
                                        fTotal(i)(0) += oReportCursor(cColName)
                                        fTotal(i)(1) += 1
                                    End If
                                Next
                                oReportCursor.MoveNext()
                                cSuppString2 = cSuppString1
                                cSuppString1 = ""
                            End While
                            ' Unwinding writes fTotal first, then eTotal, dTotal, cTotal and
                            ' bTotal as each enclosing loop ends, and aTotal last.
                            ReportObject.InsertRow()
                            ReportObject.Fields(cAliasName1, cVal1, False)
                            ReportObject.Fields(cAliasName2, cVal2, False)
                            ReportObject.Fields(cAliasName3, cVal3, False)
                            ReportObject.Fields(cAliasName4, cVal4, False)
                            ReportObject.Fields(cAliasName5, cVal5, False)
                            PutTotal(fTotal)
                        End While
                        ReportObject.InsertRow()
                        ReportObject.Fields(cAliasName1, cVal1, False)
                        ReportObject.Fields(cAliasName2, cVal2, False)
                        ReportObject.Fields(cAliasName3, cVal3, False)
                        ReportObject.Fields(cAliasName4, cVal4, False)
                        ReportObject.Fields(cAliasName5, cVal5, False)
                        PutTotal(eTotal)
                    End While
                    ReportObject.InsertRow()
                    ReportObject.Fields(cAliasName1, cVal1, False)
                    ReportObject.Fields(cAliasName2, cVal2, False)
                    ReportObject.Fields(cAliasName3, cVal3, False)
                    ReportObject.Fields(cAliasName4, cVal4, False)
                    ReportObject.Fields(cAliasName5, cVal5, False)
                    PutTotal(dTotal)
                End While
                ReportObject.InsertRow()
                ReportObject.Fields(cAliasName1, cVal1, False)
                ReportObject.Fields(cAliasName2, cVal2, False)
                ReportObject.Fields(cAliasName3, cVal3, False)
                ReportObject.Fields(cAliasName4, cVal4, False)
                ReportObject.Fields(cAliasName5, cVal5, False)
                PutTotal(cTotal)
            End While
            ReportObject.InsertRow()
            ReportObject.Fields(cAliasName1, cVal1, False)
            ReportObject.Fields(cAliasName2, cVal2, False)
            ReportObject.Fields(cAliasName3, cVal3, False)
            ReportObject.Fields(cAliasName4, cVal4, False)
            ReportObject.Fields(cAliasName5, cVal5, False)
            PutTotal(bTotal)
        End While
        ReportObject.InsertRow()
        ReportObject.Fields(cAliasName1, cVal1, False)
        ReportObject.Fields(cAliasName2, cVal2, False)
        ReportObject.Fields(cAliasName3, cVal3, False)
        ReportObject.Fields(cAliasName4, cVal4, False)
        ReportObject.Fields(cAliasName5, cVal5, False)
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Returns the current row's value for group level nGroupCtr, counted from 1, as text by
    ''' reading the field named in aGroup(nGroupCtr - 1)(0). A level below 1 or above the entry
    ''' count, or aGroup being Nothing, returns an empty string because the loop finds no matching
    ''' index.
    ''' </summary>
    Private Function GetSqlFieldGroupVal(nGroupCtr As Integer) As String
        Dim i As Integer
        Dim cVal1 As String = ""
        If aGroup IsNot Nothing Then
            For i = 0 To UBound(aGroup)
                If i = nGroupCtr - 1 Then
                    cVal1 = cVal1 & oReportCursor(aGroup(i)(0)).ToString
                    Exit For
                End If
            Next
        End If
        Return cVal1
    End Function

    ''' <summary>
    ''' Returns the field name of group level nGroupCtr, counted from 1, or an empty string when
    ''' that level does not exist; the generators use it as the report column that subtotal rows
    ''' write the group value into.
    ''' </summary>
    Private Function GetSqlFieldCap(nGroupCtr As Integer) As String
        Dim i As Integer
        Dim cVal1 As String = ""
        If aGroup IsNot Nothing Then
            For i = 0 To UBound(aGroup)
                If i = nGroupCtr - 1 Then
                    cVal1 = cVal1 & aGroup(i)(0)
                    Exit For
                End If
            Next
        End If
        Return cVal1
    End Function

    ''' <summary>
    ''' Builds a heading as caption, " : " and value, e.g. caption City and value Paris give "City :
    ''' Paris". It calls UBound on aGroup directly, so it is reached only from the group generators,
    ''' where aGroup is set; a level above the last returns an empty string.
    ''' </summary>
    Private Function GetAutowordString(nGroupCtr As Integer) As String
        Dim cVal1 As String = ""
        If UBound(aGroup) >= (nGroupCtr - 1) Then
            cVal1 = aGroup(nGroupCtr - 1)(1) & " : " & oReportCursor(aGroup(nGroupCtr - 1)(0)).ToString
        End If
        Return cVal1
    End Function

    ''' <summary>
    ''' Writes one total row into the row last inserted: for each column whose mode is not 0 it
    ''' divides slot (0) by slot (1), both parsed with CDbl. The divisor is 1 for sums and counts
    ''' and the row count for averages, so one division serves all three modes. The parameter
    ''' shadows the aTotal field, so the array passed in, at whatever level, is what gets printed.
    ''' </summary>
    Public Function PutTotal(aTotal As String()())
        Dim cColName As String
        Dim i As Integer
        For i = 0 To nTotCol - 1
            cColName = oGrid.Columns(i).Title
            ' Mode 0 columns are skipped, leaving their cells empty on total rows.
            If CDbl(aColInfo(i)(1)) <> 0 Then
                ReportObject.Fields(oGrid.Columns(i).Title, CDbl(aTotal(i)(0)) / CDbl(aTotal(i)(1)), True)
            End If
        Next
    End Function

    ''' <summary>
    ''' Runs once after all rows are written: for each group level, outermost first, it passes the
    ''' group field name to GroupText and then to HideColumn. With aGroup Nothing it does nothing.
    ''' </summary>
    Private Sub GenerateReportGrouping()
        If aGroup IsNot Nothing Then
            Dim i As Integer
            For i = 0 To UBound(aGroup)
                ReportObject.GroupText(aGroup(i)(0))
                ReportObject.HideColumn(aGroup(i)(0))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the passed array through ByRef with nTotCol + 1 slots and sets slots 0 to nTotCol -
    ''' 1 to {"0", "0"}, the integer zeros stored as text in the String array. The extra top slot
    ''' stays Nothing and is never read, since every loop stops at nTotCol - 1. Because the array is
    ''' replaced rather than cleared, calling it at the start of a group is what resets that level's
    ''' subtotal.
    ''' </summary>
    Private Sub InitializeTotalVariable(ByRef aTotal As String()())
        Dim i As Integer
        ReDim aTotal(nTotCol)
        For i = 0 To nTotCol - 1
            aTotal(i) = New String() {0, 0}
        Next
    End Sub

End Class
