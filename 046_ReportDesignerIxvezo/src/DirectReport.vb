' Builds a tabular report from a SQL query. Each cursor row is written into ReportObject column by
' column, followed by subtotal and grand-total lines. GenerateReport opens the cursor from
' cSqlString and, by the number of entries in aGroup, hands off to a flat register or to one of
' five nested group generators. All of them walk the one shared cursor forward, and each nested
' loop ends its group as soon as its own key or any outer key changes. Per-level accumulators
' aTotal to fTotal collect a sum, count or average for each column, as aColInfo directs, and are
' printed through PutTotal.
Imports System.Windows.Forms
Imports MIVOTOR
''' <summary>
''' oGrid, nTotCol, aColInfo, ReportObject and cSqlString have to be set before GenerateReport runs.
''' The public Generate methods read oReportCursor, opBar and the accumulators, which only
''' GenerateReport prepares, so calling them on their own leaves those fields unset.
''' </summary>
Public Class DirectReport
    Public oGrid As Xceed.Grid.GridControl
    ''' <summary>
    ''' Query text opened as the report cursor. Rows must arrive ordered by the aGroup fields,
    ''' outermost first, because each group ends at the first row whose value differs; unordered
    ''' rows would split one group value into several runs.
    ''' </summary>
    Public cSqlString As String = ""
    ''' <summary>
    ''' One entry per group level, outermost first: entry (0) is the cursor field name and entry (1)
    ''' the caption shown in group headings. Nothing selects the plain register, and an upper bound
    ''' of 0 to 4 selects one to five levels.
    ''' </summary>
    Public aGroup()() As String
    ''' <summary>
    ''' Number of grid columns processed. Every row loop runs from 0 to nTotCol - 1 and indexes
    ''' oGrid.Columns, aColInfo and the accumulators by the same I, so all three must have at least
    ''' this many entries.
    ''' </summary>
    Public nTotCol As Integer
    ''' <summary>
    ''' One entry per column, matched by position in the row loops: (0) is the column title, (1) the
    ''' total kind (0 none, 1 sum, 2 row count, 3 average), and (2) equals 1 when repeated values in
    ''' that column are blanked.
    ''' </summary>
    Public aColInfo()() As String
    ''' <summary>
    ''' Output target: each row is opened with InsertRow, and cells are then filled with Fields by
    ''' column name until the next InsertRow.
    ''' </summary>
    Public ReportObject As SlReport

    ''' <summary>
    ''' Forward-only walk over the query result, shared by every generator and helper. Its current
    ''' row is what GetSuppString, GetSqlFieldGroupVal and GetAutowordString read.
    ''' </summary>
    Private oReportCursor As sqlCursor
    ''' <summary>
    ''' Grand-total accumulator holding one {value, divisor} pair per column. It is reset once at
    ''' the start of a generator and printed once after all rows.
    ''' </summary>
    Private aTotal()() As String
    ''' <summary>
    ''' Accumulators for the first to fifth group levels, bTotal outermost. Each is reset whenever a
    ''' new group at its level starts, so it only ever covers the rows of its current group.
    ''' </summary>
    Private bTotal()() As String
    Private cTotal()() As String
    Private dTotal()() As String
    Private eTotal()() As String
    Private fTotal()() As String
    ''' <summary>
    ''' Progress window, updated with a percentage once per detail row and released in
    ''' GenerateReport's Finally block.
    ''' </summary>
    Private opBar As FrmOpBar

    ''' <summary>
    ''' Shows the progress window, prepares the accumulators and cursor, and picks the generator by
    ''' aGroup's upper bound. The Finally block calls EndInit on the grid and passes the cursor and
    ''' progress window to Donil even when a generator throws.
    ''' </summary>
    Public Sub GenerateReport()
        opBar = New FrmOpBar
        opBar.SetCaption("Generating Report....")
        opBar.Show()
        oGrid.BeginInit()
        Try
        ' Each ReDim gives nTotCol + 1 slots. The generators then replace the arrays through
        ' InitializeTotalVariable before adding anything to them.
        ReDim aTotal(nTotCol)
        ReDim bTotal(nTotCol)
        ReDim cTotal(nTotCol)
        ReDim dTotal(nTotCol)
        ReDim eTotal(nTotCol)
        ReDim fTotal(nTotCol)
        ' Opened once here and only moved forward afterwards, so each row is printed once by
        ' whichever generator runs.
        oReportCursor = odDatabase.SqlCursor(cSqlString)
        ' TypeName returns "Nothing" for an array that was never assigned, and that case routes to
        ' the register without grouping.
        If TypeName(aGroup) <> "Nothing" Then
            ' UBound counts from 0, so 0 means one group level and 4 means five. For example, an
            ' aGroup with two entries has upper bound 1 and calls GenerateSecondGroupReport.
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
                ' Six levels are refused with a message box, and no rows are written. An upper
                ' bound above 5 matches no branch, so the cursor is opened and released without
                ' output.
                MessageBox.Show("Grouping Not Possible", "GARRETRA")
            End If
        Else
            GenerateSimpleRegister()
        End If
        Finally
            oGrid.EndInit()
            Donil(oReportCursor)
            Donil(opBar)
        End Try
    End Sub

    ''' <summary>
    ''' Flat register: prints every cursor row, blanking suppressible cells that repeat the row
    ''' before. It then prints a dashed filler line and one grand-total line from aTotal, and
    ''' applies no group layout.
    ''' </summary>
    Public Sub GenerateSimpleRegister()
        Dim I As Integer
        Dim cColName As String
        Dim cSuppString As String = ""
        Dim cLastSuppString As String = ""
        Dim cActualSuppString As String = ""
        Dim cActualLastSuppString As String = ""
        ' Gives each of the first nTotCol columns a fresh {0, 0} pair so the grand totals start
        ' from zero.
        InitializeTotalVariable(aTotal)
        cActualSuppString = ""
        cActualLastSuppString = ""
        Do While (Not oReportCursor.Eof)
            ' Percentage of rows reached, from the cursor's record number and record count. For
            ' example, row 25 of 200 gives 12.5, which CInt rounds to 12 because it rounds halves
            ' to the even integer.
            opBar.SetValue(CInt(oReportCursor.RecNo * 100 / oReportCursor.RecordCount))
            ' Concatenated text of every suppressible column in this row, compared below with the
            ' string kept from the previous row.
            cActualSuppString = GetSuppString()

            For I = 0 To nTotCol - 1
                ' Opens the report row once, before the first column's cell, so all nTotCol cells
                ' of this cursor row land on the same report row.
                If I = 0 Then
                    ReportObject.InsertRow()
                End If
                cColName = oGrid.Columns(I).Title
                ' A cell is left blank only when three things hold: both the current and previous
                ' suppression strings are non-blank, they are equal, and this column is
                ' suppressible. With suppressible column Party reading A, A, B, the second row
                ' shows no Party and the third shows B. The first row always prints because the
                ' previous string starts out blank.
                If (Alltrim(cActualSuppString) <> "") AndAlso (Alltrim(cActualLastSuppString) <> "") Then
                    If (cActualSuppString = cActualLastSuppString) AndAlso (IsSupress(cColName)) Then
                    Else
                        ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                    End If
                Else
                    ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                End If
                ' Kind 1 adds the value and pins the divisor at 1, so PutTotal prints the plain
                ' sum. Kind 2 adds 1 per row, giving a row count. Kind 3 adds the value and counts
                ' rows, so PutTotal prints the sum divided by the rows. Values 10, 20 and 30 print
                ' 60, 3 and 20 for kinds 1, 2 and 3. The slots are strings, so each += depends on
                ' implicit conversion between the stored text and the number added.
                If aColInfo(I)(1) = 1 Then
                    aTotal(I)(0) += oReportCursor.fields(cColName)
                    aTotal(I)(1) = 1
                ElseIf aColInfo(I)(1) = 2 Then
                    aTotal(I)(0) += 1
                    aTotal(I)(1) = 1
                ElseIf aColInfo(I)(1) = 3 Then
                    aTotal(I)(0) += oReportCursor.fields(cColName)
                    aTotal(I)(1) += 1
                End If
            Next
            ' The cursor moves before the key is copied, and cActualLastSuppString then describes
            ' the row just printed when the next row is compared.
            oReportCursor.MoveNext()
            cActualLastSuppString = cActualSuppString
            cActualSuppString = ""
        Loop
        ' After the last row, writes a filler line of dashes, then opens a new row for the grand
        ' totals.
        ReportObject.AutoLineFill("-")
        ReportObject.InsertRow()
        PutTotal(aTotal)
    End Sub

    ''' <summary>
    ''' Builds the suppression key by appending, in grid column order, the text of each column
    ''' IsSupress accepts. With no suppressible columns the key stays blank, which turns suppression
    ''' off for every row.
    ''' </summary>
    Private Function GetSuppString()
        Dim I As Integer
        Dim cColName As String
        Dim cActualSuppString As String = ""
        For I = 0 To nTotCol - 1
            cColName = oGrid.Columns(I).Title
            If IsSupress(cColName) Then
                cActualSuppString += oReportCursor.fields(cColName).ToString
            End If
        Next
        Return cActualSuppString
    End Function

    ''' <summary>
    ''' Matches aColInfo by title rather than by position and returns True at the first entry with
    ''' that title whose flag (2) is 1. A title missing from aColInfo gives False, so that column
    ''' always prints.
    ''' </summary>
    Private Function IsSupress(ByVal cColName As String) As Boolean
        Dim bSupress As Boolean = False
        Dim I As Integer
        For I = 0 To UBound(aColInfo)
            If aColInfo(I)(0) = cColName AndAlso aColInfo(I)(2) = 1 Then
                bSupress = True
                Exit For
            End If
        Next
        Return bSupress
    End Function

    ''' <summary>
    ''' One grouping level. For each run of rows sharing the aGroup(0) field value, it prints a
    ''' heading, the detail rows and a subtotal row from bTotal. After all runs it prints the grand
    ''' total from aTotal and applies the group layout.
    ''' </summary>
    Public Sub GenerateFirstGroupReport()
        Dim I As Integer
        Dim cColName As String
        Dim cFirstGroupingValue As String = ""
        Dim cFirstTextCap As String = ""
        Dim cSuppString As String = ""
        Dim cLastSuppString As String = ""
        InitializeTotalVariable(aTotal)

        Do While (Not oReportCursor.Eof)
            ' The run's key is the field's text form, so the inner loop compares strings rather
            ' than typed values.
            cFirstGroupingValue = GetSqlFieldGroupVal(1)
            cFirstTextCap = GetSqlFieldCap(1)
            ' Writes a heading such as "Caption : value" before the run's first detail row. At
            ' this level the heading is written even when the group value is blank.
            ReportObject.AutoWord(GetAutowordString(1), "Autoword", 1)
            ' Reset for each run so that bTotal holds only this group, while aTotal keeps growing
            ' across all runs.
            InitializeTotalVariable(bTotal)
            ' Clearing the previous key means the first detail row of each group prints every
            ' cell, even if it repeats the last row of the group before.
            cSuppString = ""
            cLastSuppString = ""
            ' Stops at end of data or when the group value changes. The outer loop then starts the
            ' next run from that same row, so no row is skipped.
            Do While (Not oReportCursor.Eof) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                opBar.SetValue(CInt(oReportCursor.RecNo * 100 / oReportCursor.RecordCount))
                cSuppString = GetSuppString()
                For I = 0 To nTotCol - 1
                    If I = 0 Then
                        ReportObject.InsertRow()
                    End If
                    cColName = oGrid.Columns(I).Title
                    If (Alltrim(cSuppString) <> "") AndAlso (Alltrim(cLastSuppString) <> "") Then
                        If (cSuppString = cLastSuppString) AndAlso (IsSupress(cColName)) Then
                        Else
                            ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                        End If
                    Else
                        ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                    End If
                    If aColInfo(I)(1) = 1 Then
                        aTotal(I)(0) += oReportCursor.fields(cColName)
                        aTotal(I)(1) = 1
                        bTotal(I)(0) += oReportCursor.fields(cColName)
                        bTotal(I)(1) = 1
                    ElseIf aColInfo(I)(1) = 2 Then
                        aTotal(I)(0) += 1
                        aTotal(I)(1) = 1
                        bTotal(I)(0) += 1
                        bTotal(I)(1) = 1
                    ElseIf aColInfo(I)(1) = 3 Then
                        aTotal(I)(0) += oReportCursor.fields(cColName)
                        aTotal(I)(1) += 1
                        bTotal(I)(0) += oReportCursor.fields(cColName)
                        bTotal(I)(1) += 1
                    End If
                Next
                oReportCursor.MoveNext()
                cLastSuppString = cSuppString
                cSuppString = ""
            Loop
            ReportObject.InsertRow()
            ' The subtotal row carries the group value in the group's own column, since
            ' GetSqlFieldCap returns the field name of aGroup(0).
            ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
            PutTotal(bTotal)
        Loop
        ReportObject.InsertRow()
        ' The grand-total row repeats the group value still held from the final run.
        ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")

        PutTotal(aTotal)
        ' Called after all rows are written, so GroupText and HideColumn act on the finished
        ' report.
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Two nested levels: runs on the aGroup(1) field inside runs on the aGroup(0) field. cTotal
    ''' holds the inner level and bTotal the outer; both headings are written whatever the group
    ''' value.
    ''' </summary>
    Public Sub GenerateSecondGroupReport()
        Dim I As Integer
        Dim cColName As String
        Dim cFirstGroupingValue As String = ""
        Dim cSecondGroupingValue As String = ""
        Dim cFirstTextCap As String = ""
        Dim cSecondTextCap As String = ""
        Dim cSuppString As String = ""
        Dim cLastSuppString As String = ""
        InitializeTotalVariable(aTotal)
        Do While (Not oReportCursor.Eof)
            cFirstGroupingValue = GetSqlFieldGroupVal(1)
            cFirstTextCap = GetSqlFieldCap(1)
            ReportObject.AutoWord(GetAutowordString(1), "Autoword", 1)
            InitializeTotalVariable(bTotal)
            Do While (Not oReportCursor.Eof) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                ' The inner key and caption are taken from the row that opens the inner run.
                cSecondGroupingValue = GetSqlFieldGroupVal(2)
                cSecondTextCap = GetSqlFieldCap(2)
                ReportObject.AutoWord(GetAutowordString(2), "Autoword", 1)
                InitializeTotalVariable(cTotal)
                cSuppString = ""
                cLastSuppString = ""
                ' Testing the outer key as well stops the inner run at an outer change even when
                ' the inner value stays the same. Rows (A,1) then (B,1) therefore give two
                ' separate inner runs.
                Do While (Not oReportCursor.Eof AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1))
                    opBar.SetValue(CInt(oReportCursor.RecNo * 100 / oReportCursor.RecordCount))
                    cSuppString = GetSuppString()
                    For I = 0 To nTotCol - 1
                        If I = 0 Then
                            ReportObject.InsertRow()
                        End If
                        cColName = oGrid.Columns(I).Title
                        If (Alltrim(cSuppString) <> "") AndAlso (Alltrim(cLastSuppString) <> "") Then
                            If (cSuppString = cLastSuppString) AndAlso (IsSupress(cColName)) Then
                            Else
                                ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                            End If
                        Else
                            ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                        End If
                        If aColInfo(I)(1) = 1 Then
                            aTotal(I)(0) += oReportCursor.fields(cColName)
                            aTotal(I)(1) = 1
                            bTotal(I)(0) += oReportCursor.fields(cColName)
                            bTotal(I)(1) = 1
                            ' Every detail row feeds every open level at once, so each accumulator
                            ' sees exactly the rows of its current group.
                            cTotal(I)(0) += oReportCursor.fields(cColName)
                            cTotal(I)(1) = 1
                        ElseIf aColInfo(I)(1) = 2 Then
                            aTotal(I)(0) += 1
                            aTotal(I)(1) = 1
                            bTotal(I)(0) += 1
                            bTotal(I)(1) = 1
                            cTotal(I)(0) += 1
                            cTotal(I)(1) = 1
                        ElseIf aColInfo(I)(1) = 3 Then
                            aTotal(I)(0) += oReportCursor.fields(cColName)
                            aTotal(I)(1) += 1
                            bTotal(I)(0) += oReportCursor.fields(cColName)
                            bTotal(I)(1) += 1
                            cTotal(I)(0) += oReportCursor.fields(cColName)
                            cTotal(I)(1) += 1
                        End If
                    Next
                    oReportCursor.MoveNext()
                    cLastSuppString = cSuppString
                    cSuppString = ""
                Loop
                ReportObject.InsertRow()
                ' The inner subtotal row writes both group values into their own columns before
                ' the totals.
                ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                PutTotal(cTotal)
            Loop
            ReportObject.InsertRow()
            ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
            ' At the outer subtotal, the inner value written is the one left from the last inner
            ' run of this outer group.
            ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
            PutTotal(bTotal)
        Loop
        ReportObject.InsertRow()
        ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Three levels, with dTotal for the innermost. The shape matches the two-level version, except
    ''' that each heading is written only when its group value is not blank.
    ''' </summary>
    Public Sub GenerateThirdGroupReport()
        Dim I As Integer
        Dim cColName As String
        Dim cFirstGroupingValue As String = ""
        Dim cSecondGroupingValue As String = ""
        Dim cThirdGroupingValue As String = ""
        Dim cFirstTextCap As String = ""
        Dim cSecondTextCap As String = ""
        Dim cThirdTextCap As String = ""
        Dim cSuppString As String = ""
        Dim cLastSuppString As String = ""
        InitializeTotalVariable(aTotal)
        Do While (Not oReportCursor.Eof)
            cFirstGroupingValue = GetSqlFieldGroupVal(1)
            cFirstTextCap = GetSqlFieldCap(1)
            ' A blank value after Alltrim skips the heading, but the group still runs and still
            ' gets its subtotal row.
            If Alltrim(cFirstGroupingValue) <> "" Then
                ReportObject.AutoWord(GetAutowordString(1), "Autoword", 1)
            End If
            InitializeTotalVariable(bTotal)
            Do While (Not oReportCursor.Eof) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                cSecondGroupingValue = GetSqlFieldGroupVal(2)
                cSecondTextCap = GetSqlFieldCap(2)
                If Alltrim(cSecondGroupingValue) <> "" Then
                    ReportObject.AutoWord(GetAutowordString(2), "Autoword", 1)
                End If
                InitializeTotalVariable(cTotal)
                ' While...End While tests its condition before each pass exactly as Do While does,
                ' so it nests the same way as the other levels.
                While (Not oReportCursor.Eof AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1))
                    cThirdGroupingValue = GetSqlFieldGroupVal(3)
                    cThirdTextCap = GetSqlFieldCap(3)
                    If Alltrim(cThirdGroupingValue) <> "" Then
                        ReportObject.AutoWord(GetAutowordString(3), "Autoword", 1)
                    End If
                    InitializeTotalVariable(dTotal)
                    cSuppString = ""
                    cLastSuppString = ""
                    ' The innermost condition checks all three keys, so a change at any level ends
                    ' the detail run.
                    Do While (Not oReportCursor.Eof AndAlso cThirdGroupingValue = GetSqlFieldGroupVal(3) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1))
                        opBar.SetValue(CInt(oReportCursor.RecNo * 100 / oReportCursor.RecordCount))
                        cSuppString = GetSuppString()
                        For I = 0 To nTotCol - 1
                            If I = 0 Then
                                ReportObject.InsertRow()
                            End If
                            cColName = oGrid.Columns(I).Title
                            If (Alltrim(cSuppString) <> "") AndAlso (Alltrim(cLastSuppString) <> "") Then
                                If (cSuppString = cLastSuppString) AndAlso (IsSupress(cColName)) Then
                                Else
                                    ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                                End If
                            Else
                                ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                            End If
                            If aColInfo(I)(1) = 1 Then
                                aTotal(I)(0) += oReportCursor.fields(cColName)
                                aTotal(I)(1) = 1
                                bTotal(I)(0) += oReportCursor.fields(cColName)
                                bTotal(I)(1) = 1
                                cTotal(I)(0) += oReportCursor.fields(cColName)
                                cTotal(I)(1) = 1
                                dTotal(I)(0) += oReportCursor.fields(cColName)
                                dTotal(I)(1) = 1
                            ElseIf aColInfo(I)(1) = 2 Then
                                aTotal(I)(0) += 1
                                aTotal(I)(1) = 1
                                bTotal(I)(0) += 1
                                bTotal(I)(1) = 1
                                cTotal(I)(0) += 1
                                cTotal(I)(1) = 1
                                dTotal(I)(0) += 1
                                dTotal(I)(1) = 1
                            ElseIf aColInfo(I)(1) = 3 Then
                                aTotal(I)(0) += oReportCursor.fields(cColName)
                                aTotal(I)(1) += 1
                                bTotal(I)(0) += oReportCursor.fields(cColName)
                                bTotal(I)(1) += 1
                                cTotal(I)(0) += oReportCursor.fields(cColName)
                                cTotal(I)(1) += 1
                                dTotal(I)(0) += oReportCursor.fields(cColName)
                                dTotal(I)(1) += 1
                            End If
                        Next
                        oReportCursor.MoveNext()
                        cLastSuppString = cSuppString
                        cSuppString = ""
                    Loop
                    ReportObject.InsertRow()
                    ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                    ' dTotal is printed here and reset when the next innermost run starts, while
                    ' cTotal and bTotal keep accumulating until their own runs end.
                    PutTotal(dTotal)
                End While
                ReportObject.InsertRow()
                ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                PutTotal(cTotal)
            Loop
            ReportObject.InsertRow()
            ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
            PutTotal(bTotal)
        Loop
        ReportObject.InsertRow()
        ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Four levels, with eTotal innermost. The loops nest in the order of the entries in aGroup,
    ''' and the detail loop re-checks all four keys.
    ''' </summary>
    Public Sub GenerateFourthGroupReport()
        Dim I As Integer
        Dim cColName As String
        Dim cFirstGroupingValue As String = ""
        Dim cSecondGroupingValue As String = ""
        Dim cThirdGroupingValue As String = ""
        Dim cFourthGroupingValue As String = ""
        Dim cFirstTextCap As String = ""
        Dim cSecondTextCap As String = ""
        Dim cThirdTextCap As String = ""
        Dim cFourthTextCap As String = ""
        Dim cSuppString As String = ""
        Dim cLastSuppString As String = ""
        InitializeTotalVariable(aTotal)
        Do While (Not oReportCursor.Eof)
            cFirstGroupingValue = GetSqlFieldGroupVal(1)
            cFirstTextCap = GetSqlFieldCap(1)
            If Alltrim(cFirstGroupingValue) <> "" Then
                ReportObject.AutoWord(GetAutowordString(1), "Autoword", 1)
            End If
            InitializeTotalVariable(bTotal)
            ' Each level's condition repeats every outer key, so any outer change closes all the
            ' levels inside it at the same row.
            While (Not oReportCursor.Eof) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                cSecondGroupingValue = GetSqlFieldGroupVal(2)
                cSecondTextCap = GetSqlFieldCap(2)
                If Alltrim(cSecondGroupingValue) <> "" Then
                    ReportObject.AutoWord(GetAutowordString(2), "Autoword", 1)
                End If
                InitializeTotalVariable(cTotal)
                While (Not oReportCursor.Eof) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                    cThirdGroupingValue = GetSqlFieldGroupVal(3)
                    cThirdTextCap = GetSqlFieldCap(3)
                    If Alltrim(cThirdGroupingValue) <> "" Then
                        ReportObject.AutoWord(GetAutowordString(3), "Autoword", 1)
                    End If
                    InitializeTotalVariable(dTotal)
                    While (Not oReportCursor.Eof) AndAlso cThirdGroupingValue = GetSqlFieldGroupVal(3) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                        cFourthGroupingValue = GetSqlFieldGroupVal(4)
                        cFourthTextCap = GetSqlFieldCap(4)
                        If Alltrim(cFourthGroupingValue) <> "" Then
                            ReportObject.AutoWord(GetAutowordString(4), "Autoword", 1)
                        End If
                        InitializeTotalVariable(eTotal)
                        cSuppString = ""
                        cLastSuppString = ""
                        Do While (Not oReportCursor.Eof AndAlso cFourthGroupingValue = GetSqlFieldGroupVal(4) AndAlso cThirdGroupingValue = GetSqlFieldGroupVal(3) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1))
                            opBar.SetValue(CInt(oReportCursor.RecNo * 100 / oReportCursor.RecordCount))
                            cSuppString = GetSuppString()
                            For I = 0 To nTotCol - 1
                                If I = 0 Then
                                    ReportObject.InsertRow()
                                End If
                                cColName = oGrid.Columns(I).Title
                                If (Alltrim(cSuppString) <> "") AndAlso (Alltrim(cLastSuppString) <> "") Then
                                    If (cSuppString = cLastSuppString) AndAlso (IsSupress(cColName)) Then
                                    Else
                                        ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                                    End If
                                Else
                                    ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                                End If
                                If aColInfo(I)(1) = 1 Then
                                    aTotal(I)(0) += oReportCursor.fields(cColName)
                                    aTotal(I)(1) = 1
                                    bTotal(I)(0) += oReportCursor.fields(cColName)
                                    bTotal(I)(1) = 1
                                    cTotal(I)(0) += oReportCursor.fields(cColName)
                                    cTotal(I)(1) = 1
                                    dTotal(I)(0) += oReportCursor.fields(cColName)
                                    dTotal(I)(1) = 1
                                    ' Kinds 1 and 2 set the divisor to 1 on every row and only
                                    ' kind 3 grows it, so only averages divide by more than 1.
                                    eTotal(I)(0) += oReportCursor.fields(cColName)
                                    eTotal(I)(1) = 1
                                ElseIf aColInfo(I)(1) = 2 Then
                                    aTotal(I)(0) += 1
                                    aTotal(I)(1) = 1
                                    bTotal(I)(0) += 1
                                    bTotal(I)(1) = 1
                                    cTotal(I)(0) += 1
                                    cTotal(I)(1) = 1
                                    dTotal(I)(0) += 1
                                    dTotal(I)(1) = 1
                                    eTotal(I)(0) += 1
                                    eTotal(I)(1) = 1
                                ElseIf aColInfo(I)(1) = 3 Then
                                    aTotal(I)(0) += oReportCursor.fields(cColName)
                                    aTotal(I)(1) += 1
                                    bTotal(I)(0) += oReportCursor.fields(cColName)
                                    bTotal(I)(1) += 1
                                    cTotal(I)(0) += oReportCursor.fields(cColName)
                                    cTotal(I)(1) += 1
                                    dTotal(I)(0) += oReportCursor.fields(cColName)
                                    dTotal(I)(1) += 1
                                    eTotal(I)(0) += oReportCursor.fields(cColName)
                                    eTotal(I)(1) += 1
                                End If
                            Next
                            oReportCursor.MoveNext()
                            cLastSuppString = cSuppString
                            cSuppString = ""
                        Loop
                        ReportObject.InsertRow()
                        ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                        ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                        ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                        ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
                        ' Subtotal rows at every level write all four group values. The rows for
                        ' outer levels reuse the inner values left by the last row of the inner
                        ' run.
                        PutTotal(eTotal)
                    End While
                    ReportObject.InsertRow()
                    ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
                    PutTotal(dTotal)
                End While
                ReportObject.InsertRow()
                ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
                PutTotal(cTotal)
            End While
            ReportObject.InsertRow()
            ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
            PutTotal(bTotal)
        Loop
        ReportObject.InsertRow()
        ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Five levels, the deepest that GenerateReport dispatches to, with fTotal innermost. The
    ''' structure repeats the four-level version with one more nested run on the aGroup(4) field.
    ''' </summary>
    Public Sub GenerateFifthGroupReport()
        Dim I As Integer
        Dim cColName As String
        Dim cFirstGroupingValue As String = ""
        Dim cSecondGroupingValue As String = ""
        Dim cThirdGroupingValue As String = ""
        Dim cFourthGroupingValue As String = ""
        Dim cFifthGroupingValue As String = ""
        Dim cFirstTextCap As String = ""
        Dim cSecondTextCap As String = ""
        Dim cThirdTextCap As String = ""
        Dim cFourthTextCap As String = ""
        Dim cFifthTextCap As String = ""
        Dim cSuppString As String = ""
        Dim cLastSuppString As String = ""
        InitializeTotalVariable(aTotal)
        Do While (Not oReportCursor.Eof)
            cFirstGroupingValue = GetSqlFieldGroupVal(1)
            cFirstTextCap = GetSqlFieldCap(1)
            If Alltrim(cFirstGroupingValue) <> "" Then
                ReportObject.AutoWord(GetAutowordString(1), "Autoword", 1)
            End If
            InitializeTotalVariable(bTotal)
            Do While (Not oReportCursor.Eof) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                cSecondGroupingValue = GetSqlFieldGroupVal(2)
                cSecondTextCap = GetSqlFieldCap(2)
                If Alltrim(cSecondGroupingValue) <> "" Then
                    ReportObject.AutoWord(GetAutowordString(2), "Autoword", 1)
                End If
                InitializeTotalVariable(cTotal)
                Do While (Not oReportCursor.Eof) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                    cThirdGroupingValue = GetSqlFieldGroupVal(3)
                    cThirdTextCap = GetSqlFieldCap(3)
                    If Alltrim(cThirdGroupingValue) <> "" Then
                        ReportObject.AutoWord(GetAutowordString(3), "Autoword", 1)
                    End If
                    InitializeTotalVariable(dTotal)
                    Do While (Not oReportCursor.Eof) AndAlso cThirdGroupingValue = GetSqlFieldGroupVal(3) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                        cFourthGroupingValue = GetSqlFieldGroupVal(4)
                        cFourthTextCap = GetSqlFieldCap(4)
                        If Alltrim(cFourthGroupingValue) <> "" Then
                            ReportObject.AutoWord(GetAutowordString(4), "Autoword", 1)
                        End If
                        InitializeTotalVariable(eTotal)
                        Do While (Not oReportCursor.Eof) AndAlso cFourthGroupingValue = GetSqlFieldGroupVal(4) AndAlso cThirdGroupingValue = GetSqlFieldGroupVal(3) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1)
                            cFifthGroupingValue = GetSqlFieldGroupVal(5)
                            cFifthTextCap = GetSqlFieldCap(5)
                            If Alltrim(cFifthGroupingValue) <> "" Then
                                ReportObject.AutoWord(GetAutowordString(5), "Autoword", 1)
                            End If
                            InitializeTotalVariable(fTotal)
                            cSuppString = ""
                            cLastSuppString = ""
                            ' Tests all five keys. A change only in the third key ends the fifth,
                            ' fourth and third runs, while the first and second stay open.
                            Do While (Not oReportCursor.Eof AndAlso cFifthGroupingValue = GetSqlFieldGroupVal(5) AndAlso cFourthGroupingValue = GetSqlFieldGroupVal(4) AndAlso cThirdGroupingValue = GetSqlFieldGroupVal(3) AndAlso cSecondGroupingValue = GetSqlFieldGroupVal(2) AndAlso cFirstGroupingValue = GetSqlFieldGroupVal(1))
                                opBar.SetValue(CInt(oReportCursor.RecNo * 100 / oReportCursor.RecordCount))
                                cSuppString = GetSuppString()
                                For I = 0 To nTotCol - 1
                                    If I = 0 Then
                                        ReportObject.InsertRow()
                                    End If
                                    cColName = oGrid.Columns(I).Title
                                    ' The test has no parentheses but reads the same as in the
                                    ' other generators, because <> and = bind tighter than
                                    ' AndAlso.
                                    If Alltrim(cSuppString) <> "" AndAlso Alltrim(cLastSuppString) <> "" Then
                                        If cSuppString = cLastSuppString AndAlso IsSupress(cColName) Then
                                        Else
                                            ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                                        End If
                                    Else
                                        ReportObject.Fields(cColName, oReportCursor.fields(cColName), False, 0, "Sub.Tot.")
                                    End If
                                    If aColInfo(I)(1) = 1 Then
                                        aTotal(I)(0) += oReportCursor.fields(cColName)
                                        aTotal(I)(1) = 1
                                        bTotal(I)(0) += oReportCursor.fields(cColName)
                                        bTotal(I)(1) = 1
                                        cTotal(I)(0) += oReportCursor.fields(cColName)
                                        cTotal(I)(1) = 1
                                        dTotal(I)(0) += oReportCursor.fields(cColName)
                                        dTotal(I)(1) = 1
                                        eTotal(I)(0) += oReportCursor.fields(cColName)
                                        eTotal(I)(1) = 1
                                        fTotal(I)(0) += oReportCursor.fields(cColName)
                                        fTotal(I)(1) = 1
                                    ElseIf aColInfo(I)(1) = 2 Then
                                        aTotal(I)(0) += 1
                                        aTotal(I)(1) = 1
                                        bTotal(I)(0) += 1
                                        bTotal(I)(1) = 1
                                        cTotal(I)(0) += 1
                                        cTotal(I)(1) = 1
                                        dTotal(I)(0) += 1
                                        dTotal(I)(1) = 1
                                        eTotal(I)(0) += 1
                                        eTotal(I)(1) = 1
                                        fTotal(I)(0) += 1
                                        fTotal(I)(1) = 1
                                    ElseIf aColInfo(I)(1) = 3 Then
                                        aTotal(I)(0) += oReportCursor.fields(cColName)
                                        aTotal(I)(1) += 1
                                        bTotal(I)(0) += oReportCursor.fields(cColName)
                                        bTotal(I)(1) += 1
                                        cTotal(I)(0) += oReportCursor.fields(cColName)
                                        cTotal(I)(1) += 1
                                        dTotal(I)(0) += oReportCursor.fields(cColName)
                                        dTotal(I)(1) += 1
                                        eTotal(I)(0) += oReportCursor.fields(cColName)
                                        eTotal(I)(1) += 1
                                        fTotal(I)(0) += oReportCursor.fields(cColName)
                                        fTotal(I)(1) += 1
                                    End If
                                Next
                                oReportCursor.MoveNext()
                                cLastSuppString = cSuppString
                                cSuppString = ""
                            Loop
                            ReportObject.InsertRow()
                            ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                            ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                            ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                            ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
                            ReportObject.Fields(cFifthTextCap, cFifthGroupingValue, False, 0, "Sub.Tot.")
                            ' The innermost subtotal is printed with all five group values before
                            ' fTotal is reset for the next run.
                            PutTotal(fTotal)
                        Loop
                        ReportObject.InsertRow()
                        ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                        ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                        ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                        ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
                        ReportObject.Fields(cFifthTextCap, cFifthGroupingValue, False, 0, "Sub.Tot.")
                        PutTotal(eTotal)
                    Loop
                    ReportObject.InsertRow()
                    ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
                    ReportObject.Fields(cFifthTextCap, cFifthGroupingValue, False, 0, "Sub.Tot.")
                    PutTotal(dTotal)
                Loop
                ReportObject.InsertRow()
                ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
                ReportObject.Fields(cFifthTextCap, cFifthGroupingValue, False, 0, "Sub.Tot.")
                PutTotal(cTotal)
            Loop
            ReportObject.InsertRow()
            ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
            ReportObject.Fields(cFifthTextCap, cFifthGroupingValue, False, 0, "Sub.Tot.")
            PutTotal(bTotal)
        Loop
        ReportObject.InsertRow()
        ReportObject.Fields(cFirstTextCap, cFirstGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cSecondTextCap, cSecondGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cThirdTextCap, cThirdGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cFourthTextCap, cFourthGroupingValue, False, 0, "Sub.Tot.")
        ReportObject.Fields(cFifthTextCap, cFifthGroupingValue, False, 0, "Sub.Tot.")
        ' The grand total follows the last bTotal subtotal, and the group layout is applied only
        ' after all rows exist.
        PutTotal(aTotal)
        GenerateReportGrouping()
    End Sub

    ''' <summary>
    ''' Returns the text of the current row's field for group level nGroupCtr, counted from 1, so
    ''' level 1 reads the field named in aGroup(0)(0). A level beyond the array, or an aGroup that
    ''' is Nothing, yields a blank string.
    ''' </summary>
    Private Function GetSqlFieldGroupVal(ByVal nGroupCtr As Integer) As String
        Dim I As Integer
        Dim cGroupValue As String = ""
        If Not aGroup Is Nothing Then
            For I = 0 To UBound(aGroup)
                If I = nGroupCtr - 1 Then
                    cGroupValue += oReportCursor.fields(aGroup(I)(0)).ToString()
                    Exit For
                End If
            Next
        End If
        Return cGroupValue
    End Function
    ''' <summary>
    ''' Uses the same lookup as GetSqlFieldGroupVal but returns the field name itself. The subtotal
    ''' rows use that name as the column to write the group value into.
    ''' </summary>
    Private Function GetSqlFieldCap(ByVal nGroupCtr As Integer) As String
        Dim I As Integer
        Dim cGroupCap As String = ""
        If Not aGroup Is Nothing Then
            For I = 0 To UBound(aGroup)
                If I = nGroupCtr - 1 Then
                    cGroupCap += aGroup(I)(0)
                    Exit For
                End If
            Next
        End If
        Return cGroupCap
    End Function

    ''' <summary>
    ''' Heading text for level nGroupCtr: the caption in entry (1), then " : ", then the current
    ''' row's field text, so caption Region and value North give "Region : North". A level past the
    ''' array gives a blank string. UBound is read without a Nothing check, so aGroup must be
    ''' assigned.
    ''' </summary>
    Private Function GetAutowordString(ByVal nGroupCtr As Integer) As String
        Dim cRetStr As String = ""
        If UBound(aGroup) >= nGroupCtr - 1 Then
            cRetStr = aGroup(nGroupCtr - 1)(1) & " : " & oReportCursor.fields(aGroup(nGroupCtr - 1)(0)).ToString()
        End If
        Return cRetStr
    End Function

    ''' <summary>
    ''' Writes one total line into the current row: accumulator divided by divisor, or 0 when the
    ''' divisor is 0, for every column whose type is not 0. The parameter shadows the field of the
    ''' same name, so bTotal to fTotal
    ''' are printed through here too.
    ''' </summary>
    Public Sub PutTotal(ByVal aTotal()() As String)
        Dim I As Integer
        Dim cColName As String
        For I = 0 To nTotCol - 1
            cColName = oGrid.Columns(I).Title
            ' Columns of kind 0 get no cell, so the total row stays blank there.
            If aColInfo(I)(1) <> 0 Then
                ' If() evaluates only the chosen branch, so a 0 divisor never reaches the
                ' division: {60, 3} prints 20 and {0, 0} prints 0. Total cells pass True where
                ' detail cells pass False.
                ReportObject.Fields(oGrid.Columns(I).Title, If(aTotal(I)(1) = 0, 0, aTotal(I)(0) / aTotal(I)(1)), True, 0, "Sub.Tot.")
            End If
        Next
    End Sub

    ''' <summary>
    ''' For every group level, passes the field name to GroupText and then to HideColumn. It does
    ''' nothing when aGroup is Nothing, and the flat register never calls it.
    ''' </summary>
    Private Sub GenerateReportGrouping()
        If Not aGroup Is Nothing Then
            Dim I As Integer
            For I = 0 To UBound(aGroup)
                ReportObject.GroupText(aGroup(I)(0))
                ReportObject.HideColumn(aGroup(I)(0))
            Next
        End If
    End Sub

    ''' <summary>
    ''' ByRef lets the ReDim replace the caller's field, which discards the old totals. ReDim to
    ''' nTotCol gives nTotCol + 1 slots, and only the first nTotCol get pairs.
    ''' </summary>
    Private Sub InitializeTotalVariable(ByRef aTotal()() As String)
        ReDim aTotal(nTotCol)
        Dim I As Integer
        For I = 0 To nTotCol - 1
            ' The integer literals are stored as text in the String array, so each pair starts
            ' with a zero value and a zero divisor.
            aTotal(I) = {0, 0}
        Next
    End Sub

End Class
