' Builds a grouped, subtotalled report from the column definitions in dTable and shows it in an
' SlReport window. The filter entries in aSumm and cLike become a SQL condition. That condition,
' plus the field and where lists taken from dTable, goes to GetReportTypeSchema. The returned rows
' are sorted by up to two group columns, copied into dDetailTable, and written row by row into the
' SlReport grid. During that pass the code emits group headings, blanks repeated values in
' suppressed columns, evaluates expression columns, and inserts level-2, level-1 and grand total
' lines by reading the grid back. Totals depend on the sort order, so the sort must run before the
' row loop.
Option Explicit On
Imports MIVOTOR.SearchBox
Imports GARRETRA.Validator.Validator
Imports MIVOTOR.Main_Help
Imports MIVOTOR.SLCONSTANTS
Imports MIVOTOR.MIVOTOR
Imports ReportDesignerIxvezo.ClsGlobal
Imports MySql
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class frmReportDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in one pass with no parameters, reading form state such as aSumm, cLike, sel,
    ''' chkSummary, lMonthly, dTable, irepid and conn. dTable must contain at least one row, because
    ''' row 0 supplies report-wide settings (rep_detailsumm, OrderBy, WhereClause, rep_tag,
    ''' LetterFormat) while every row describes one report column. Any exception is caught inside
    ''' and shown as a message box, so callers never receive it.
    ''' </summary>
    Private Sub LoadReportDetail()
        ' dt1 is created up front so the Finally block can dispose it even when a failure happens
        ' before the query result is assigned.
        Dim dt1 As New DataTable, dDetailTable, newtbale As DataTable
        Dim dvDetailTable As DataView, arrlist()() As String
        ' strColhead/strFldName and strColhead1/strFldName1 hold the heading and field name of the
        ' first and second group columns chosen by COMBO entries. Empty strings mean no grouping
        ' at that level, and most of the row loop tests them before doing any group work.
        Dim strpara As String = "", strdtype As String = "C", strComments As String = "", strColhead As String = "", strFldName As String = "", strColhead1 As String = "", strFldName1 As String = "", iSumOpt As MIVOTOR.Class1.SummaryOption, oValue As Object, oGrpValue As Object, bDoWhereCond As Boolean = False, strExprValue As String
        ' The SlReport object owns the output grid oGrid. Subtotal and grand total code later
        ' reads values back from that grid, so its column order must match the order in which
        ' columns are added below.
        Dim oslreport As New SlReport(dtname.ToUpper, iCompanyid, conn), prvColHead As String, prvColHead1 As String
        ' oFieldArr and OrgSplit collect "heading + value" strings for the current row's
        ' suppressed columns. prvColHead and prvColHead1 keep the joined form from the previous
        ' row, and the suppression logic compares against them.
        Dim oFieldArr As New ArrayList, OrgSplit As New ArrayList, ArrSumm_MaxColName As New ArrayList, ArrSumm_MaxColName1 As New ArrayList, ocolhead As New ArrayList, ocolhead1 As New ArrayList, bFound As Boolean = False, bFound1 As Boolean = False, isuppressField As Integer = 0, dtWhere As New DataView, strParaMonthly As String = "", strBetweenFrom As String = "", strBetweenTo As String = "", satisfyCond As Boolean = False, sRepName1 As String = "", nsum_ValuePrvRow As Double


        Try
            ' The wait cursor is restored in Finally, so it resets on every exit path, including
            ' the early return when no records are found.
            Me.Cursor = Cursors.WaitCursor
            ' irepid is passed to the report as text so the report knows which parameter form
            ' produced it.
            oslreport.cRptParamFrmName = irepid.ToString()
            'for where condition
            If Not aSumm Is Nothing Then
                If aSumm.Length > 0 Then
                    For i As Integer = 0 To aSumm.Length - 1
                        ' For BETWEEN, a from value (element 2) of "", "0" or "0.00" means the
                        ' range is not set. In that case no separator and no condition are added
                        ' and bDoWhereCond is left alone. The to value (element 4) is only read
                        ' when the from value is set.
                        If aSumm(i)(aSumm(i).Length - 1) = "BETWEEN" Then
                            If strpara <> "" Then
                                If aSumm(i)(2) <> "" Then
                                    If aSumm(i)(2) <> "0" Then
                                        If aSumm(i)(2) <> "0.00" Then
                                            strpara += " and "
                                        End If
                                    End If
                                End If
                            End If
                            ' The date test looks at the name in element Length-3, but the
                            ' condition is written against element Length-2. For example, with
                            ' Length-2 "inv_date", the condition becomes "inv_date >= '<from>' and
                            ' inv_date <= '<to>'", each date formatted as yyyy-MM-dd. MySQL
                            ' accepts that form for date literals whatever the client's locale.
                            If aSumm(i)(aSumm(i).Length - 3).ToUpper.Contains("DATE") Then
                                If aSumm(i)(2) <> "" Then
                                    If aSumm(i)(2) <> "0" Then
                                        If aSumm(i)(2) <> "0.00" Then
                                            strpara += aSumm(i)(aSumm(i).Length - 2) + " >= " + "'" + CDate(aSumm(i)(2)).ToString("yyyy-MM-dd") + "'" + " and " + aSumm(i)(aSumm(i).Length - 2) + " <= " + "'" + CDate(aSumm(i)(4)).ToString("yyyy-MM-dd") + "'"
                                        End If
                                    End If
                                End If
                            Else
                                If aSumm(i)(2) <> "" Then
                                    If aSumm(i)(2) <> "0" Then
                                        If aSumm(i)(2) <> "0.00" Then
                                            ' Numeric ranges are parsed with CDec and written with
                                            ' the invariant culture, so the decimal separator in
                                            ' the SQL is always a period. For example, from 100.5
                                            ' to 200 on column amt gives "amt >= 100.5 and amt <=
                                            ' 200".
                                            strpara += aSumm(i)(aSumm(i).Length - 2) + " >= " + CDec(aSumm(i)(2)).ToString(System.Globalization.CultureInfo.InvariantCulture) + " and " + aSumm(i)(aSumm(i).Length - 2) + " <= " + CDec(aSumm(i)(4)).ToString(System.Globalization.CultureInfo.InvariantCulture)
                                        End If
                                    End If
                                End If
                            End If
                            ' For a report whose rep_tag is 4025, the raw from and to texts of the
                            ' range are also kept in strBetweenFrom and strBetweenTo.
                            If dTable.Rows(0).Item("rep_tag") = 4025 Then
                                strBetweenFrom = aSumm(i)(2)
                                strBetweenTo = aSumm(i)(4)
                            End If
                            ' bDoWhereCond records that at least one real condition was added.
                            ' BETWEEN, SELECTION, DISTINCT and like entries can set it;
                            ' RADIOBUTTON and COMBO entries never do.
                            If aSumm(i)(2) <> "" Then
                                If aSumm(i)(2) <> "0" Then
                                    If aSumm(i)(2) <> "0.00" Then
                                        bDoWhereCond = True
                                    End If
                                End If
                            End If
                        ElseIf aSumm(i)(aSumm(i).Length - 1) = "SELECTION" Then
                            ' A separator is added only when something is already in strpara and
                            ' this entry will add text, so an empty selection leaves no dangling "
                            ' and ".
                            If strpara <> "" Then
                                If aSumm(i)(1) <> "" Then
                                    strpara += " and "
                                End If
                            End If
                            ' The text in element 1 is appended verbatim after "in", so it must
                            ' already be a SQL list such as "(3,7)". With table name "inv" this
                            ' gives "inv.trnasid  in (3,7)". An empty element 1 adds nothing.
                            strpara += IIf(aSumm(i)(1) <> "", aSumm(i)(aSumm(i).Length - 2) + ".trnasid  in " + aSumm(i)(1), "")
                            If aSumm(i)(1) <> "" Then
                                bDoWhereCond = True
                            End If
                        ElseIf aSumm(i)(aSumm(i).Length - 1) = "DISTINCT" Then
                            If strpara <> "" Then
                                If aSumm(i)(1) <> "" Then
                                    strpara += " and "
                                End If
                            End If
                            ' DISTINCT builds "table.column in list" from elements Length-2 and
                            ' Length-3. For example, "it", "code" and "('A','B')" give "it.code in
                            ' ('A','B')".
                            strpara += IIf(aSumm(i)(1) <> "", aSumm(i)(aSumm(i).Length - 2) + "." + aSumm(i)(aSumm(i).Length - 3) + " in " + aSumm(i)(1), "")
                            If aSumm(i)(1) <> "" Then
                                bDoWhereCond = True
                            End If
                        ElseIf aSumm(i)(aSumm(i).Length - 1) = "RADIOBUTTON" Then
                            ' The separator before a RADIOBUTTON condition is added unless element
                            ' 3 is True.
                            If strpara <> "" Then
                                If aSumm(i)(3) <> True Then
                                    strpara += " and "
                                End If
                            End If
                            ' Element 1 true gives "<column> <> 0", element 2 true gives "<column>
                            ' = 0", and neither adds nothing. The column name comes from element 5
                            ' of the entry.
                            strpara += IIf(aSumm(i)(1) = True, aSumm(i)(5) + " <> 0 ", IIf(aSumm(i)(2) = True, aSumm(i)(5) + " = 0 ", ""))
                        ElseIf aSumm(i)(aSumm(i).Length - 1) = "like" Then
                            ' The like filter takes its pattern from the form-level cLike, not
                            ' from the aSumm entry. The entry only supplies the column name.
                            If strpara <> "" Then
                                If cLike <> "" Then
                                    strpara += " and "
                                End If
                            End If
                            ' Backslashes are doubled and single quotes are doubled, so the
                            ' pattern stays a single quoted MySQL literal. For example, cLike O'B%
                            ' becomes like 'O''B%'. Wildcards such as % pass through unchanged.
                            strpara += IIf(cLike <> "", aSumm(i)(aSumm(i).Length - 2) + " like '" + Replace(Replace(cLike, "\", "\\"), "'", "''") + "'", "")
                            If cLike <> "" Then
                                bDoWhereCond = True
                            End If
                        ElseIf aSumm(i)(aSumm(i).Length - 1) = "COMBO" Then
                            Dim drColHead As DataRow()
                            ' COMBO entries select grouping columns by heading. Element 1 is
                            ' looked up among dTable's col_head values; an empty element 1
                            ' searches for col_head = ''.
                            drColHead = dTable.Select(" col_head = '" + IIf(aSumm(i)(1) <> "", aSumm(i)(1), "") + "'")
                            If drColHead.Length > 0 Then
                                ' The first COMBO entry that finds a match sets group 1. Later
                                ' matches write group 2, so a third match overwrites the second
                                ' group rather than adding a third level.
                                If strFldName = "" Then
                                    strFldName = CStr(drColHead(0).Item("fld_name").ToString)
                                    strColhead = CStr(drColHead(0).Item("col_head").ToString)
                                Else
                                    strFldName1 = CStr(drColHead(0).Item("fld_name").ToString)
                                    strColhead1 = CStr(drColHead(0).Item("col_head").ToString)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' In monthly mode the built condition is moved to strParaMonthly and strpara is
            ' emptied, so the query below receives no condition through strpara.
            If lMonthly = True Then
                strParaMonthly = strpara
                strpara = ""
            End If
            newtbale = New DataTable


            ' strField and strWhere are passed to GetReportTypeSchema alongside strpara. Both hold
            ' source field expressions (OrgField) rather than display headings.
            Dim strField As String = ""
            Dim strWhere As String = ""
            ' In summary mode, sel is a comma-separated list of headings, and each heading is
            ' mapped to its OrgField. For example, sel "PARTY,ITEM" with OrgFields "p.name;x" and
            ' "i.code" gives "p.name,i.code". A heading with no match adds nothing, but its comma
            ' is kept, so "A,,B" can result. Only one trailing comma is trimmed.
            If chkSummary.Checked = True Then
                If sel <> "" Then
                    For intI As Int32 = 0 To sel.Split(",").Length - 1
                        For intJ As Int32 = 0 To dTable.Rows.Count - 1

                            If dTable.Rows(intJ).Item("Col_Head") = sel.Split(",")(intI) Then

                                ' OrgField may carry several ';'-separated parts, and only the
                                ' first part is used as the field expression.
                                If dTable.Rows(intJ).Item("OrgField").ToString.Split(";").Length > 1 Then
                                    strField += dTable.Rows(intJ).Item("OrgField").ToString.Split(";")(0)
                                Else
                                    strField += dTable.Rows(intJ).Item("OrgField")
                                End If
                                Exit For
                            End If
                        Next
                        If intI <> sel.Split(",").Length - 1 Then
                            strField += ","
                        End If
                    Next
                    strField = IIf(strField.EndsWith(","), strField.Substring(0, strField.Length - 1), strField)
                End If
            Else
                ' In detail mode the field list comes from row 0's OrderBy. Each item is
                ' upper-cased and trimmed before it is compared with Col_Head, so only upper-case
                ' headings match. The summary branch above compares sel items exactly as given.
                If dTable.Rows(0).Item("OrderBy").ToString.Trim <> "" Then
                    For intI As Integer = 0 To dTable.Rows(0).Item("OrderBy").ToString.Split(",").Length - 1
                        Dim bIsExist As Boolean = True
                        For intJ As Integer = 0 To dTable.Rows.Count - 1
                            If dTable.Rows(intJ).Item("Col_Head") = dTable.Rows(0).Item("OrderBy").ToString.Split(",")(intI).ToUpper.Trim Then
                                If dTable.Rows(intJ).Item("OrgField").ToString.Split(";").Length > 1 Then
                                    strField += dTable.Rows(intJ).Item("OrgField").ToString.Split(";")(0)
                                Else
                                    strField += dTable.Rows(intJ).Item("OrgField")
                                End If
                                Exit For
                            End If
                        Next
                        If intI <> dTable.Rows(0).Item("OrderBy").ToString.Split(",").Length - 1 Then
                            strField += ","
                        End If
                    Next
                    strField = IIf(strField.EndsWith(","), strField.Substring(0, strField.Length - 1), strField)
                End If
            End If
            ' WhereClause is split on single spaces. Tokens equal to a heading (after
            ' upper-casing) are replaced by that column's OrgField; all other tokens are
            ' upper-cased and kept. Tokens are joined with no separator, so "AMT > 100" with AMT
            ' mapped to t.amt becomes "t.amt>100".
            If dTable.Rows(0).Item("WhereClause").ToString.Trim <> "" Then
                For intI As Integer = 0 To dTable.Rows(0).Item("WhereClause").ToString.Split(" ").Length - 1
                    ' bIsExist is reset to True for every token and cleared once a heading match
                    ' supplies the replacement. It decides whether the token itself is appended.
                    Dim bIsExist As Boolean = True
                    For intJ As Integer = 0 To dTable.Rows.Count - 1
                        If dTable.Rows(intJ).Item("Col_Head") = dTable.Rows(0).Item("WhereClause").ToString.Split(" ")(intI).ToUpper.Trim Then
                            If dTable.Rows(intJ).Item("OrgField").ToString.Split(";").Length > 1 Then
                                strWhere += dTable.Rows(intJ).Item("OrgField").ToString.Split(";")(0)
                            Else
                                strWhere += dTable.Rows(intJ).Item("OrgField")
                            End If
                            bIsExist = False
                            Exit For
                        End If
                    Next
                    If bIsExist = True Then
                        strWhere += dTable.Rows(0).Item("WhereClause").ToString.Split(" ")(intI).ToUpper.Trim
                    End If
                Next
            End If
            ' The query runs once here. Everything after it works on in-memory tables and the
            ' report grid.
            newtbale = GetReportTypeSchema(irepid, conn, strpara, "", strField, strWhere)
            ' For summary reports (rep_detailsumm "S"), the result is viewed sorted by its first
            ' column's caption and copied. Detail reports use the result table directly.
            If dTable.Rows(0).Item("rep_detailsumm") = "S" Then
                dvDetailTable = New DataView(newtbale, "", newtbale.Columns(0).Caption, DataViewRowState.CurrentRows)
                dt1 = dvDetailTable.ToTable()
            Else
                dt1 = newtbale
            End If
            ' When the result has an @ag_refname column, its first row's value is kept and later
            ' appended to the report caption after " : ".
            If newtbale.Columns.Contains("@ag_refname") Then
                If newtbale.Rows.Count > 0 Then
                    sRepName1 = CType(newtbale.Rows(0).Item("@ag_refname"), String)
                End If
            End If
            ' DoEvents lets the form repaint after the query before the long row pass starts.
            System.Windows.Forms.Application.DoEvents()
            ' Summary reports are reduced to distinct rows over the visible fields. A field whose
            ' name starts with '@' also brings a code column built from its second and third
            ' characters plus "_Code"; for example, "@ag_name" adds "ag_Code".
            If dTable.Rows(0).Item("rep_detailsumm") = "S" Then
                Dim strcolumn As String = ""
                For i As Integer = 0 To dTable.Rows.Count - 1
                    If dTable.Rows(i).Item("Visible") = "Y" Then
                        strcolumn += dTable.Rows(i).Item("fld_name")
                        If dTable.Rows(i).Item("fld_name").ToString Like "@*" Then
                            strcolumn += "," + dTable.Rows(i).Item("fld_name").ToString.Substring(1, 2) + "_Code"
                        End If
                        If i <> dTable.Rows.Count - 1 Then
                            strcolumn += ","
                        End If
                    End If
                Next
                dt1.Rows.Clear()
                ' SelectDistincts works on a fresh copy of the sorted view, so the rows cleared
                ' from dt1 just before are not needed.
                dt1 = SelectDistincts("", dvDetailTable.ToTable, strcolumn)
            End If
            'Grouping on the Sort Field
            dt1.DefaultView.Sort = strFldName
            If strpara = "" Then strpara = " 1 = 1 "
            ' The first group column is moved to position 0. The summary sort below uses the first
            ' column's caption, so for summary reports this makes the group field the primary sort
            ' key.
            If strFldName <> "" Then dt1.Columns(strFldName).SetOrdinal(0)
            ' dtWhere lists the column definitions whose fld_name starts with EXPRESSION_. Each
            ' ToTable call on it produces a new table, which the loops below index by position.
            dtWhere = New DataView(dTable, " fld_name like 'EXPRESSION_*'", "", DataViewRowState.CurrentRows)
            If dTable.Rows(0).Item("rep_detailsumm") = "S" Then
                dvDetailTable = New DataView(dt1, "", dt1.Columns(0).Caption, DataViewRowState.CurrentRows)
            Else
                dvDetailTable = New DataView(dt1, "", "", DataViewRowState.CurrentRows)
            End If
            ' Detail reports get one extra column per expression definition, added to dt1 (the
            ' view's table) before the sorted copy is made. SRNO columns are String. PERC columns
            ' are Double and filled with dPerc on every row. Other expression columns are Double
            ' and left empty until computed per row.
            If dTable.Rows(0).Item("rep_detailsumm") <> "S" Then
                For intI As Integer = 0 To dtWhere.ToTable.Rows.Count - 1
                    If dtWhere.ToTable.Rows(intI)("Col_head").ToString.ToUpper = "SRNO" Then
                        dvDetailTable.Table.Columns.Add(dtWhere.ToTable.Rows(intI).Item("fld_Name"), GetType(String))
                    ElseIf dtWhere.ToTable.Rows(intI)("Quries").ToString.ToUpper = "PERC" Then
                        dvDetailTable.Table.Columns.Add(dtWhere.ToTable.Rows(intI).Item("fld_Name"), GetType(Double))
                        For intJ As Integer = 0 To dvDetailTable.Table.Rows.Count - 1
                            dvDetailTable.Table.Rows(intJ)(dtWhere.ToTable.Rows(intI).Item("fld_Name")) = dPerc
                        Next
                    Else
                        dvDetailTable.Table.Columns.Add(dtWhere.ToTable.Rows(intI).Item("fld_Name"), GetType(Double))
                    End If
                Next
            End If
            ' The sort key is the group fields joined by a comma, for example "party,item", or
            ' "item" alone when only group 2 is set. Group breaks are found by comparing each row
            ' with its neighbours, so equal group values must be adjacent.
            dvDetailTable.Sort = IIf(strFldName <> "", strFldName, "") + IIf(strFldName1 <> "", IIf(strFldName <> "", ",", "") + strFldName1, "")
            ' dDetailTable is the sorted snapshot that the row pass walks by index. Totals and
            ' labels also read their last row for type checks.
            dDetailTable = dvDetailTable.ToTable
            Dim i99 As Integer = 0
            ' One report column is declared for each visible definition, in dTable order. Later
            ' code that indexes grid cells by counting visible definitions relies on this order.
            For intP As Integer = 0 To dTable.Rows.Count - 1
                If dTable.Rows(intP)("VISIBLE") = "Y" Then
                    ' Data types map to a display kind and format: date types give "D" with no
                    ' format; DOUBLE and DECIMAL give "N" with "######" followed by
                    ' coDecimalFormat; INT32, INTEGER and INT64 give "N" with "######0"; anything
                    ' else gives "C".
                    If UCase(dTable.Rows(intP)("DataType")) = "DATETIME" OrElse UCase(dTable.Rows(intP)("DataType")) = "DATE" Then
                        strdtype = "D" : strComments = ""
                    ElseIf UCase(dTable.Rows(intP)("DataType")) = "DOUBLE" OrElse UCase(dTable.Rows(intP)("DataType")) = "DECIMAL" Then
                        strdtype = "N" : strComments = "######" & coDecimalFormat
                    ElseIf UCase(dTable.Rows(intP)("DataType")) = "INT32" OrElse UCase(dTable.Rows(intP)("DataType")) = "INTEGER" OrElse UCase(dTable.Rows(intP)("DataType")) = "INT64" Then 'because of mysql 
                        strdtype = "N" : strComments = "######0"
                    Else
                        strdtype = "C" : strComments = ""
                    End If

                    If Not dTable.Rows(intP)("show_sum") Is Nothing OrElse UCase(dTable.Rows(intP)("show_sum")) <> "" OrElse UCase(dTable.Rows(intP)("show_sum")) <> "NOTHING" Then
                        ' show_sum text is matched case-insensitively: SUM becomes 1, COUNT 2,
                        ' AVERAGE 3, and any other text 0.
                        If dTable.Rows(intP)("show_sum").ToString.ToUpper = "AVERAGE" Then
                            iSumOpt = 3
                        ElseIf dTable.Rows(intP)("show_sum").ToString.ToUpper = "SUM" Then
                            iSumOpt = 1
                        ElseIf dTable.Rows(intP)("show_sum").ToString.ToUpper = "COUNT" Then
                            iSumOpt = 2
                        Else
                            iSumOpt = 0
                        End If
                    End If
                    ' Each column's heading serves as both name and caption, with width 10.
                    ' EXPRESSION_ columns are always numeric: they use "######0" when they have no
                    ' QURIES text or are SRNO, and "###0.00" otherwise.
                    oslreport.AddColumn(dTable.Rows(intP)("col_head"), dTable.Rows(intP)("col_head"), IIf(dTable.Rows(intP)("fld_name") Like "EXPRESSION_*", "N", strdtype), 10, IIf(dTable.Rows(intP)("fld_name") Like "EXPRESSION_*", IIf(UCase(dTable.Rows(intP)("QURIES")) = "" OrElse dTable.Rows(intP)("col_head") = "SRNO", "######0", "###0.00"), strComments), True, iSumOpt, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If
            Next
            ' With no rows, the user gets a message and the method returns before any grid row is
            ' written. The columns declared above are never shown.
            If dvDetailTable.Count = 0 Then
                MsgBox("No Records Found In Given Criteria!", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim Temp As String = ""
            Dim tempsubtot As String = ""
            ' nR is 1 when group 1 changed on the current row and 0 otherwise. It is passed with
            ' the group-2 heading.
            Dim nR As Integer = 1
            oFieldArr.Clear()
            prvColHead = ""
            prvColHead1 = ""
            ' The progress bar runs from 1 to the number of detail rows and steps once per row.
            pBar.Visible = True
            pBar.Minimum = 1
            pBar.Maximum = dDetailTable.Rows.Count
            pBar.Value = 1
            pBar.Step = 1
            Dim bRowinserted As Boolean = False
            ' In summary mode, arrlist holds one [heading, last value] pair per selected heading.
            ' The values start as "", so the first detail row always counts as a change and
            ' inserts a grid row.
            If chkSummary.Checked = True Then
                If sel <> "" Then
                    ReDim arrlist(sel.Split(",").Length - 1)
                    For intP As Integer = 0 To sel.Split(",").Length - 1
                        arrlist(intP) = New String() {sel.Split(",")(intP), ""}
                    Next
                End If
            End If
            ' The main pass writes one detail row per iteration. After the fields are written, it
            ' checks whether the next row starts a new group-2 or group-1 block and, if so,
            ' inserts the subtotal lines at once.
            For nC As Integer = 0 To dDetailTable.Rows.Count - 1
                If strColhead <> "" Then
                    ' Temp still holds the previous row's group-1 value here, because it is only
                    ' updated inside the field loop below. Comparing before that update is what
                    ' detects the break.
                    If dDetailTable.Rows(nC).Item(strFldName).ToString = Temp Then
                        bFound = False
                        nR = 0
                    Else
                        nR = 1
                        ' A new group-1 value writes a heading line such as "PARTY : North".
                        ' tempsubtot is then cleared so the group-2 heading is repeated under the
                        ' new group even if its value matches the last one, and nContSum restarts
                        ' for the group.
                        oslreport.AutoWord(strColhead + " : " + dDetailTable.Rows(nC).Item(strFldName).ToString, "Autoword", 1)
                        bFound = True
                        tempsubtot = ""
                        nContSum = 0
                    End If
                End If
                If strColhead1 <> "" Then
                    ' tempsubtot holds the previous group-2 value at this point, in the same way
                    ' Temp does for group 1, so a change here writes a new group-2 heading.
                    If dDetailTable.Rows(nC).Item(strFldName1).ToString = tempsubtot Then
                        bFound1 = False
                    Else
                        oslreport.AutoWord(strColhead1 + " : " + dDetailTable.Rows(nC).Item(strFldName1).ToString, "Autoword2", nR)
                        bFound1 = True
                        nContSum = 0
                    End If
                End If
                If chkSummary.Checked = True Then
                    ' A new grid row is inserted only when any selected column's value differs
                    ' from the one stored in arrlist. Consecutive detail rows with the same key
                    ' are therefore written over the same grid row, collapsing them into one
                    ' summary line.
                    If sel <> "" Then
                        satisfyCond = False
                        For intS As Integer = 0 To arrlist.Length - 1
                            For intj As Integer = 0 To dTable.Rows.Count - 1
                                If arrlist(intS)(0) = dTable.Rows(intj).Item("col_head").ToString Then
                                    If arrlist(intS)(1) <> dDetailTable.Rows(nC).Item(dTable.Rows(intj).Item("fld_name")) Then
                                        arrlist(intS)(1) = dDetailTable.Rows(nC).Item(dTable.Rows(intj).Item("fld_name"))
                                        satisfyCond = True
                                    End If
                                End If
                            Next
                        Next
                        If satisfyCond = True Then
                            oslreport.InsertRow()
                            For intP As Integer = 0 To dTable.Rows.Count - 1
                                ' Starting a new summary line resets every definition's SummOption
                                ' to 0, so the running SUM for each column starts again on the new
                                ' line.
                                dTable.Rows(intP).Item("SummOption") = 0
                            Next
                        End If
                    End If
                Else
                    ' Detail reports insert one grid row for every detail row.
                    oslreport.InsertRow()
                End If
                pBar.PerformStep()
                ' Field values are written column by column into the current grid row, in dTable
                ' order.
                For nF As Integer = 0 To dTable.Rows.Count - 1
                    Dim bNewRow As Boolean = True
                    If dTable.Rows(nF)("VISIBLE") = "Y" Then
                        If strColhead <> "" Then
                            If dTable.Rows(nF).Item("col_head").ToString = strColhead Then
                                ' The group values are copied into Temp and tempsubtot only after
                                ' the heading checks have run. The subtotal checks after this loop
                                ' compare the next row against these updated values.
                                If Temp <> dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString Then
                                    Temp = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString
                                End If
                            End If
                        End If
                        If strColhead1 <> "" Then
                            If dTable.Rows(nF).Item("col_head").ToString = strColhead1 Then
                                If tempsubtot <> dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString Then
                                    tempsubtot = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString
                                End If
                            End If
                        End If
                        ' SUPPRESS1 columns (other than the group-1 column itself) show a value
                        ' only when it changes. The first row (prvColHead still empty) and the
                        ' first row of a new group 1 (bFound) always show their values.
                        If dTable.Rows(nF)("SUPPRESS1") AndAlso dTable.Rows(nF).Item("col_head") <> strColhead Then
                            If prvColHead = "" Then
                                oFieldArr.Add(dTable.Rows(nF).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString)
                                If oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "INT32" Then
                                    oValue = CType(dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), Integer)
                                Else
                                    oValue = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                                End If
                                ' In summary mode, a column that is not SUM is written only if its
                                ' heading is in sel; SUM columns are always written. The same
                                ' bNewRow test guards every write in this loop.
                                If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                    If chkSummary.Checked = True Then
                                        bNewRow = False
                                        For intP As Int32 = 0 To sel.Split(",").Length - 1
                                            If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                bNewRow = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                If bNewRow = True Then
                                    nsum_ValuePrvRow = 0
                                    If chkSummary.Checked = True Then
                                        If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                            If nC <> 0 Then
                                                ' Running SUM in summary mode: SummOption takes the
                                                ' previous detail row's value, and the current value
                                                ' is added on top. For amounts 10, 20 and 5 on one
                                                ' line, the written value goes 10, then 30, then 35.
                                                dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                            End If
                                        End If
                                    End If
                                    oslreport.Fields(dTable.Rows(nF).Item("col_head"), oValue, False, 0, "Sub.Tot.")
                                End If
                            Else
                                If bFound = True Then
                                    oFieldArr.Add(dTable.Rows(nF).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString)
                                    If oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "INT32" Then
                                        oValue = CType(dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), Integer)
                                    Else
                                        oValue = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                                    End If
                                    If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                        If chkSummary.Checked = True Then
                                            bNewRow = False
                                            For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                    bNewRow = True
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                    If bNewRow = True Then
                                        nsum_ValuePrvRow = 0
                                        If chkSummary.Checked = True Then
                                            If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                                If nC <> 0 Then
                                                    dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                    oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                                End If
                                            End If
                                        End If
                                        oslreport.Fields(dTable.Rows(nF).Item("col_head"), oValue, False, 0, "Sub.Tot.")
                                    End If
                                Else
                                    ' Here neither the first row nor a group-1 break applies, so
                                    ' prvColHead has been set by an earlier row and nC is at least
                                    ' 1. That makes the previous-row read safe. ocolhead gets
                                    ' every SUPPRESS1 column's previous value and
                                    ' ArrSumm_MaxColName gets its current value.
                                    ocolhead.Clear()
                                    ArrSumm_MaxColName.Clear()
                                    For intK As Integer = 0 To dTable.Rows.Count - 1
                                        If dTable.Rows(intK)("SUPPRESS1") Then
                                            ocolhead.Add(dTable.Rows(intK).Item("col_head") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(intK).Item("fld_name")).ToString)
                                            ArrSumm_MaxColName.Add(dTable.Rows(intK).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(intK).Item("fld_name")).ToString)
                                        End If
                                    Next
                                    ' The blank written for an unchanged value is a Decimal 0 for
                                    ' Decimal grid columns and DBNull for all others.
                                    If oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "DECIMAL" Then
                                        oValue = CDec("0")
                                    Else
                                        oValue = DBNull.Value
                                    End If
                                    ' ArrayToStrList's result has its first two and last two
                                    ' characters stripped before the comparison. Equal strings
                                    ' mean no SUPPRESS1 column changed since the previous row, so
                                    ' the blank is written instead of the value.
                                    If ArrayToStrList(ocolhead).Substring(2, ArrayToStrList(ocolhead).Length - 4).Trim = ArrayToStrList(ArrSumm_MaxColName).Substring(2, ArrayToStrList(ArrSumm_MaxColName).Length - 4).Trim Then
                                        If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                            If chkSummary.Checked = True Then
                                                bNewRow = False
                                                For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                    If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                        bNewRow = True
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                        If bNewRow = True Then
                                            nsum_ValuePrvRow = 0
                                            If chkSummary.Checked = True Then
                                                If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                                    If nC <> 0 Then
                                                        dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                        oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                                    End If
                                                End If
                                            End If
                                            oslreport.Fields(dTable.Rows(nF).Item("col_head"), oValue, False, 0, "Sub.Tot.")
                                        End If
                                    Else
                                        ' When any suppressed column changed, the real value is
                                        ' written. Columns whose Datatype starts with EXP write
                                        ' nothing at this point.
                                        oFieldArr.Add(dTable.Rows(nF).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString)
                                        If dTable.Rows(nF)("Datatype") Like "EXP*" Then
                                        Else
                                            If oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "INT32" Then
                                                oValue = CType(dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), Integer)
                                            Else
                                                oValue = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                                            End If
                                            If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                                If chkSummary.Checked = True Then
                                                    bNewRow = False
                                                    For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                        If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                            bNewRow = True
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                            If bNewRow = True Then
                                                nsum_ValuePrvRow = 0
                                                If chkSummary.Checked = True Then
                                                    If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                                        If nC <> 0 Then
                                                            dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                            oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                                        End If
                                                    End If
                                                End If
                                                oslreport.Fields(dTable.Rows(nF).Item("col_head"), oValue, False, 0, "Sub.Tot.")
                                            End If
                                        End If
                                    End If
                                    ' The same comparison decides the second write. If nothing
                                    ' changed, non-numeric columns are blanked with DBNull, while
                                    ' DOUBLE, INTEGER and DECIMAL columns keep what was written
                                    ' above.
                                    If ArrayToStrList(ocolhead).Substring(2, ArrayToStrList(ocolhead).Length - 4).Trim = ArrayToStrList(ArrSumm_MaxColName).Substring(2, ArrayToStrList(ArrSumm_MaxColName).Length - 4).Trim Then
                                        If dTable.Rows(nF).Item("DATATYPE").ToString.ToUpper <> "DOUBLE" AndAlso dTable.Rows(nF).Item("DATATYPE").ToString.ToUpper <> "INTEGER" AndAlso dTable.Rows(nF).Item("DATATYPE").ToString.ToUpper <> "DECIMAL" Then
                                            If chkSummary.Checked = True Then
                                                bNewRow = False
                                                For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                    If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                        bNewRow = True
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            If bNewRow = True Then oslreport.Fields(dTable.Rows(nF).Item("col_head"), DBNull.Value, False, 0, "Sub.Tot.")
                                        End If
                                    Else
                                        ' In this branch the value comes straight from
                                        ' dDetailTable. In summary SUM mode the accumulated figure
                                        ' is stored back into the dDetailTable cell, and later
                                        ' rows read that stored figure as their previous-row
                                        ' value.
                                        oFieldArr.Add(dTable.Rows(nF).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString)
                                        If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                            If chkSummary.Checked = True Then
                                                bNewRow = False
                                                For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                    If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                        bNewRow = True
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                        If bNewRow = True Then
                                            nsum_ValuePrvRow = 0
                                            If chkSummary.Checked = True Then
                                                If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                                    If nC <> 0 Then
                                                        dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                        dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")) = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                                                    End If
                                                End If
                                            End If
                                            oslreport.Fields(dTable.Rows(nF).Item("col_head"), dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), False, 0, "Sub.Tot.")
                                        End If
                                        If bNewRow = True Then oslreport.Fields(dTable.Rows(nF).Item("col_head"), dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), False, 0, "Sub.Tot.")
                                    End If
                                End If
                            End If
                        ElseIf (dTable.Rows(nF)("SUPPRESS2") OrElse dTable.Rows(nF)("SUPPRESS1")) AndAlso dTable.Rows(nF).Item("col_head") <> strColhead Then
                            If prvColHead1 = "" Then
                                OrgSplit.Add(dTable.Rows(nF).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString)
                                If oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "INT32" Then
                                    oValue = CType(dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), Integer)
                                Else
                                    oValue = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                                End If
                                If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                    If chkSummary.Checked = True Then
                                        bNewRow = False
                                        For intP As Int32 = 0 To sel.Split(",").Length - 1
                                            If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                bNewRow = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                If bNewRow = True Then
                                    nsum_ValuePrvRow = 0
                                    If chkSummary.Checked = True Then
                                        If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                            If nC <> 0 Then
                                                dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                            End If
                                        End If
                                    End If
                                    oslreport.Fields(dTable.Rows(nF).Item("col_head"), oValue, False, 0, "Sub.Tot.")
                                End If
                            Else
                                If bFound = True Then
                                    OrgSplit.Add(dTable.Rows(nF).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString)
                                    If oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "INT32" Then
                                        oValue = CType(dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), Integer)
                                    Else
                                        oValue = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                                    End If
                                    If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                        If chkSummary.Checked = True Then
                                            bNewRow = False
                                            For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                    bNewRow = True
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                    If bNewRow = True Then
                                        nsum_ValuePrvRow = 0
                                        If chkSummary.Checked = True Then
                                            If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                                If nC <> 0 Then
                                                    dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                    oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                                End If
                                            End If
                                        End If
                                        oslreport.Fields(dTable.Rows(nF).Item("col_head"), oValue, False, 0, "Sub.Tot.")
                                    End If
                                Else
                                    ' As in the SUPPRESS1 branch, reaching this point implies an
                                    ' earlier row set prvColHead1, so reading row nC-1 stays in
                                    ' range.
                                    ocolhead1.Clear()
                                    ArrSumm_MaxColName1.Clear()
                                    For intK As Integer = 0 To dTable.Rows.Count - 1
                                        If dTable.Rows(intK)("SUPPRESS2") OrElse dTable.Rows(intK)("SUPPRESS1") Then
                                            ocolhead1.Add(dTable.Rows(intK).Item("col_head") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(intK).Item("fld_name")).ToString)
                                            ArrSumm_MaxColName1.Add(dTable.Rows(intK).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(intK).Item("fld_name")).ToString)
                                        End If
                                    Next
                                    ' Equal stripped strings mean none of the SUPPRESS1 or
                                    ' SUPPRESS2 columns changed, so a DBNull blank is written
                                    ' instead of the value.
                                    If ArrayToStrList(ocolhead1).Substring(2, ArrayToStrList(ocolhead1).Length - 4).Trim = ArrayToStrList(ArrSumm_MaxColName1).Substring(2, ArrayToStrList(ArrSumm_MaxColName1).Length - 4).Trim Then
                                        If chkSummary.Checked = True Then
                                            bNewRow = False
                                            For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                    bNewRow = True
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        If bNewRow = True Then oslreport.Fields(dTable.Rows(nF).Item("col_head"), DBNull.Value, False, 0, "Sub.Tot.")
                                    Else
                                        OrgSplit.Add(dTable.Rows(nF).Item("col_head") + dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")).ToString)
                                        If oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "INT32" Then
                                            oValue = CType(dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")), Integer)
                                        Else
                                            oValue = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                                        End If
                                        If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                            If chkSummary.Checked = True Then
                                                bNewRow = False
                                                For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                    If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                        bNewRow = True
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                        If bNewRow = True Then
                                            nsum_ValuePrvRow = 0
                                            If chkSummary.Checked = True Then
                                                If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                                    If nC <> 0 Then
                                                        dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                        oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                                    End If
                                                End If
                                            End If
                                            oslreport.Fields(dTable.Rows(nF).Item("col_head"), oValue, False, 0, "Sub.Tot.")
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' For ordinary columns, an empty value in a Decimal grid column
                            ' becomes dPerc for PERC columns and 0 otherwise. That way the cell
                            ' holds a number the total code can add.
                            If dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name")) Is DBNull.Value AndAlso oslreport.oGrid.Columns(dTable.Rows(nF).Item("col_head")).DataType.Name.ToUpper = "DECIMAL" Then
                                If dTable.Rows(nF)("Quries").ToString.ToUpper = "PERC" Then
                                    oValue = CDec(dPerc)
                                Else
                                    oValue = CDec(0)
                                End If
                            Else
                                oValue = dDetailTable.Rows(nC).Item(dTable.Rows(nF).Item("fld_name"))
                            End If
                            ' Expression columns (Datatype starting with EXP, other than SRNO and
                            ' PERC) are computed from db_expr, a ';'-separated list of alternating
                            ' operands and operators. An operand is either a numeric literal or a
                            ' field name.
                            If dTable.Rows(nF)("Datatype").ToString.ToUpper Like "EXP*" Then
                                If dTable.Rows(nF)("Col_head").ToString.ToUpper <> "SRNO" AndAlso dTable.Rows(nF)("Quries").ToString.ToUpper <> "PERC" Then
                                    Dim arrExpr As New ArrayList
                                    arrExpr.Clear()
                                    Dim bExprFound As Boolean = False
                                    Dim dtExpr As New DataTable
                                    dtExpr = dtWhere.ToTable
                                    For intE As Integer = 0 To dtExpr.Rows.Count - 1
                                        ' The loop runs over every expression definition in dtExpr
                                        ' and over the tokens of this column's db_expr. Operand
                                        ' and operator tokens are taken from the dtExpr row being
                                        ' visited.
                                        For intK As Integer = 0 To dTable.Rows(nF)("db_expr").ToString.Split(";").Length - 1
                                            If dtExpr.Rows(intE)("Col_head").ToString.ToUpper <> "SRNO" AndAlso dtExpr.Rows(intE)("Quries").ToString.ToUpper <> "PERC" Then
                                                If dTable.Rows(nF)("db_expr").ToString.Split(";")(intK) <> "" Then
                                                    ' Val returns 0 for text that is not a number, so
                                                    ' any token whose value is 0 or less is treated as a
                                                    ' field name. A literal 0 or a negative literal is
                                                    ' therefore looked up as a field too.
                                                    If Val(dTable.Rows(nF)("db_expr").ToString.Split(";")(intK)) <= 0 Then
                                                        Dim intR As Integer = 0
                                                        Dim dtFields As New DataTable
                                                        dtFields = dTable
                                                        ' The field lookup skips the definition whose first
                                                        ' column value equals the expression row's own. It
                                                        ' stops at the first definition whose fld_name
                                                        ' matches the token, ignoring case.
                                                        For intR = 0 To dtFields.Rows.Count - 1
                                                            If dtExpr.Rows(intE)(0) <> dtFields.Rows(intR)(0) Then
                                                                If dtExpr.Rows(intE)("db_expr").ToString.Split(";").Length > 1 Then
                                                                    If Not (dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) = "-" AndAlso dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) = "+" AndAlso dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) = "*") OrElse dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) <> "/" Then
                                                                        If dtFields.Rows(intR)("fld_name").ToString.ToUpper = dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK).ToUpper Then
                                                                            bExprFound = True
                                                                            Exit For
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                        If bExprFound Then
                                                            If Not (dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) = "-" AndAlso dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) = "+" AndAlso dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) = "*") OrElse dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK) <> "/" Then
                                                                ' The operand is read from the last grid row, not
                                                                ' from dDetailTable. It therefore holds this row's
                                                                ' value only if the referenced column was written
                                                                ' earlier in dTable order.
                                                                strExprValue = oslreport.oGrid.DataRows.Item(oslreport.oGrid.DataRows.Count - 1).Cells(dtFields.Rows(intR)("col_head")).Value
                                                            End If
                                                        End If
                                                    Else
                                                        ' Numeric literals pass through Val and back to
                                                        ' text, so "1.50" becomes "1.5".
                                                        strExprValue = CStr(Val(dTable.Rows(nF)("db_expr").ToString.Split(";")(intK)))
                                                        bExprFound = True
                                                    End If
                                                    If bExprFound Then
                                                        arrExpr.Add(strExprValue)
                                                        bExprFound = False
                                                        ' After each operand, the following operator is
                                                        ' stored and its token skipped. No operator is read
                                                        ' once intK reaches Length-2, so db_expr is expected
                                                        ' to end with ';', as in "QTY;*;RATE;", which leaves
                                                        ' an empty last token.
                                                        If intK <> dTable.Rows(nF)("db_expr").ToString.Split(";").Length - 2 Then
                                                            arrExpr.Add(dtExpr.Rows(intE)("db_expr").ToString.Split(";")(intK + 1))
                                                            intK = intK + 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                        ' Evaluation runs strictly left to right with no operator
                                        ' precedence. The first element seeds the value, then each
                                        ' operator is applied to the next element. "A;+;B;*;C;"
                                        ' with 2, 3 and 4 gives (2+3)*4 = 20.
                                        Dim dblExprValue As Double = 0
                                        Dim intOp As Integer = 0
                                        For intL As Integer = 0 To arrExpr.Count - 1
                                            If intL > intOp Then
                                                Select Case arrExpr(intL)
                                                    Case "*"
                                                        dblExprValue = Val(dblExprValue) * Val(arrExpr(intL + 1))
                                                    Case "+"
                                                        dblExprValue = Val(dblExprValue) + Val(arrExpr(intL + 1))
                                                    Case "-"
                                                        dblExprValue = Val(dblExprValue) - Val(arrExpr(intL + 1))
                                                    Case "/"
                                                        dblExprValue = Val(dblExprValue) / Val(arrExpr(intL + 1))
                                                End Select
                                                intOp = intOp + 1
                                                intL = intL + 1
                                            Else
                                                dblExprValue = CDbl(arrExpr(intL))
                                            End If
                                        Next
                                        arrExpr.Clear()
                                        ' A result flagged ContSum = "Y" is added to nContSum,
                                        ' which runs across the group; otherwise it becomes the
                                        ' cell value, rounded to an Integer by CInt. The
                                        ' evaluation repeats for each dtExpr row, so each pass
                                        ' adds again or overwrites.
                                        If dTable.Rows(nF)("ContSum") = "Y" Then
                                            nContSum += CInt(dblExprValue)
                                        Else
                                            oValue = CInt(dblExprValue)
                                        End If
                                    Next
                                End If
                            End If
                            ' INT64 columns are written through CInt, which narrows them to Int32.
                            ' Values outside that range raise OverflowException, which the outer
                            ' Catch shows as a message.
                            If dDetailTable.Columns(dTable.Rows(nF)("fld_name")).datatype.name.ToString.ToUpper = "INT64" Then
                                If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                    If chkSummary.Checked = True Then
                                        bNewRow = False
                                        For intP As Int32 = 0 To sel.Split(",").Length - 1
                                            If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                bNewRow = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                If bNewRow = True Then
                                    nsum_ValuePrvRow = 0
                                    If chkSummary.Checked = True Then
                                        If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                            If nC <> 0 Then
                                                dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                            End If
                                        End If
                                    End If
                                    oslreport.Fields(dTable.Rows(nF).Item("col_head"), CInt(IIf(dTable.Rows(nF)("ContSum") = "Y", nContSum, oValue)), False, 0, "Sub.Tot.")
                                End If
                            ElseIf dTable.Rows(nF)("Quries").ToString.ToUpper = "PERC" Then
                                If chkSummary.Checked = True Then
                                    bNewRow = False
                                    For intP As Int32 = 0 To sel.Split(",").Length - 1
                                        If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                            bNewRow = True
                                            Exit For
                                        End If
                                    Next
                                End If
                                If bNewRow = True Then oslreport.Fields(dTable.Rows(nF).Item("col_head"), CDbl(dPerc), False, 0, "Sub.Tot.")
                            Else
                                If oValue.GetType.ToString.ToUpper = "SYSTEM.INT32" Then
                                    oValue = oValue
                                Else
                                    oValue = oValue
                                End If
                                ' The OP BAL column always shows nContSum as an Integer. The inner
                                ' test repeats the outer one, so oValue is never chosen there.
                                If dTable.Rows(nF).Item("col_head").ToString = "OP BAL" Then
                                    If chkSummary.Checked = True Then
                                        bNewRow = False
                                        For intP As Int32 = 0 To sel.Split(",").Length - 1
                                            If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                bNewRow = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If bNewRow = True Then oslreport.Fields(dTable.Rows(nF).Item("col_head"), CInt(IIf(dTable.Rows(nF).Item("col_head").ToString = "OP BAL", nContSum, IIf(oValue < 0, 0, oValue))), False, 0, "Sub.Tot.")
                                Else
                                    Dim bShowValue As Boolean = True
                                    ' For ordinary columns that are not ContSum, a DBNull value
                                    ' leaves the cell unwritten. Expression columns, SRNO and
                                    ' ContSum columns are always written.
                                    If Not (dTable.Rows(nF)("fld_name") Like "EXPRESSION_*") AndAlso dTable.Rows(nF)("col_head") <> "SRNO" Then
                                        If dTable.Rows(nF)("ContSum") <> "Y" Then
                                            If oValue Is DBNull.Value Then bShowValue = False
                                        End If
                                    End If
                                    If bShowValue = True Then
                                        If UCase(dTable.Rows(nF)("show_sum")) <> "SUM" Then
                                            If chkSummary.Checked = True Then
                                                bNewRow = False
                                                For intP As Int32 = 0 To sel.Split(",").Length - 1
                                                    If sel.Split(",")(intP) = dTable.Rows(nF).Item("col_head") Then
                                                        bNewRow = True
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                        If bNewRow = True Then
                                            nsum_ValuePrvRow = 0
                                            If chkSummary.Checked = True Then
                                                If UCase(dTable.Rows(nF)("show_sum")) = "SUM" Then
                                                    If nC <> 0 Then
                                                        ' On the row that started a new summary line
                                                        ' (satisfyCond), accumulation is skipped. The line's
                                                        ' total then starts from this row's own value
                                                        ' instead of carrying in the previous line's last
                                                        ' value.
                                                        If Not satisfyCond Then
                                                            dTable.Rows(nF).Item("SummOption") = dTable.Rows(nF).Item("SummOption") + dDetailTable.Rows(nC - 1).Item(dTable.Rows(nF).Item("fld_name"))
                                                            oValue = dTable.Rows(nF).Item("SummOption") + oValue
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' An SRNO expression column shows nC + 1, the 1-based
                                            ' position in dDetailTable. In summary mode this
                                            ' counts detail rows, not summary lines. ContSum
                                            ' columns show nContSum, and all others show oValue.
                                            oslreport.Fields(dTable.Rows(nF).Item("col_head"), IIf(dTable.Rows(nF)("fld_name") Like "EXPRESSION_*" AndAlso dTable.Rows(nF)("col_head") = "SRNO", nC + 1, IIf(dTable.Rows(nF)("ContSum") = "Y", Convert.ToInt32(nContSum), oValue)), False, 0, "Sub.Tot.")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The joined suppressed values of this row become the previous-row reference for
                ' the next iteration. Once set, prvColHead is never emptied, so only the very
                ' first row uses the "always show" path.
                If oFieldArr.Count <> 0 Then
                    prvColHead = ArrayToStrList(oFieldArr).Substring(2, ArrayToStrList(oFieldArr).Length - 4).Trim
                    oFieldArr.Clear()
                End If
                If OrgSplit.Count <> 0 Then
                    prvColHead1 = ArrayToStrList(OrgSplit).Substring(2, ArrayToStrList(OrgSplit).Length - 4).Trim
                    OrgSplit.Clear()
                End If
                ' The row is committed before the subtotal checks below read the grid.
                oslreport.UpdateRow()
                Dim bShowrow1 As Boolean = True
                For ni As Integer = 0 To dTable.Rows.Count - 1
                    If dTable.Rows(ni)("VISIBLE") = "Y" Then
                        If dTable.Rows(ni)("col_head").ToString = strColhead1 Then
                            If strColhead1 <> "" Then
                                If tempsubtot <> "" Then
                                    ' A group-2 subtotal follows the current row when a next row
                                    ' exists and its group-1 or group-2 value differs. The final
                                    ' group is closed after the main loop, because this test has
                                    ' no next row for the last detail row.
                                    If dDetailTable.Rows.Count > nC + 1 Then
                                        If Temp <> dDetailTable.Rows(nC + 1).Item(strFldName).ToString Then
                                            bShowrow1 = True
                                        Else
                                            If tempsubtot <> dDetailTable.Rows(nC + 1).Item(dTable.Rows(ni).Item("fld_name")).ToString Then
                                                bShowrow1 = True
                                            Else
                                                bShowrow1 = False
                                            End If
                                        End If
                                        If bShowrow1 = True Then
                                            For intP As Int32 = 0 To dTable.Rows.Count - 1
                                                If Not dTable.Rows(intP).Item("show_sum") Is Nothing AndAlso UCase(dTable.Rows(intP).Item("show_sum")) <> "" AndAlso UCase(dTable.Rows(ni).Item("show_sum")) <> "NOTHING" Then
                                                    ' One blank total line is inserted if some
                                                    ' definition carries a show_sum setting, and the
                                                    ' loop then exits so only one line is added.
                                                    oslreport.InsertRow()
                                                    Exit For
                                                End If
                                            Next

                                            For intP As Int32 = 0 To dTable.Rows.Count - 1
                                                If Not dTable.Rows(intP).Item("show_sum") Is Nothing OrElse UCase(dTable.Rows(intP).Item("show_sum")) <> "" OrElse UCase(dTable.Rows(ni).Item("show_sum")) <> "NOTHING" Then
                                                    ' A SUM subtotal adds the grid rows whose group-2
                                                    ' cell equals tempsubtot and group-1 cell equals
                                                    ' Temp. Bold cells are skipped; the totals
                                                    ' themselves are written with the third Fields
                                                    ' argument True. Empty and DBNull cells count as 0.
                                                    If UCase(dTable.Rows(intP).Item("show_sum")) = "SUM" Then
                                                        Dim sngValue As Double = 0
                                                        For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                            If tempsubtot = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead1).Value AndAlso Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value Then
                                                                If oslreport.oGrid.DataRows.Item(intI).Cells(CStr(dTable.Rows(intP).Item("col_head"))).Font.Bold = False Then
                                                                    If oslreport.oGrid.DataRows.Item(intI).Cells(CStr(dTable.Rows(intP).Item("col_head"))).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(CStr(dTable.Rows(intP).Item("col_head"))).Value Is DBNull.Value Then
                                                                        sngValue += 0
                                                                    Else
                                                                        sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(CStr(dTable.Rows(intP).Item("col_head"))).Value)
                                                                    End If
                                                                End If

                                                            End If
                                                        Next
                                                        ' The type check uses the first three letters of the
                                                        ' grid column's type name, so Int16, Int32 and Int64
                                                        ' columns get a CInt total and the rest keep the
                                                        ' Double.
                                                        If oslreport.oGrid.Columns(CStr(dTable.Rows(intP).Item("col_head"))).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                            oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 0, "Sub.Tot.")
                                                        Else
                                                            oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 0, "Sub.Tot.")
                                                        End If
                                                        bRowinserted = True
                                                    ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "AVERAGE" Then
                                                        Dim sngValue As Double = 0
                                                        Dim iCounter As Double = 0
                                                        For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                            If tempsubtot = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead1).Value Then
                                                                If oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is DBNull.Value Then
                                                                    iCounter += 0
                                                                    sngValue += 0
                                                                Else
                                                                    iCounter += 1
                                                                    sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value)
                                                                End If
                                                            End If
                                                        Next
                                                        If oslreport.oGrid.Columns(intP).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                            oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(If(iCounter = 0, 0, sngValue / iCounter)), True, 0, "Sub.Tot.")
                                                        Else
                                                            oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue / iCounter, True, 0, "Sub.Tot.")
                                                        End If
                                                        bRowinserted = True
                                                    ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "COUNT" Then
                                                        Dim sngValue As Double = 0
                                                        For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                            If tempsubtot = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead1).Value Then
                                                                If oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is DBNull.Value Then
                                                                    sngValue += 0
                                                                Else
                                                                    sngValue += 1
                                                                End If
                                                            End If
                                                        Next
                                                        If oslreport.oGrid.Columns(intP).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                            oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 0, "Sub.Tot.")
                                                        Else
                                                            oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 0, "Sub.Tot.")
                                                        End If
                                                        bRowinserted = True
                                                    End If
                                                    If bRowinserted = True Then
                                                        ' The total line is labelled with the group values,
                                                        ' converted to the type of the corresponding detail
                                                        ' column in the last dDetailTable row: DateTime
                                                        ' through CDate, String as is, and anything else
                                                        ' through Val.
                                                        If i99 = 0 Then
                                                            For ni1 As Integer = 0 To dTable.Rows.Count - 1
                                                                If strColhead1 = dTable.Rows(ni1).Item("col_head").ToString Then
                                                                    If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1).Item(dTable.Rows(ni1).Item("fld_name")).GetType().Name.ToString()) = "DATETIME" Then
                                                                        oslreport.Fields(strColhead1, CDate(tempsubtot), False, 0, "Sub.Tot.")
                                                                        oslreport.Fields(strColhead, Temp, False, 0, "Sub.Tot.")
                                                                    Else
                                                                        oslreport.Fields(strColhead1, IIf(UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "STRING", tempsubtot, Val(tempsubtot)), False, 0, "Sub.Tot.")
                                                                        If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName).GetType().Name.ToString()) = "STRING" Then
                                                                            oGrpValue = Temp
                                                                        ElseIf UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName).GetType().Name.ToString()) = "DATETIME" Then
                                                                            oGrpValue = CDate(Temp)
                                                                        Else
                                                                            oGrpValue = Val(Temp)
                                                                        End If
                                                                        oslreport.Fields(strColhead, oGrpValue, False, 0, "Sub.Tot.")
                                                                    End If
                                                                End If
                                                            Next
                                                            i99 = i99 + 1
                                                        End If
                                                    End If
                                                End If
                                                ' i99 goes back to 0 after every column, so the
                                                ' labels are rewritten on each later pass once
                                                ' bRowinserted is set.
                                                i99 = 0
                                            Next
                                            oslreport.UpdateRow()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                oslreport.UpdateRow()
                For nI As Integer = 0 To dTable.Rows.Count - 1
                    If dTable.Rows(nI)("VISIBLE") = "Y" Then
                        If dTable.Rows(nI)("col_head").ToString = strColhead Then
                            If strColhead <> "" Then
                                If Temp <> "" Then
                                    ' A group-1 subtotal follows when the next detail row has a
                                    ' different group-1 value. Its totals are written with level 1
                                    ' instead of the level 0 used for group 2.
                                    If dDetailTable.Rows.Count > nC + 1 Then
                                        If Temp <> dDetailTable.Rows(nC + 1).Item(dTable.Rows(nI).Item("fld_name")).ToString Then
                                            For intP As Int32 = 0 To dTable.Rows.Count - 1
                                                If Not dTable.Rows(intP).Item("show_sum") Is Nothing AndAlso UCase(dTable.Rows(intP).Item("show_sum")) <> "" AndAlso UCase(dTable.Rows(nI).Item("show_sum")) <> "NOTHING" Then
                                                    oslreport.InsertRow()
                                                    Exit For
                                                End If
                                            Next

                                            ' intCol counts only visible definitions. Grid columns
                                            ' were added for visible definitions in the same
                                            ' order, so intCol is the matching grid cell index.
                                            Dim intCol As Integer = 0
                                            For intP As Int32 = 0 To dTable.Rows.Count - 1
                                                If dTable.Rows(intP)("VISIBLE") = "Y" Then
                                                    If Not dTable.Rows(intP).Item("show_sum") Is Nothing OrElse UCase(dTable.Rows(intP).Item("show_sum")) <> "" OrElse UCase(dTable.Rows(nI).Item("show_sum")) <> "NOTHING" Then
                                                        If UCase(dTable.Rows(intP).Item("show_sum")) = "SUM" Then
                                                            Dim sngValue As Double = 0
                                                            Dim bShowrow As Boolean = True
                                                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                                ' The group-1 SUM covers every non-bold cell in rows
                                                                ' whose group-1 cell equals Temp, so it includes all
                                                                ' group-2 blocks inside the group but not their
                                                                ' subtotal lines.
                                                                If Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value AndAlso bShowrow Then
                                                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Font.Bold = False Then
                                                                        If oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value Is DBNull.Value Then
                                                                            sngValue += 0
                                                                        Else
                                                                            sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value)
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next
                                                            If oslreport.oGrid.Columns(intCol).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 1, "Sub.Tot.")
                                                            Else
                                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 1, "Sub.Tot.")
                                                            End If
                                                            bRowinserted = True
                                                        ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "AVERAGE" Then
                                                            Dim sngValue As Double = 0
                                                            Dim iCounter As Double = 0
                                                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                                If Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value Then
                                                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Font.Bold = False Then
                                                                        If oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value Is DBNull.Value Then
                                                                            iCounter += 0
                                                                            sngValue += 0
                                                                        Else
                                                                            iCounter += 1
                                                                            sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value)
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next
                                                            If oslreport.oGrid.Columns(intCol).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(If(iCounter = 0, 0, sngValue / iCounter)), True, 1, "Sub.Tot.")
                                                            Else
                                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue / iCounter, True, 1, "Sub.Tot.")
                                                            End If
                                                            bRowinserted = True
                                                        ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "COUNT" Then
                                                            Dim sngValue As Double = 0
                                                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                                If Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value Then
                                                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Font.Bold = False Then
                                                                        If oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intCol).Value Is DBNull.Value Then
                                                                            sngValue += 0
                                                                        Else
                                                                            sngValue += 1
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next
                                                            If oslreport.oGrid.Columns(intCol).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 1, "Sub.Tot.")
                                                            Else
                                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 1, "Sub.Tot.")
                                                            End If
                                                            bRowinserted = True
                                                        End If
                                                        If bRowinserted = True Then
                                                            ' The labels take the group-1 value, plus the
                                                            ' group-2 value when a second group exists, typed
                                                            ' from the last detail row's columns.
                                                            If i99 = 0 Then
                                                                For ni1 As Integer = 0 To dTable.Rows.Count - 1
                                                                    If dTable.Rows(ni1).Item("VISIBLE") = "Y" Then
                                                                        If strColhead = dTable.Rows(ni1).Item("col_head").ToString Then
                                                                            If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1).Item(dTable.Rows(ni1).Item("fld_name")).GetType().Name.ToString()) = "DATETIME" Then
                                                                                oslreport.Fields(strColhead, CDate(Temp), False, 0, "Sub.Tot.")
                                                                                If strFldName1 <> "" Then oslreport.Fields(strColhead1, tempsubtot, False, 0, "Sub.Tot.")
                                                                            Else
                                                                                oslreport.Fields(strColhead, IIf(UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1).Item(dTable.Rows(ni1).Item("fld_name")).GetType().Name.ToString()) = "STRING", Temp, Val(Temp)), False, 0, "Sub.Tot.")
                                                                                If strFldName1 <> "" Then
                                                                                    If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "STRING" Then
                                                                                        oGrpValue = tempsubtot
                                                                                    ElseIf UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "DATETIME" Then
                                                                                        oGrpValue = CDate(tempsubtot)
                                                                                    Else
                                                                                        oGrpValue = Val(tempsubtot)
                                                                                    End If
                                                                                    oslreport.Fields(strColhead1, oGrpValue, False, 0, "Sub.Tot.")
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                                i99 = i99 + 1
                                                            End If
                                                        End If
                                                    End If
                                                    i99 = 0
                                                    ' intCol only advances for visible definitions,
                                                    ' which keeps it in step with the grid's columns.
                                                    intCol = intCol + 1
                                                End If
                                            Next
                                            oslreport.UpdateRow()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next
            ' After the last row, the final group-2 block is closed unconditionally with level-2
            ' totals, since there is no next row to signal a break.
            For nG As Integer = 0 To dTable.Rows.Count - 1
                If dTable.Rows(nG)("VISIBLE") = "Y" Then
                    If dTable.Rows(nG).Item("col_head").ToString = strColhead1 Then
                        If strColhead1 <> "" Then
                            If tempsubtot <> "" Then
                                For intP As Int32 = 0 To dTable.Rows.Count - 1
                                    If Not dTable.Rows(intP).Item("show_sum") Is Nothing AndAlso UCase(dTable.Rows(intP).Item("show_sum")) <> "" AndAlso UCase(dTable.Rows(nG).Item("show_sum")) <> "NOTHING" Then
                                        oslreport.InsertRow()
                                        Exit For
                                    End If
                                Next

                                For intP As Int32 = 0 To dTable.Rows.Count - 1
                                    If Not dTable.Rows(intP).Item("show_sum") Is Nothing OrElse UCase(dTable.Rows(intP).Item("show_sum")) <> "" OrElse UCase(dTable.Rows(nG).Item("show_sum")) <> "NOTHING" Then
                                        If UCase(dTable.Rows(intP).Item("show_sum")) = "SUM" Then
                                            Dim sngValue As Double = 0
                                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                ' Rows whose group-2 cell is Nothing are skipped
                                                ' before ToString is called, so heading and other
                                                ' lines without a value there do not throw.
                                                If Not oslreport.oGrid.DataRows.Item(intI).Cells(strColhead1).Value Is Nothing Then
                                                    If tempsubtot = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead1).Value.ToString AndAlso Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value Then
                                                        If oslreport.oGrid.DataRows.Item(intI).Cells(CStr(dTable.Rows(intP).Item("col_head"))).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(CStr(dTable.Rows(intP).Item("col_head"))).Value Is DBNull.Value Then
                                                            sngValue += 0
                                                        Else
                                                            sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(CStr(dTable.Rows(intP).Item("col_head"))).Value)
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            If oslreport.oGrid.Columns(CStr(dTable.Rows(intP).Item("col_head"))).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 2, "Sub.Tot.")
                                            Else
                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 2, "Sub.Tot.")
                                            End If
                                            bRowinserted = True
                                        ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "COUNT" Then
                                            Dim sngValue As Double = 0
                                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                If tempsubtot = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead1).Value.ToString Then
                                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is DBNull.Value Then
                                                        sngValue += 0
                                                    Else
                                                        sngValue += 1
                                                    End If
                                                End If
                                            Next
                                            If oslreport.oGrid.Columns(intP).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 2, "Sub.Tot.")
                                            Else
                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 2, "Sub.Tot.")
                                            End If
                                            bRowinserted = True
                                        ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "AVERAGE" Then
                                            Dim sngValue As Double = 0
                                            Dim iCounter As Double = 0
                                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                If tempsubtot = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead1).Value.ToString Then
                                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value Is DBNull.Value Then
                                                        iCounter += 0
                                                        sngValue += 0
                                                    Else
                                                        iCounter += 1
                                                        sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(intP).Value)
                                                    End If
                                                End If
                                            Next
                                            If oslreport.oGrid.Columns(intP).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(If(iCounter = 0, 0, sngValue / iCounter)), True, 2, "Sub.Tot.")
                                            Else
                                                oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue / iCounter, True, 2, "Sub.Tot.")
                                            End If
                                            bRowinserted = True
                                        End If
                                        If bRowinserted = True Then
                                            ' The closing total line gets both group labels, each
                                            ' converted through the type of the last detail row's
                                            ' column.
                                            If i99 = 0 Then
                                                For ni1 As Integer = 0 To dTable.Rows.Count - 1
                                                    If strColhead1 = dTable.Rows(ni1).Item("col_head").ToString Then
                                                        If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1).Item(dTable.Rows(ni1).Item("fld_name")).GetType().Name.ToString()) = "DATETIME" Then
                                                            oslreport.Fields(strColhead1, CDate(tempsubtot), False, 0, "Sub.Tot.")
                                                            oslreport.Fields(strColhead, Temp, False, 0, "Sub.Tot.")
                                                        Else
                                                            If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "STRING" Then
                                                                oGrpValue = tempsubtot
                                                            ElseIf UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "DATETIME" Then
                                                                oGrpValue = CDate(tempsubtot)
                                                            Else
                                                                oGrpValue = Val(tempsubtot)
                                                            End If
                                                            oslreport.Fields(strColhead1, oGrpValue, False, 0, "Sub.Tot.")
                                                            If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName).GetType().Name.ToString()) = "STRING" Then
                                                                oGrpValue = Temp
                                                            ElseIf UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName).GetType().Name.ToString()) = "DATETIME" Then
                                                                oGrpValue = CDate(Temp)
                                                            Else
                                                                oGrpValue = Val(Temp)
                                                            End If
                                                            oslreport.Fields(strColhead, oGrpValue, False, 0, "Sub.Tot.")
                                                        End If
                                                    End If
                                                Next
                                                i99 = i99 + 1
                                            End If
                                        End If
                                    End If
                                    i99 = 0
                                Next
                                oslreport.UpdateRow()
                            End If
                        End If
                    End If
                End If
            Next
            Dim ncolno As Short = 0
            ' The final group-1 block is closed with level-1 totals, counting visible definitions
            ' through ncolno to index grid cells.
            For nG As Integer = 0 To dTable.Rows.Count - 1
                If dTable.Rows(nG)("VISIBLE") = "Y" Then
                    If dTable.Rows(nG).Item("col_head").ToString = strColhead Then
                        If strColhead <> "" Then
                            If Temp <> "" Then
                                For intP As Int32 = 0 To dTable.Rows.Count - 1
                                    If dTable.Rows(intP)("VISIBLE") = "Y" Then
                                        If Not dTable.Rows(intP).Item("show_sum") Is Nothing AndAlso UCase(dTable.Rows(intP).Item("show_sum")) <> "" AndAlso UCase(dTable.Rows(nG).Item("show_sum")) <> "NOTHING" Then
                                            oslreport.InsertRow()
                                            Exit For
                                        End If
                                    End If
                                Next

                                ncolno = 0
                                For intP As Int32 = 0 To dTable.Rows.Count - 1
                                    If dTable.Rows(intP)("VISIBLE") = "Y" Then
                                        If Not dTable.Rows(intP).Item("show_sum") Is Nothing OrElse UCase(dTable.Rows(intP).Item("show_sum")) <> "" OrElse UCase(dTable.Rows(nG).Item("show_sum")) <> "NOTHING" Then
                                            If UCase(dTable.Rows(intP).Item("show_sum")) = "SUM" Then
                                                Dim sngValue As Double = 0
                                                For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                    ' Rows are matched on the group-1 value alone, and
                                                    ' bold cells are skipped, so earlier subtotal lines
                                                    ' are not counted again.
                                                    If Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value Then
                                                        If oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Font.Bold = False Then
                                                            If oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value Is DBNull.Value Then
                                                                sngValue += 0
                                                            Else
                                                                sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value)
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                If oslreport.oGrid.Columns(ncolno).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                    oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 1, "Sub.Tot.")
                                                Else
                                                    oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 1, "Sub.Tot.")
                                                End If
                                                bRowinserted = True
                                            ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "COUNT" Then
                                                Dim sngValue As Double = 0
                                                For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                    If Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value Then
                                                        If oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Font.Bold = False Then
                                                            If oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value Is DBNull.Value Then
                                                                sngValue += 0
                                                            Else
                                                                sngValue += 1
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                If oslreport.oGrid.Columns(ncolno).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                    oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(sngValue), True, 1, "Sub.Tot.")
                                                Else
                                                    oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue, True, 1, "Sub.Tot.")
                                                End If
                                                bRowinserted = True
                                            ElseIf UCase(dTable.Rows(intP).Item("show_sum")) = "AVERAGE" Then
                                                Dim sngValue As Double = 0
                                                Dim iCounter As Double = 0
                                                For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                                    If Temp = oslreport.oGrid.DataRows.Item(intI).Cells(strColhead).Value Then
                                                        If oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Font.Bold = False Then
                                                            If oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value Is DBNull.Value Then
                                                                iCounter += 0
                                                                sngValue += 0
                                                            Else
                                                                iCounter += 1
                                                                sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(ncolno).Value)
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                If oslreport.oGrid.Columns(ncolno).DataType.Name.Substring(0, 3).ToUpper = "INT" Then
                                                    oslreport.Fields(dTable.Rows(intP).Item("col_head"), CInt(If(iCounter = 0, 0, sngValue / iCounter)), True, 1, "Sub.Tot.")
                                                Else
                                                    oslreport.Fields(dTable.Rows(intP).Item("col_head"), sngValue / iCounter, True, 1, "Sub.Tot.")
                                                End If
                                                bRowinserted = True
                                            End If
                                            If bRowinserted = True Then
                                                If i99 = 0 Then
                                                    For ni1 As Integer = 0 To dTable.Rows.Count - 1
                                                        If dTable.Rows(ni1).Item("VISIBLE") = "Y" Then
                                                            If strColhead = dTable.Rows(ni1).Item("col_head") Then
                                                                ' The group-2 label is written first when a second
                                                                ' group exists, then the group-1 label, both typed
                                                                ' from the last detail row.
                                                                If strFldName1 <> "" Then
                                                                    If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "DATETIME" Then
                                                                        oslreport.Fields(strColhead1, CDate(tempsubtot), False, 0, "Sub.Tot.")
                                                                    Else
                                                                        If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "STRING" Then
                                                                            oGrpValue = tempsubtot
                                                                        ElseIf UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "DATETIME" Then
                                                                            oGrpValue = CDate(tempsubtot)
                                                                        Else
                                                                            oGrpValue = Val(tempsubtot)
                                                                        End If
                                                                        oslreport.Fields(strColhead1, oGrpValue, False, 0, "Sub.Tot.")
                                                                    End If
                                                                End If
                                                                If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName).GetType().Name.ToString()) = "DATETIME" Then
                                                                    oslreport.Fields(strColhead, CDate(Temp), False, 0, "Sub.Tot.")
                                                                Else
                                                                    oslreport.Fields(strColhead, IIf(UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName).GetType().Name.ToString()) = "STRING", Temp, Val(Temp)), False, 0, "Sub.Tot.")
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                    i99 = i99 + 1
                                                End If
                                            End If
                                        End If
                                        i99 = 0
                                        ncolno = CShort(ncolno + 1)
                                    End If
                                Next
                                oslreport.UpdateRow()
                            End If
                        End If
                    End If
                End If
            Next
            ' The grand total line is inserted only when some visible column has a show_sum other
            ' than empty or NOTHING.
            For nG As Integer = 0 To dTable.Rows.Count - 1
                If dTable.Rows(nG)("VISIBLE") = "Y" Then
                    If Not dTable.Rows(nG).Item("show_sum") Is Nothing AndAlso UCase(dTable.Rows(nG).Item("show_sum")) <> "" AndAlso UCase(dTable.Rows(nG).Item("show_sum")) <> "NOTHING" Then
                        oslreport.InsertRow()
                        Exit For
                    End If
                End If
            Next
            Dim intCols As Integer = 0
            ' Grand totals cover every non-bold cell in each visible column, across all groups.
            ' intCols counts visible definitions to reach the matching grid column.
            For nG As Integer = 0 To dTable.Rows.Count - 1
                If dTable.Rows(nG)("VISIBLE") = "Y" Then
                    If Not dTable.Rows(nG).Item("show_sum") Is Nothing OrElse UCase(dTable.Rows(nG).Item("show_sum")) <> "" OrElse UCase(dTable.Rows(nG).Item("show_sum")) <> "NOTHING" Then
                        If UCase(dTable.Rows(nG).Item("show_sum")) = "SUM" Then
                            Dim sngValue As Double = 0
                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                If oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Font.Bold = False Then
                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value Is DBNull.Value Then
                                        sngValue += 0
                                    Else
                                        sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value)
                                    End If
                                End If
                            Next
                            ' DECIMAL and DOUBLE columns keep the Double sum. Other types are
                            ' converted by parsing the sum's text as an Integer, so a total of 42
                            ' is written as 42.
                            If dTable.Rows(nG).Item("DATATYPE").ToString.ToUpper = "DECIMAL" OrElse dTable.Rows(nG).Item("DATATYPE").ToString.ToUpper = "DOUBLE" Then
                                oslreport.Fields(dTable.Rows(nG).Item("col_head"), sngValue, True, 0, "Grd.Tot.")
                            Else
                                oslreport.Fields(dTable.Rows(nG).Item("col_head"), Integer.Parse(CStr(sngValue)), True, 0, "Grd.Tot.")
                            End If
                            bRowinserted = True
                        ElseIf UCase(dTable.Rows(nG).Item("show_sum")) = "COUNT" Then
                            Dim sngValue As Double = 0
                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                If oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Font.Bold = False Then
                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value Is DBNull.Value Then
                                        sngValue += 0
                                    Else
                                        sngValue += 1
                                    End If
                                End If
                            Next
                            ' The grand COUNT is written as a Double whatever the column type.
                            oslreport.Fields(dTable.Rows(nG).Item("col_head"), sngValue, True, 0, "Grd.Tot.")
                            bRowinserted = True
                        ElseIf UCase(dTable.Rows(nG).Item("show_sum")) = "AVERAGE" Then
                            Dim sngValue As Double = 0
                            Dim iCounter As Double = 0
                            For intI As Int32 = 0 To oslreport.oGrid.DataRows.Count - 1
                                If oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Font.Bold = False Then
                                    If oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value Is Nothing OrElse oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value Is DBNull.Value Then
                                        iCounter += 0
                                        sngValue += 0
                                    Else
                                        iCounter += 1
                                        sngValue += Val(oslreport.oGrid.DataRows.Item(intI).Cells(intCols).Value)
                                    End If
                                End If
                            Next
                            oslreport.Fields(dTable.Rows(nG).Item("col_head"), sngValue / iCounter, True, 0, "Grd.Tot.")
                            bRowinserted = True
                        End If
                        If bRowinserted = True Then
                            ' The grand total line is labelled with the group values from the last
                            ' detail row. The group-1 label is written as the raw dDetailTable
                            ' value rather than a converted one.
                            If i99 = 0 Then
                                For ni1 As Integer = 0 To dTable.Rows.Count - 1
                                    If strColhead = dTable.Rows(ni1).Item("col_head") Then
                                        If strFldName1 <> "" Then
                                            If UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "STRING" Then
                                                oGrpValue = tempsubtot
                                            ElseIf UCase(dDetailTable.Rows(dDetailTable.Rows.Count - 1)(strFldName1).GetType().Name.ToString()) = "DATETIME" Then
                                                oGrpValue = CDate(tempsubtot)
                                            Else
                                                oGrpValue = Val(tempsubtot)
                                            End If
                                            oslreport.Fields(strColhead1, oGrpValue, False, 0, "Sub.Tot.")
                                        End If
                                        oslreport.Fields(strColhead, dDetailTable.Rows(dDetailTable.Rows.Count - 1).Item(dTable.Rows(ni1).Item("fld_name")), False, 0, "Sub.Tot.")
                                    End If
                                Next
                                i99 = i99 + 1
                            End If
                        End If
                    End If
                    ' intCols advances only for visible definitions, keeping it aligned with the
                    ' grid.
                    intCols = intCols + 1
                End If
            Next
            oslreport.UpdateRow()
            ' Group columns are turned into group texts and hidden, since the headings already
            ' show their values. Group 2 is only processed when group 1 is set.
            If strColhead <> "" Then
                oslreport.GroupText(strColhead)
                oslreport.HideColumn(strColhead)
                If strColhead1 <> "" Then
                    oslreport.GroupText(strColhead1)
                    oslreport.HideColumn(strColhead1)
                End If
            End If
            ' strpara is reused here to build caption text, no longer a SQL condition.
            strpara = ""
            If Not aSumm Is Nothing Then
                If aSumm.Length > 0 Then
                    For intP As Integer = 0 To aSumm.Length - 1
                        ' A cmbGrpOn entry adds its value in proper case followed by "wise". For
                        ' example, "PARTY" gives ",Partywise ".
                        If aSumm(intP)(0) = "cmbGrpOn" AndAlso aSumm(intP)(1) <> "" Then
                            strpara += "," + StrConv(aSumm(intP)(1), VbStrConv.ProperCase) + "wise "
                        ElseIf aSumm(intP)(0).ToUpper Like "*DATE*" AndAlso aSumm(intP)(2) <> "" Then
                            strpara += ", " + StrConv(aSumm(intP)(0), VbStrConv.ProperCase) + " From " + CDate(aSumm(intP)(2)).ToString("dd-MM-yyyy") + " To " + CDate(aSumm(intP)(4)).ToString("dd-MM-yyyy")
                        End If
                    Next
                End If
            End If
            pBar.ResetText()
            ' The caption is sRepName, then the text built above after ", ", then " : " and the
            ' @ag_refname value when one was found.
            oslreport.cRptCaption2 = sRepName + IIf(strpara <> "", ", " + strpara, "") & IIf(sRepName1.Trim.Length > 0, " : " & sRepName1, "")
            ' The column definitions and layout settings go to the report object before it is
            ' shown, so it can apply group and print options.
            oslreport.dttable = dTable
            oslreport.Heights = Hieghts
            oslreport.GroupChar = GroupChar
            oslreport.PrintLineGrp1 = PrintLineGrp1
            oslreport.PrintGrp1Type = PrintGrp1Type
            oslreport.PrintGrp2Type = PrintGrp2Type
            ' For letter-format reports, dtLetter is rebuilt with exactly one row holding the
            ' header and footer from dTable row 0.
            If dTable.Rows(0).Item("LetterFormat") Then
                oslreport.dtLetter.Columns.Clear()
                oslreport.dtLetter.Columns.Add("LetterHeader", System.Type.GetType("System.String"))
                oslreport.dtLetter.Columns.Add("LetterFooter", System.Type.GetType("System.String"))
                oslreport.dtLetter.Rows.Clear()
                oslreport.dtLetter.Rows.Add()
                oslreport.lLetter = True
                oslreport.dtLetter.Rows(0)(0) = dTable.Rows(0).Item("LetterHeader")
                oslreport.dtLetter.Rows(0)(1) = dTable.Rows(0).Item("LetterFooter")
            End If
            ' The report is stored in both zoom fields before its events are wired, so LedgerZoom
            ' and SelectedZoom can reach it when the user drills in.
            oZoomReport = oslreport
            AddHandler oslreport.ReportZoom, AddressOf LedgerZoom
            oSelectedZoom = oslreport
            AddHandler oslreport.ReportSelectedZoom, AddressOf SelectedZoom
            ' The report opens as a child of the form's MDI parent.
            oslreport.ShowReport(MdiParent, 0, True, False)

        Catch ex As Exception
            ' Any failure in the steps above ends the run with a message, and the report is not
            ' shown.
            MessageBox.Show(ex.Message, "Report Error while Generating Report ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' dt1 is disposed and the cursor is reset on every path, including the early return
            ' for an empty result.
            dt1.Dispose()
            Me.Cursor = Cursors.Default
        End Try

    End Sub
End Class
