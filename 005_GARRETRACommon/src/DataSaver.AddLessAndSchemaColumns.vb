' Saves bill add/less lines and account group rows by building each INSERT from the live table
' schema instead of a fixed column list. Each method reads the columns with _Services.GetSchema
' and walks them in order to write the field list. Values come from GetValueToSave, and
' GetDefaultColumnValue fills columns the caller doesn't supply. The grid-based bill save runs the
' delete of the bill's old lines and the new inserts in one transaction on the passed connection,
' and uses IsColumnExistedGrid to decide which columns come from grid cells. The other saves
' append their own COMMIT to the insert.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Partial Public Class DataSaver
    Inherits DtaSaverDispose


#Region "Accounts"
    ''' <summary>
    ''' Replaces every add/less line of bill pBILLID with the valid rows of AddLessGrd. It returns
    ''' True only when the delete, all inserts and the COMMIT succeed. Grid columns whose names
    ''' match schema columns, ignoring case, feed the insert. TRNASID, BILLTRANSID and COMPANYID are
    ''' supplied here when the grid lacks them. Any other schema column missing from the grid is
    ''' left out of the column list, so the table default applies.
    ''' </summary>
    Public Function SaveBillAddLessTransactions(ByVal pBILLID As Integer, _
                                                ByVal AddLessGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim Success As Boolean = False
        Dim strSQL As String = ""
        Dim strFields As String = ""
        Dim strValues As String = ""
        Dim X As Integer = 0
        Dim TRNASID As Integer = 0

        Dim SchemaTbl As New DataTable
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The transaction opens in the same batch as the delete, so the old lines stay
            ' recoverable until the COMMIT below or the ROLLBACK in Finally. That only holds while
            ' the same open connection is used throughout.
            strSQL = "START TRANSACTION;delete from bill_add_less_trans where (BILLTRANSID=" & pBILLID & ");"
            ' If the delete fails, Success is still False, nothing is inserted, and Finally rolls
            ' back.
            If _Services.ExecuteQuery(strSQL, True, mysqlconn) Then
                strSQL = ""

                SchemaTbl = _Services.GetSchema("bill_add_less_trans", mysqlconn.Database, mysqlconn).Tables(0)

                With AddLessGrd
                    ' Row 0 is the grid's header, so a count of 1 means there are no data rows.
                    ' That case commits the delete alone, and so does a grid whose rows all fail
                    ' the filter below; either way the bill is left with no add/less lines.
                    If .Rows.Count > 1 Then
                        Success = True

                        For I As Integer = 1 To .Rows.Count - 1
                            ' A row is saved only if its description is not blank and its
                            ' ALTransID is above zero. For example, a row with ALTransID "0" or
                            ' "abc" (Val gives 0) is skipped.
                            If .GetDataDisplay(I, "Description").Trim().Length > 0 And Val(.GetDataDisplay(I, "ALTransID")) > 0 Then
                                X += 1
                                strFields = ""
                                strValues = ""

                                For Each colRow As DataRow In SchemaTbl.Rows

                                    If IsColumnExistedGrid(colRow.Item("colName"), AddLessGrd) Then

                                        Select Case colRow.Item("colName").ToString.ToUpper
                                            Case "POSTINACCOUNT"
                                                strFields &= "`" & colRow.Item("colName").ToUpper & "`,"
                                                ' PostInAccount is taken from the cell's check
                                                ' state, not its text. Checked gives "1"; anything
                                                ' else gives "0".
                                                If .GetCellCheck(I, .Cols("PostInAccount").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                                    strValues &= GetValueToSave(colRow.Item("colName"), "1", SchemaTbl) & ","
                                                Else
                                                    strValues &= GetValueToSave(colRow.Item("colName"), "0", SchemaTbl) & ","
                                                End If
                                            Case Else
                                                strFields &= "`" & colRow.Item("colName").ToUpper & "`,"
                                                strValues &= GetValueToSave(colRow.Item("colName"), .GetDataDisplay(I, colRow.Item("colName")), SchemaTbl) & ","
                                        End Select


                                    Else
                                        Select Case colRow.Item("colName").ToUpper
                                            Case "TRNASID"
                                                strFields &= "`" & colRow.Item("colName").ToUpper & "`,"
                                                ' The id is looked up again for each row, after the
                                                ' previous row's insert has run on the same
                                                ' connection inside the open transaction.
                                                TRNASID = _Services.GetMaxNo("bill_add_less_trans", "TrnasID", , mysqlconn)
                                                strValues &= GetValueToSave(colRow.Item("colName"), TRNASID, SchemaTbl) & ","
                                            Case "BILLTRANSID"
                                                strFields &= "`" & colRow.Item("colName").ToUpper & "`,"
                                                strValues &= GetValueToSave(colRow.Item("colName"), pBILLID, SchemaTbl) & ","
                                            Case "COMPANYID"
                                                strFields &= "`" & colRow.Item("colName").ToUpper & "`,"
                                                strValues &= GetValueToSave(colRow.Item("colName"), pCompanyid, SchemaTbl) & ","
                                        End Select

                                    End If
                                Next

                                ' Drops the trailing comma from both lists. If no schema column
                                ' matched, the length is zero and Mid gets a negative length and
                                ' throws; the Catch then leads to a rollback.
                                strFields = Mid(strFields, 1, strFields.Length - 1)
                                strValues = Mid(strValues, 1, strValues.Length - 1)

                                strSQL = "INSERT INTO BILL_ADD_LESS_TRANS (" & strFields & ") VALUES (" & strValues & ");" & vbNewLine
                                ' Cuts the last character of vbNewLine (CR LF), so the statement
                                ' ends in ");" followed by a lone CR.
                                strSQL = Mid(strSQL, 1, strSQL.Length - 1)

                                ' A failed insert marks the save as failed, but the loop keeps
                                ' inserting the remaining rows. The rollback in Finally discards
                                ' all of them.
                                If Not _Services.ExecuteQuery(strSQL, True, mysqlconn) Then Success = False
                            Else
                                ' row has no description or add/less id; nothing to save
                            End If
                        Next
                    Else
                        Success = True
                    End If
                End With
                ' The delete and the inserts are committed together; a failed insert rolls the delete back in Finally.
                If Success Then Success = _Services.ExecuteQuery("COMMIT;", True, mysqlconn)
            End If

            ' Lets the UI process pending messages before the cursor is reset.
            Application.DoEvents()

        Catch ex As Exception
            Success = False
            XtraMessageBox.Show("[DataSaver - SaveBillAddLessTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on every failure path, exceptions included, so the delete and any inserts
            ' already run are undone together.
            If Not Success Then _Services.ExecuteQuery("ROLLBACK;", True, mysqlconn)
            SchemaTbl.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Inserts one add/less line for bill BILLTRANSID from explicit values and returns whether the
    ''' batch ran. Unlike the grid overload, every schema column appears in the insert. Named
    ''' columns take the matching argument and all others take GetDefaultColumnValue. No transaction
    ''' is opened; the batch ends with its own COMMIT.
    ''' </summary>
    Public Function SaveBillAddLessTransactions(ByVal BILLTRANSID As Integer, ByVal DESCRIPTION As String, ByVal POSTINACCOUNT As String _
                                                , ByVal RATEAMOUNT As Double, ByVal ONAMOUNT As Double, ByVal AMOUNT As Double _
                                                , ByVal REMARK As String, ByVal OUTPUTAMOUNT As Double, ByVal ALTRANSID As Integer _
                                                , ByVal ACTRANSID As Integer, ByVal EXPRESSION As String, ByVal BEHAVIOR As String _
                                                , ByVal CALWITHBILL As String, ByVal SOURCEVALUE As String _
                                                , ByVal ALOUTPUT As String, ByVal COMPANYID As Integer _
                                                , ByVal TTYPE As String, ByVal RECPAY_ID As Integer, ByVal CYADJ As String _
                                                , ByVal mysqlconn As MySqlConnection) As Boolean

        Dim Success As Boolean = False
        Dim strSQL As String = ""
        Dim strFields As String = ""
        Dim strValues As String = ""
        Dim TRNASID As String = ""
        Dim SrNo As Integer = 0

        Dim SchemaTbl As New DataTable
        Try
            Cursor.Current = Cursors.WaitCursor

            SchemaTbl = _Services.GetSchema("bill_add_less_trans", mysqlconn.Database, mysqlconn).Tables(0)

            ' The column list is built once; the value loop below walks the same schema rows in
            ' the same order, so positions match.
            strFields = "INSERT INTO `bill_add_less_trans` ("
            For Each colRow As DataRow In SchemaTbl.Rows
                strFields &= "`" & colRow.Item("colname").ToString.ToUpper & "`,"
            Next
            strFields = Mid(strFields, 1, strFields.Length - 1) & ") VALUES "

            strValues = "("

            TRNASID = _Services.GetMaxNo("bill_add_less_trans", "TrnasID", , mysqlconn)
            ' TRNASID is numbered across the whole table, while SrNo is filtered by BillTransID,
            ' so serial numbers run per bill.
            SrNo = _Services.GetMaxNo("bill_add_less_trans", "SrNo", "BillTransID=" & BILLTRANSID & "", mysqlconn)


            For Each colRow As DataRow In SchemaTbl.Rows
                Select Case colRow.Item("colname").ToString.ToUpper
                    Case "TRNASID" : strValues &= GetValueToSave(colRow.Item("colname"), TRNASID, SchemaTbl) & ","
                    Case "BILLTRANSID" : strValues &= GetValueToSave(colRow.Item("colname"), BILLTRANSID, SchemaTbl) & ","
                    Case "SRNO" : strValues &= GetValueToSave(colRow.Item("colname"), SrNo, SchemaTbl) & ","
                    Case "DESCRIPTION" : strValues &= GetValueToSave(colRow.Item("colname"), DESCRIPTION, SchemaTbl) & ","
                    Case "POSTINACCOUNT" : strValues &= GetValueToSave(colRow.Item("colname"), POSTINACCOUNT, SchemaTbl) & ","
                    Case "RATEAMOUNT" : strValues &= GetValueToSave(colRow.Item("colname"), RATEAMOUNT, SchemaTbl) & ","
                    Case "ONAMOUNT" : strValues &= GetValueToSave(colRow.Item("colname"), ONAMOUNT, SchemaTbl) & ","
                    Case "AMOUNT" : strValues &= GetValueToSave(colRow.Item("colname"), AMOUNT, SchemaTbl) & ","
                    Case "REMARK" : strValues &= GetValueToSave(colRow.Item("colname"), REMARK, SchemaTbl) & ","
                    Case "OUTPUTAMOUNT" : strValues &= GetValueToSave(colRow.Item("colname"), OUTPUTAMOUNT, SchemaTbl) & ","
                    Case "ALTRANSID" : strValues &= GetValueToSave(colRow.Item("colname"), ALTRANSID, SchemaTbl) & ","
                    Case "ACTRANSID" : strValues &= GetValueToSave(colRow.Item("colname"), ACTRANSID, SchemaTbl) & ","
                    Case "EXPRESSION" : strValues &= GetValueToSave(colRow.Item("colname"), EXPRESSION, SchemaTbl) & ","
                    Case "BEHAVIOR" : strValues &= GetValueToSave(colRow.Item("colname"), BEHAVIOR, SchemaTbl) & ","
                    Case "CALWITHBILL" : strValues &= GetValueToSave(colRow.Item("colname"), CALWITHBILL, SchemaTbl) & ","
                    Case "SOURCEVALUE" : strValues &= GetValueToSave(colRow.Item("colname"), SOURCEVALUE, SchemaTbl) & ","
                    Case "ALOUTPUT" : strValues &= GetValueToSave(colRow.Item("colname"), ALOUTPUT, SchemaTbl) & ","
                    Case "COMPANYID" : strValues &= GetValueToSave(colRow.Item("colname"), COMPANYID, SchemaTbl) & ","
                    Case "TTYPE" : strValues &= GetValueToSave(colRow.Item("colname"), TTYPE, SchemaTbl) & ","
                    Case "RECPAY_ID" : strValues &= GetValueToSave(colRow.Item("colname"), RECPAY_ID, SchemaTbl) & ","
                    Case "CYADJ" : strValues &= GetValueToSave(colRow.Item("colname"), CYADJ, SchemaTbl) & ","
                    Case Else
                        strValues &= GetDefaultColumnValue(colRow.Item("colname").ToString, SchemaTbl) & ","
                End Select
            Next

            ' Together these three steps turn "(a,b," into "(a,b", then into "(a,b)," plus CR.
            ' Cutting the last two characters and adding "; " then gives "(a,b); ".
            strValues = Mid(strValues, 1, strValues.Length - 1)
            strValues &= ")," & vbCr
            strValues = Mid(strValues, 1, strValues.Length - 2) & "; "

            ' A CR joins the column list and the value tuple, and the trailing commit completes
            ' the batch in the same call.
            strSQL = strFields & vbCr & strValues & " commit; "

            Success = _Services.ExecuteQuery(strSQL, True, mysqlconn)

            Application.DoEvents()

        Catch ex As Exception
            Success = False
            XtraMessageBox.Show("[DataSaver - SaveBillAddLessTransactions 2]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            SchemaTbl.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Finds pColumn through a DataTable filter on the COLNAME column. A name containing a single
    ''' quote makes the filter expression invalid; the exception is shown and False is returned.
    ''' </summary>
    Public Function IsColumnExistedInSchema(ByVal pColumn As String, ByVal SchemaTble As DataTable) As Boolean
        Dim FoundRows As DataRow()
        Dim ColumnFound As Boolean = False

        Try
            FoundRows = SchemaTble.Select("COLNAME='" + pColumn + "'")
            ColumnFound = (FoundRows.Length > 0)
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver - IsColumnExistedInSchema]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            FoundRows = Nothing
        End Try

        Return ColumnFound
    End Function
    ''' <summary>
    ''' Compares pColumn, ignoring case, with the Name of every grid column, fixed ones included.
    ''' The first match ends the scan, and False is returned if an exception is shown.
    ''' </summary>
    Public Function IsColumnExistedGrid(ByVal pColumn As String, ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Dim ColumnFound As Boolean = False

        Try
            With flxGrd
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Name.ToUpper = pColumn.ToUpper Then
                        ColumnFound = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver - IsColumnExistedGrid]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return ColumnFound
    End Function
    ''' <summary>
    ''' Returns the table's columns whose names are not in ExistedColumns, with type, comment and
    ''' default, ordered by comment. An empty array skips the query and returns an empty DataTable
    ''' that has no columns.
    ''' </summary>
    Public Function GetOrphenSchemaColumns(ByVal TableName As String, ByVal DataBaseName As String, ByVal ExistedColumns() As String, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim strSQL As String = ""

        Try
            If ExistedColumns.Length > 0 Then

                ' Table and schema names are escaped, and Nothing becomes an empty string.
                ' ExistedColumns entries are joined into the NOT IN list as they are, so each must
                ' already be a quoted SQL literal.
                strSQL = "SELECT COLUMN_NAME as ColName, DATA_TYPE as DataType, COLUMN_COMMENT as FieldDesc, COLUMN_DEFAULT as ColDefault," & _
                "COLUMN_TYPE AS COL_TYPE" & _
                         " FROM INFORMATION_SCHEMA.COLUMNS" & _
                         " WHERE (table_name ='" & MySqlHelper.EscapeString(If(TableName, "")) & "')" & _
                         " AND (table_schema = '" & MySqlHelper.EscapeString(If(DataBaseName, "")) & "')" & _
                         " AND (column_name NOT IN(" & String.Join(",", ExistedColumns) & "))" & _
                         " ORDER BY COLUMN_COMMENT;"

                dt = _Services.ExecuteQuery(strSQL, mysqlconn).Tables(0)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver - GetOrphenSchemaColumns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Inserts one account group row and returns whether the batch ran. A TRNASID of 0 gets a new
    ''' id from GetMaxNo. Any other value is inserted as given, with no delete of an existing row
    ''' first.
    ''' </summary>
    Public Function SaveAccountGroupMaster(ByVal TRNASID As Integer, ByVal ACGPNAME As Object, ByVal ACGPTYPE As Integer, _
                                           ByVal ACCD As Object, ByVal SCHEDULE As Object, ByVal GRPCODE As String, _
                                           ByVal mysqlconn As MySqlConnection) As Boolean
        Dim Success As Boolean = False
        Dim strSQL As String = ""
        Dim SchemaTbl As New DataTable
        Dim strValues As String = ""
        Dim query As String = ""

        Try
            SchemaTbl = _Services.GetSchema("acgroupmaster", mysqlconn.Database, mysqlconn).Tables(0)
            strSQL = ""
            strValues = ""

            If TRNASID = 0 Then TRNASID = CType(_Services.GetMaxNo("acgroupmaster", "TRNASID", , mysqlconn), Integer)
            query = "insert into `acgroupmaster` ("

            For Each colRow As DataRow In SchemaTbl.Rows
                ' Field names are written in lower case, while the Select below compares in upper
                ' case, so the case of the schema names matters to neither loop.
                query &= "`" & colRow.Item("colname").ToString.ToLower & "`,"
            Next

            query = Mid(query, 1, query.Length - 1) & ") values ("

            For Each colRow As DataRow In SchemaTbl.Rows
                Select Case colRow.Item("colname").ToString.ToUpper
                    Case "TRNASID" : strValues &= GetValueToSave(colRow.Item("colname"), TRNASID, SchemaTbl) & ","
                    ' The group name is stored upper-cased through ToString, so a Nothing ACGPNAME
                    ' throws and ends as a reported failure.
                    Case "ACGPNAME" : strValues &= GetValueToSave(colRow.Item("colname"), ACGPNAME.ToString.ToUpper, SchemaTbl) & ","
                    Case "ACGPTYPE"
                        strValues &= GetValueToSave(colRow.Item("colname"), ACGPTYPE, SchemaTbl) & ","
                    Case "ACCD"
                        strValues &= GetValueToSave(colRow.Item("colname"), ACCD, SchemaTbl) & ","
                    Case "SCHEDULE"
                        strValues &= GetValueToSave(colRow.Item("colname"), SCHEDULE, SchemaTbl) & ","
                    Case "GRPCODE" : strValues &= GetValueToSave(colRow.Item("colname"), GRPCODE, SchemaTbl) & ","
                    Case Else
                        strValues &= GetDefaultColumnValue(colRow.Item("colname").ToString, SchemaTbl) & ","
                End Select
            Next

            ' Closes the value tuple and appends COMMIT so the insert runs and commits in one
            ' call.
            strValues = Mid(strValues, 1, strValues.Length - 1) & "); commit;"

            strSQL = query & vbCr & strValues

            Success = _Services.ExecuteQuery(strSQL, True, mysqlconn)
        Catch ex As Exception
            Success = False
            XtraMessageBox.Show("[DataSaver : SaveAccountGroupMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            SchemaTbl.Dispose()
        End Try
        Return Success
    End Function

#End Region

End Class
