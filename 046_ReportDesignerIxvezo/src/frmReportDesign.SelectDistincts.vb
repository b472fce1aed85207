' Builds grouped report tables and loads stored report queries for the report designer.
' SelectDistincts reads the per-field settings held in dTable (fld_name, SUPPRESS1/SUPPRESS2,
' Show_sum, summary, DataType, db_expr) to choose grouping columns. It takes their distinct rows
' from SourceTable, blanks repeated sum-flagged cells, and adds one computed column per summary
' field. GetReportTypeSchema resolves a report id to its stored query parts, adds the caller's
' filters and ordering, runs the query on the given MySQL connection, and switches that connection
' back to the defaultsas database. The remaining handlers drive the lookup grid's back navigation
' and the ledger zoom check.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports C1.C1Excel
Imports Xceed.Grid.Reporting
Imports Xceed.Grid
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports System.Globalization.CultureInfo
Imports System.Net.Mail
Imports C1.C1Excel.XColor
Imports C1.Win.C1FlexGrid
Imports SlReports
Imports C1.C1Preview
Imports C1.Win.C1Report
Partial Public Class frmReportDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the kinds of master records the designer can refer to.
    ''' </summary>
    Public Enum EnumMasters
        Account
        AccountGroup
        City
        State
        Transporter
        Haste
        ItemMaster
        EmployeeMaster
        DesignMaster
    End Enum
    ''' <summary>
    ''' Returns a table with one row per distinct combination of the suppressed (grouping) fields in
    ''' FieldName, plus one column per summary field filled from SourceTable; on any exception it
    ''' shows a message box and returns whatever oDt holds at that point.
    ''' </summary>
    Public Function SelectDistincts(ByVal TableName As String, _
                           ByVal SourceTable As DataTable, _
                           ByVal FieldName As String) As DataTable
        Dim oDt As New DataTable(TableName)
        Try
            Dim dv As DataView
            Dim fieldnames As String()

            Dim fname As String = ""
            Dim cntr As Integer = 0
            Dim LoopIdx, rowidx As Integer

            ' First pass: each comma-separated name that matches a dTable fld_name flagged
            ' SUPPRESS1 or SUPPRESS2 becomes a grouping column, kept in fieldnames and appended to
            ' fname as a comma-separated list.
            For LoopIdx = 0 To FieldName.Split(",").Length - 1
                For rowidx = 0 To dTable.Rows.Count - 1
                    If FieldName.Split(",")(LoopIdx) = dTable.Rows(rowidx)("fld_name") Then
                        If dTable.Rows(rowidx)("SUPPRESS2") OrElse dTable.Rows(rowidx)("SUPPRESS1") Then
                            ReDim Preserve fieldnames(cntr)
                            fieldnames(cntr) = FieldName.Split(",")(LoopIdx)
                            fname = fname & FieldName.Split(",")(LoopIdx) & ","
                            cntr += 1
                            ' A field starting with "@" also pulls in a companion column built
                            ' from its second and third characters, so "@ACNAME" adds "AC_Code";
                            ' such a name needs at least three characters or Substring throws.
                            If FieldName.Split(",")(LoopIdx) Like "@*" Then


                                fname = fname & FieldName.Split(",")(LoopIdx).ToString.Substring(1, 2) & "_Code,"

                                ReDim Preserve fieldnames(cntr)
                                fieldnames(cntr) = FieldName.Split(",")(LoopIdx).ToString.Substring(1, 2) & "_Code"
                                fname = fname & FieldName.Split(",")(LoopIdx).ToString.Substring(1, 2) & "_Code,"

                                cntr += 1
                            End If

                            Exit For
                        End If
                    End If
                Next
            Next
            ' Drops the trailing comma; if no field was a grouping field, fname is empty, this
            ' throws, and the catch returns the empty table made at the start.
            fname = fname.Substring(0, fname.Length - 1)
            dv = SourceTable.DefaultView
            ' ToTable with distinct set to True keeps only the grouping columns and removes
            ' duplicate rows, so each row of oDt is one group.
            oDt = dv.ToTable("", True, fieldnames)
            Dim i, ii, v As Integer
            ' Blanking pass: for a column whose dTable row has Show_sum "SUM", a cell is set to
            ' DBNull when the grouping values of the row match those of the row above.
            For i = 0 To oDt.Rows.Count - 1

                For ii = 0 To oDt.Columns.Count - 1
                    For v = 0 To SourceTable.Columns.Count - 1
                        If oDt.Columns(ii).Caption = SourceTable.Columns(v).Caption Then
                            Dim found As Boolean = False
                            Dim j As Integer = 0
                            For j = 0 To dTable.Rows.Count - 1

                                ' The column caption is matched against the first column of
                                ' dTable; after Exit For, j still points at the matching dTable
                                ' row, which the checks below read.
                                If oDt.Columns(ii).Caption = dTable.Rows(j).Item(0) Then
                                    If dTable.Rows(j).Item("Show_sum").ToString.ToUpper = "SUM" Then
                                        found = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If found = True Then


                                ' The first row has no row above to compare with, so it is never
                                ' blanked.
                                If i > 0 Then

                                    Dim ColHeadAL As New ArrayList
                                    Dim ItemNameAL As New ArrayList
                                    If dTable.Rows(j).Item("SUPPRESS2") OrElse dTable.Rows(j).Item("SUPPRESS1") Then
                                        ColHeadAL.Clear()
                                        ItemNameAL.Clear()
                                        Dim rowflag As Integer
                                        ' Each list joins col_head with the row's value for every
                                        ' grouping field, one list for the previous row and one
                                        ' for the current row.
                                        For rowflag = 0 To dTable.Rows.Count - 1
                                            If dTable.Rows(rowflag).Item("SUPPRESS2") OrElse dTable.Rows(rowflag).Item("SUPPRESS1") Then
                                                ColHeadAL.Add(dTable.Rows(rowflag).Item("col_head") + oDt.Rows(i - 1).Item(dTable.Rows(rowflag).Item("fld_name")).ToString)
                                                ItemNameAL.Add(dTable.Rows(rowflag).Item("col_head") + oDt.Rows(i).Item(dTable.Rows(rowflag).Item("fld_name")).ToString)
                                            End If
                                        Next
                                        ' Both lists are flattened by ArrayToStrList, with two
                                        ' characters cut from each end, trimmed and compared as
                                        ' strings; equal text means the grouping values repeat.
                                        If ArrayToStrList(ColHeadAL).Substring(2, ArrayToStrList(ColHeadAL).Length - 4).Trim() = ArrayToStrList(ItemNameAL).Substring(2, ArrayToStrList(ItemNameAL).Length - 4).Trim() Then
                                            oDt.Rows(i).Item(ii) = DBNull.Value
                                        End If
                                    End If


                                End If
                            End If
                        End If
                    Next
                Next
            Next
            ' Second pass: each listed field that is not a grouping field and has summary "1"
            ' becomes a new column, computed per group.
            For LoopIdx = 0 To FieldName.Split(",").Length - 1
                For rowidx = 0 To dTable.Rows.Count - 1
                    If FieldName.Split(",")(LoopIdx).ToString.ToUpper = dTable.Rows(rowidx)("fld_name").ToString.ToUpper Then
                        If Not (dTable.Rows(rowidx)("SUPPRESS2") OrElse dTable.Rows(rowidx)("SUPPRESS1")) AndAlso dTable.Rows(rowidx)("summary").ToString.ToUpper = "1" Then
                            ReDim Preserve fieldnames(cntr)

                            ' DECIMAL, DOUBLE and EXPR fields get a Double column; every other
                            ' data type gets Int32.
                            oDt.Columns.Add(FieldName.Split(",")(LoopIdx), IIf(dTable.Rows(rowidx)("DataType").ToString.ToUpper = "DECIMAL" OrElse dTable.Rows(rowidx)("DataType").ToString.ToUpper = "DOUBLE" OrElse dTable.Rows(rowidx)("DataType").ToString.ToUpper = "EXPR", GetType(System.Double), GetType(System.Int32)))

                            Dim CmpCnt As Integer
                            For CmpCnt = 0 To oDt.Rows.Count - 1
                                Dim CmpColOnHead As String = ""
                                Dim CmpColHead As Integer
                                ' Builds a filter matching the current group on every fname
                                ' column, doubling single quotes; with fname "PARTY,CITY" and
                                ' values A'B and X it gives PARTY = 'A''B' and CITY = 'X'.
                                For CmpColHead = 0 To fname.Split(",").Length - 1
                                    CmpColOnHead = CmpColOnHead & fname.Split(",")(CmpColHead).ToString & " = '" & oDt.Rows(CmpCnt).Item(fname.Split(",")(CmpColHead)).ToString.Replace("'", "''") & "'"
                                    If Not CmpColHead = fname.Split(",").Length - 1 Then
                                        CmpColOnHead = CmpColOnHead & " and "
                                    End If
                                Next CmpColHead
                                If Not dTable.Rows(rowidx)("fld_name") Like "EXPRESSION*" Then

                                    ' Plain fields are the sum of that column over the SourceTable
                                    ' rows that fall in the group.
                                    oDt.Rows(CmpCnt).Item(FieldName.Split(",")(LoopIdx)) = SourceTable.Compute("sum(" + dTable.Rows(rowidx)("fld_name") + ")", CmpColOnHead)
                                Else
                                    Dim arrListChkExp As New ArrayList
                                    arrListChkExp.Clear()
                                    Dim dFinalValue As Double
                                    Dim oprFlag As Integer
                                    Dim TestArr As Integer
                                    Dim ssss As Object
                                    ' db_expr alternates operands and operators separated by ";",
                                    ' with the last segment skipped; "QTY;*;RATE;+;10;" gives QTY,
                                    ' "*", RATE, "+", 10, "".
                                    For TestArr = 0 To dTable.Rows(rowidx)("db_expr").ToString.Split(";").Length - 2
                                        ' Only values that Val reads as positive are numeric
                                        ' literals; anything else, including names and zero, is
                                        ' read as a SourceTable column name.
                                        If Val(dTable.Rows(rowidx)("db_expr").ToString.Split(";")(TestArr)) <= 0 Then
                                            Dim oGrpRows() As System.Data.DataRow = SourceTable.Select(CmpColOnHead)
                                            ' The column value comes from the first source row in
                                            ' the group; if no row matches, the source row at the
                                            ' same index as the current group row is used.
                                            ssss = If(oGrpRows.Length > 0, oGrpRows(0)(dTable.Rows(rowidx)("db_expr").ToString.Split(";")(TestArr)), SourceTable.Rows(CmpCnt)(dTable.Rows(rowidx)("db_expr").ToString.Split(";")(TestArr)))
                                        Else
                                            ssss = Val(dTable.Rows(rowidx)("db_expr").ToString.Split(";")(TestArr))
                                        End If
                                        arrListChkExp.Add(ssss)
                                        If Not TestArr = dTable.Rows(rowidx)("db_expr").ToString.Split(";").Length - 1 Then
                                            arrListChkExp.Add(dTable.Rows(rowidx)("db_expr").ToString.Split(";")(TestArr + 1))
                                            TestArr = TestArr + 1
                                        End If
                                    Next
                                    dFinalValue = 0
                                    oprFlag = 0
                                    Dim KeyCount As Integer
                                    ' Evaluates strictly left to right with no precedence: the
                                    ' first item seeds the total, then each operator is applied
                                    ' with the item after it, so the example gives (QTY*RATE)+10;
                                    ' a blank or unknown operator leaves the total unchanged.
                                    For KeyCount = 0 To arrListChkExp.Count - 1
                                        If KeyCount > oprFlag Then ' starting only single value then do operator
                                            Select Case arrListChkExp(KeyCount)
                                                Case "*"
                                                    dFinalValue = (Val(dFinalValue) * Val(arrListChkExp(KeyCount + 1)))
                                                Case "+"
                                                    dFinalValue = (Val(dFinalValue) + Val(arrListChkExp(KeyCount + 1)))
                                                Case "-"
                                                    dFinalValue = (Val(dFinalValue) - Val(arrListChkExp(KeyCount + 1)))
                                                Case "/"
                                                    dFinalValue = (Val(dFinalValue) / Val(arrListChkExp(KeyCount + 1)))
                                            End Select
                                            oprFlag += 1
                                            KeyCount += 1
                                        Else
                                            dFinalValue = arrListChkExp(KeyCount)
                                        End If
                                    Next
                                    oDt.Rows(CmpCnt).Item(FieldName.Split(",")(LoopIdx)) = dFinalValue
                                End If
                            Next CmpCnt
                            ' Advances the counter so a later ReDim Preserve of fieldnames leaves
                            ' room for one more slot.
                            cntr += 1
                            Exit For
                        End If
                    End If
                Next
            Next

            oDt.Dispose()
        Catch ex As Exception
            ' Errors are reported in a message box rather than thrown, so callers always get a
            ' table back.
            MessageBox.Show(ex.Message, "Report Error while Generating Report ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally

        End Try
        Return oDt
    End Function

    ''' <summary>
    ''' Closes the lookup grid and returns the form to its normal OK/Cancel state.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList2.Visible = False
        GridList2.txt_search.Text = ""
        lblPostName.Visible = False
        btnBack.Visible = False
        ' Focus returns to the TabPage1 button whose name is "Btn" followed by the grid's Tag, so
        ' the Tag must hold that suffix.
        TabPage1.Controls.Item("Btn" + GridList2.Tag).FOCUS()
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub

    ''' <summary>
    ''' Escape and F9 on the tab control act the same as the Back button.
    ''' </summary>
    Private Sub frmReportDesign_KeyDown(sender As Object, e As KeyEventArgs) Handles TabControl1.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Zooming depends on an "AC CODE" column in the zoom grid; without it a message tells the user
    ''' the party code is missing.
    ''' </summary>
    Sub LedgerZoom()
        If Me.oZoomReport.oGrid.Columns.IndexOf("AC CODE") >= 0 Then
            ' Only proceeds when the current row is a data row, checked by its type name, not a
            ' group or header row.
            If Me.oZoomReport.oGrid.CurrentRow.ToString() = "Xceed.Grid.DataRow" Then
                Dim strCode As String = Me.oZoomReport.getRowValue("AC CODE").ToString().Trim()
                If strCode = "" Then
                    MsgBox("Zooming not integrated, to enable it contact team")
                Else
                End If
            End If
        Else
            System.Windows.Forms.MessageBox.Show("            Party Code is not there... " & ControlChars.NewLine & "Check in Report Designer Or contact your software vendor..")
        End If
    End Sub


    Sub SelectedZoom()

    End Sub

    ''' <summary>
    ''' This method is used to get the Report Type Schema 
    ''' </summary>
    ''' <remarks>This utility is used to generate Report Type Schema</remarks>
    Public Shared Function GetReportTypeSchema(ByVal pReptypeid As Int32, ByVal oConn As MySqlConnection, _
                                               ByVal strSelect As String, Optional ByVal _DatabaseName As String = "", Optional cOrder As String = "", Optional ByVal cWhereClause As String = "") As DataTable
        ' Returns an empty table when the report has no stored query or when any step inside the
        ' Try fails.
        Dim cConditonalClause As String = ""
        Dim cQuery As String = ""
        Dim dtReportDesignerSchema As New DataTable
        Dim dTbl As New DataTable
        Dim dtRepOrignalId As New DataTable
        Dim strPrefix As String = ""
        Dim bDbChanged As Boolean = False

        ' The database prefix is put before every schema name below, so defaultsas resolves to the
        ' prefixed schema.
        Using Services As New RaldaDor.Services.Fetch("defaultsas")
            strPrefix = Services.GetDBPrefix
        End Using


        ' If repdsg_master has a rep_tag for this id, that tag replaces the id used for the sqlq
        ' lookup; this query runs outside the Try, so its errors reach the caller.
        cQuery = " select rep_tag from " & strPrefix & "defaultsas.repdsg_master" & " where trnasId = " & pReptypeid.ToString & ";"

        Using odAdapter As New MySqlDataAdapter(cQuery, oConn)
            odAdapter.Fill(dtRepOrignalId)
        End Using
        If dtRepOrignalId.Rows.Count > 0 Then
            pReptypeid = dtRepOrignalId.Rows(0).Item(0)
        Else
        End If

        Try

            ' Only the first sqlq row for the report, ordered by id, is used; its Q_1 to Q_4 hold
            ' the parts of the report query.
            cQuery = " select * from " & strPrefix & "defaultsas.sqlq where rep_id = '" & pReptypeid.ToString & "' order by id"

            Using odAdapter As New MySqlDataAdapter(cQuery, oConn)
                odAdapter.Fill(dtReportDesignerSchema)
            End Using

            If dtReportDesignerSchema.Rows.Count > 0 Then
                If _DatabaseName <> "" Then
                    'change database as it is executed within company only

                    cQuery = " select rep_tag from " & strPrefix & "defaultsas.repdsg_master" & " where trnasId = " & pReptypeid.ToString & ";"
                    ' Makes the database name carry the prefix exactly once: with prefix "p_",
                    ' both "co1" and "p_co1" become "p_co1".
                    If strPrefix.Length > 0 Then
                        _DatabaseName = _DatabaseName.Trim()
                        If _DatabaseName.StartsWith(strPrefix, StringComparison.Ordinal) Then _DatabaseName = _DatabaseName.Substring(strPrefix.Length).Trim()
                        _DatabaseName = strPrefix & _DatabaseName
                    End If

                    oConn.ChangeDatabase(_DatabaseName.Trim())
                    bDbChanged = True

                End If
                ' A selection containing "ô" is split into three parts: the second and third are
                ' joined into a clause placed after Q_3, and the first loses its last five
                ' characters and stays in the WHERE filters.
                If strSelect.Contains("ô") = True Then
                    cConditonalClause = strSelect.Split("ô")(1) & strSelect.Split("ô")(2)
                    strSelect = strSelect.Split("ô")(0).Substring(0, strSelect.Split("ô")(0).ToString.Length - 5)
                End If

                ' Assembles Q_1 Q_2, then the extra where clause and the selection each joined
                ' with "and", then Q_3 and the conditional clause; a caller order comes first with
                ' Q_4 appended after a comma once its lower-case "order by" is removed, otherwise
                ' Q_4 is used as is.
                cQuery = dtReportDesignerSchema.Rows(0)("Q_1") & " " & dtReportDesignerSchema.Rows(0)("Q_2") & _
                 IIf(cWhereClause <> "", " and " + cWhereClause + " ", "") & _
                IIf(strSelect.Trim <> "", " and " & strSelect, "") & " " & dtReportDesignerSchema.Rows(0)("Q_3") & " " & cConditonalClause & _
                IIf(cOrder <> "", " Order by  " & cOrder & IIf(dtReportDesignerSchema.Rows(0)("Q_4") <> "", ",", "") & dtReportDesignerSchema.Rows(0)("Q_4").ToString.Replace("order by", ""), dtReportDesignerSchema.Rows(0)("Q_4"))
                Using odAdapter As New MySqlDataAdapter(cQuery, oConn)
                    ' The command timeout is taken from the connection's timeout value.
                    odAdapter.SelectCommand.CommandTimeout = oConn.ConnectionTimeout
                    odAdapter.Fill(dTbl)
                End Using

                ' Switching back to prefix plus defaultsas leaves the shared connection on the
                ' database later lookups expect.
                If _DatabaseName <> "" Then
                    bDbChanged = False
                    oConn.ChangeDatabase(strPrefix & "defaultsas")
                End If
            Else
                ' Reached when the report id has no stored query; the method then returns an empty
                ' table.
                MessageBox.Show("There are no data found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetReportTypeSchema")
            ' After a failure, the connection is moved back only if it had been switched to the
            ' company database.
            If bDbChanged Then
                oConn.ChangeDatabase(strPrefix & "defaultsas")
            End If
        Finally

        End Try
        ' dTbl holds the query result, or no rows when no query was found or the query failed.
        Return dTbl
    End Function


End Class
