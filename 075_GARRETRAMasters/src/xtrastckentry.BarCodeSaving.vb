' Loads and saves stock-entry grid rows, in part by copying barcode and bill records from an older
' year's database into the current one. The grid's AfterEdit handler picks its action from the
' selected mode. In the third mode, a barcode or UBAR entry fills the row through SetData, and
' SaveBarCode then writes it to btrans and copies its bill header into billmaster. The
' current-year connection (_CONN) is used for reads and writes, and _OLDCONN only for reading the
' old bill. In meter-wise mode, each row keeps its last saved TRNASID and quantity so that
' re-saving does not count them twice.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators.verify
Imports GARRETRA.Options
Imports GARRETRA.Common.comfunc
Partial Public Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Close Function"

    ''' <summary>
    ''' Releases the form's helpers and itself, then closes whichever connections are still open.
    ''' Any exception from the disposal steps is swallowed, but the Finally block still runs, so the
    ''' connections are closed even if _Services.Dispose fails.
    ''' </summary>
    Private Sub CloseMe()

        Try
            _COMN = Nothing
            _Varify = Nothing
            _Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' Each connection is checked for Nothing and for an open state before Close, so an
            ' unopened or already-closed connection is skipped.
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
            If IsNothing(_OLDCONN) = False Then
                If _OLDCONN.State <> ConnectionState.Closed Then
                    _OLDCONN.Close()
                End If
            End If
            If IsNothing(_oledbConn) = False Then
                If _oledbConn.State <> ConnectionState.Closed Then
                    _oledbConn.Close()
                End If
            End If
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region
#Region "Save Purchase Transactions"

#End Region


#Region "FlexGrid Functions"

    ''' <summary>
    ''' Decides where the cursor goes after an edit. From the AMOUNT column it returns -1 on the
    ''' last row, meaning a new row is needed, or 0 on any other row, meaning go to the next row.
    ''' From any other column it returns the next column index. For example, column 3 gives 4.
    ''' </summary>
    Private Function MoveNextColumn(ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim pcol As Integer = -1
        Try
            With flxEntry
                If currentCol = flxCol.AMOUNT Then
                    If currentRow = .Rows.Count - 1 Then
                        pcol = -1
                    Else
                        pcol = 0
                    End If
                Else
                    pcol = currentCol + 1
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[MoveNextColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return pcol
    End Function

    ''' <summary>
    ''' Runs after each grid cell edit and branches on cmbMode's index. Column edits that load or
    ''' save a row exit early. Other edits fall through to the shared navigation at the end.
    ''' </summary>
    Private Sub flxEntry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.AfterEdit
        Dim nxtCol As Integer
        If cmbMode.SelectedIndex = 0 Then
            If e.Col = flxCol.STDBARCD Then
                ' Mode 0 looks up the typed barcode, adds a fresh row and refreshes totals, and
                ' skips the navigation below.
                GetDBFDataRow(flxEntry.GetDataDisplay(e.Row, e.Col), e.Row)
                InsertNewRow()
                SetTotal()
                Exit Sub
            ElseIf e.Col = flxCol.QTY Then
                ' Math.Round with one argument rounds to a whole number with midpoint-to-even. For
                ' example, qty 2.5 at rate 3 gives 7.5, stored as 8, while 2.5 at rate 1 gives 2.
                flxEntry(e.Row, flxCol.AMOUNT) = Math.Round(Val(flxEntry.GetDataDisplay(e.Row, flxCol.QTY)) * Val(flxEntry.GetDataDisplay(e.Row, flxCol.RATE)))
            ElseIf e.Col = flxCol.RATE Then
                flxEntry(e.Row, flxCol.AMOUNT) = Math.Round(Val(flxEntry.GetDataDisplay(e.Row, flxCol.QTY)) * Val(flxEntry.GetDataDisplay(e.Row, flxCol.RATE)))
            End If
        ElseIf cmbMode.SelectedIndex = 1 Then
            ' Mode 1 only skips the navigation when GetItemData reports success. A failed item
            ' lookup falls through and moves to the next cell like any other edit.
            If e.Col = flxCol.ITCODE Then
                If GetItemData(flxEntry.GetDataDisplay(e.Row, e.Col), e.Row) = True Then
                    InsertNewRow()
                    SetTotal()
                    Exit Sub
                End If
            ElseIf e.Col = flxCol.QTY Then
                flxEntry(e.Row, flxCol.AMOUNT) = Math.Round(Val(flxEntry.GetDataDisplay(e.Row, flxCol.QTY)) * Val(flxEntry.GetDataDisplay(e.Row, flxCol.RATE)))
            ElseIf e.Col = flxCol.RATE Then
                flxEntry(e.Row, flxCol.AMOUNT) = Math.Round(Val(flxEntry.GetDataDisplay(e.Row, flxCol.QTY)) * Val(flxEntry.GetDataDisplay(e.Row, flxCol.RATE)))
            End If
        ElseIf cmbMode.SelectedIndex = 2 Then
            ' Mode 2 matches columns by upper-cased name rather than by the flxCol indexes used in
            ' the other modes.
            Select Case flxEntry.Cols(e.Col).Name.ToUpper
                Case "UBAR"
                    Dim strubar As String = flxEntry.GetDataDisplay(e.Row, "UBAR").Trim
                    If strubar.Trim.Length > 0 Then
                        ' The trimmed UBAR text goes through CInt, so only numeric input reaches
                        ' the old-year lookup.
                        SetData(GetOldYearUBarData(CInt(strubar)), e.Row)
                        If SaveBarCode(e.Row) = True Then
                            SetTotal()
                        End If
                    End If
                    Exit Sub
                Case "BARCODE"
                    If flxEntry.GetDataDisplay(e.Row, "BARCODE").Trim.Length > 0 Then
                        Dim strBarcode As String = flxEntry.GetDataDisplay(e.Row, "BARCODE").Trim
                        ' A 10-character barcode is left-padded with six zeros to 16 characters
                        ' before the lookup. For example, "1234567890" becomes "0000001234567890".
                        If strBarcode.Length = 10 Then
                            strBarcode = Replace(Space(6), " ", "0") & strBarcode
                        End If
                        ' When meter-wise is off, the row is saved right away with the quantity of
                        ' 1 that SetData sets. When it is on, saving waits for the QTY edit, so
                        ' the cursor is moved to the qty column.
                        If CHK_MTRWISE.Checked = False Then
                            SetData(GetOldYearBarcodeData(strBarcode), e.Row)
                            If SaveBarCode(e.Row) = True Then
                                SetTotal()
                            End If
                        Else
                            SetData(GetOldYearBarcodeData(strBarcode), e.Row)
                            flxEntry.Col = flxEntry.Cols("qty").Index
                        End If
                    Else
                        XtraMessageBox.Show("Invalid Barcode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Exit Sub
                Case "QTY"
                    If CHK_MTRWISE.Checked = True Then
                        ' In meter-wise mode the amount is qty times rate without rounding. A
                        ' successful save then refreshes totals and adds the next row.
                        Dim amt As Double = Val(flxEntry.Item(e.Row, "qty")) * Val(flxEntry.Item(e.Row, "rate"))
                        flxEntry.Item(e.Row, "amount") = amt
                        If SaveBarCode(e.Row) = True Then
                            SetTotal()
                            InsertNewRow()
                        End If
                        Exit Sub
                    End If
            End Select
        End If

        ' Shared navigation for edits that did not exit early, using MoveNextColumn's -1, 0 or
        ' next-column result.
        nxtCol = MoveNextColumn(e.Row, e.Col)
        If nxtCol = -1 Then
            InsertNewRow()
        ElseIf nxtCol = 0 Then
            flxEntry.Row = e.Row + 1
            FocusColumn()
        Else
            flxEntry.Col = e.Col + 1
        End If
        SeEntrySrNo()
        SetTotal()
        flxEntry.Focus()
    End Sub

#End Region
    ''' <summary>
    ''' Saves one grid row to the current year, and returns True only if both the btrans write and
    ''' the bill header copy succeed. A row whose BILLTRANSID is 0 or non-numeric is not written and
    ''' returns False.
    ''' </summary>
    Private Function SaveBarCode(ByVal pRow As Integer) As Boolean
        SaveBarCode = False
        Dim stid As String = flxEntry.GetDataDisplay(pRow, "TRNASID")
        Dim billid As Integer = Val(flxEntry.GetDataDisplay(pRow, "BILLTRANSID"))
        Dim lrecuniq As Integer = Val(flxEntry.GetDataDisplay(pRow, "RECUNIQ"))
        Dim pcs As Double = 0
        Dim strBarCode As String = ""
        Dim nRATE As Double = 0
        Try
            If billid <> 0 Then
                ' When current-year btrans already holds pieces for this TRNASID, they are merged
                ' by an update. When it holds none, a new btrans row is inserted.
                pcs = GetExistedPieces(stid, nRATE)
                If pcs > 0 Then
                    If UpdateBarCodeData(stid, pcs, nRATE, pRow, lrecuniq) = True Then
                        If SaveBillMaster(pRow) = True Then
                            SaveBarCode = True
                        End If
                    End If
                Else
                    If SaveBarCodeData(pRow) = True Then
                        If SaveBillMaster(pRow) = True Then
                            SaveBarCode = True
                        End If
                    End If
                End If
                If SaveBarCode = True AndAlso CHK_MTRWISE.Checked = True Then
                    ' Stores the TRNASID and the saved quantity on the row. UpdateBarCodeData
                    ' reads this back on a later save of the same row, so the quantity is not
                    ' added twice.
                    flxEntry.Rows(pRow).UserData = New Object() {stid, Val(flxEntry.GetDataDisplay(pRow, "qty"))}
                End If
            End If
        Catch ex As Exception
            SaveBarCode = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBarCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the quantity, pqty, amount and recuniq of an existing btrans TRNASID. It returns
    ''' the ExecuteQuery result, or False if an exception is shown.
    ''' </summary>
    Private Function UpdateBarCodeData(ByVal pTRNASID As String, ByVal dPcs As Double, ByVal pRate As Double, ByVal iRow As Integer, ByVal RECUNIQ As Integer) As Boolean
        UpdateBarCodeData = False
        Dim dbPcs As Double = Val(flxEntry.GetDataDisplay(iRow, "qty"))
        Dim strInsert As String = ""
        Dim pAMT As Double = 0
        Try
            ' The existing current-year quantity, less what this row saved before, and the grid
            ' quantity are added, then priced at the stored rate. For example, 3 existing plus 1
            ' at rate 250 gives qty and pqty 4 and amount 1000.
            Dim savedRow As Object() = TryCast(flxEntry.Rows(iRow).UserData, Object())
            ' The subtraction only applies when the row's stored TRNASID matches. For example, 5
            ' pieces in the database, of which 2 came from this row's earlier save, plus a new
            ' grid qty of 3 gives 6.
            If savedRow IsNot Nothing AndAlso CStr(savedRow(0)) = pTRNASID Then
                dPcs = dPcs - CDbl(savedRow(1))
            End If
            dbPcs = dPcs + dbPcs
            pAMT = dbPcs * pRate
            strInsert = "update btrans set qty=" & dbPcs & ",pqty=" & dbPcs & ",amount=" & pAMT & ",recuniq=" & RECUNIQ & " where (trnasid='" & MySqlHelper.EscapeString(pTRNASID) & "'); commit;"
            UpdateBarCodeData = _Services.ExecuteQuery(strInsert, True, _CONN)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateBarCodeData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Inserts the grid row into btrans as one statement. Every value is single-quoted, and the
    ''' column names are the grid's column names. It returns the ExecuteQuery result.
    ''' </summary>
    Private Function SaveBarCodeData(ByVal pRow As Integer) As Boolean
        SaveBarCodeData = False
        Dim strCol As String = ""
        Dim strVal As String = ""
        Dim strInsert As String = ""
        ' The day before the company period start, used as the bill date when the UBAR option is
        ' off.
        Dim nBillDate As Date = DateAdd(DateInterval.Day, -1, _Varify.GetCompanyPediodStart(_companyid, _CONN, 0, ""))
        Dim pAMT As Double = 0
        Try
            ' With the UBAR option on, only columns that pass IsGridColumnExist are written, and
            ' dates keep the grid's value.
            If CHK_UBAR.Checked = True Then
                With flxEntry
                    For I As Integer = 0 To .Cols.Count - 1
                        If _COMN.IsGridColumnExist(flxEntry, .Cols(I).Name) = True Then
                            strCol = strCol & .Cols(I).Name & ","
                            ' Text that parses as a date but not as a number is rewritten in
                            ' yyyy/MM/dd form. Numeric text stays as typed.
                            If IsDate(flxEntry.GetDataDisplay(pRow, I)) And Not IsNumeric(flxEntry.GetDataDisplay(pRow, I)) Then
                                strVal = strVal & "'" & Date.Parse(.GetDataDisplay(pRow, I)).ToString("yyyy/MM/dd") & "',"
                            Else
                                ' Boolean cell text is stored as '0' or '1'. All other text is
                                ' escaped with MySqlHelper.EscapeString.
                                If .GetDataDisplay(pRow, I).ToUpper.Trim = "FALSE" Then
                                    strVal = strVal & "'" & 0 & "',"
                                ElseIf .GetDataDisplay(pRow, I).ToUpper.Trim = "TRUE" Then
                                    strVal = strVal & "'" & 1 & "',"
                                Else
                                    strVal = strVal & "'" & MySqlHelper.EscapeString(.GetDataDisplay(pRow, I)) & "',"
                                End If
                            End If
                        End If
                    Next
                    ' Drops the trailing comma from both lists. With no columns gathered, Mid
                    ' receives a negative length and throws, which the Catch turns into a False
                    ' result.
                    strCol = Mid(strCol, 1, strCol.Length - 1)
                    strVal = Mid(strVal, 1, strVal.Length - 1)
                    strInsert = "insert into btrans (" & strCol & ") values (" & strVal & "); commit;"
                    SaveBarCodeData = _Services.ExecuteQuery(strInsert, True, _CONN)
                End With
            Else
                With flxEntry
                    For I As Integer = 0 To .Cols.Count - 1
                        strCol = strCol & .Cols(I).Name & ","
                        If IsDate(flxEntry.GetDataDisplay(pRow, I)) And Not IsNumeric(flxEntry.GetDataDisplay(pRow, I)) Then
                            ' Without the UBAR option, a date-like BILLDT value is replaced by the
                            ' day before the period start. Other date columns keep their grid
                            ' value.
                            If .Cols(I).Name.ToUpper = "BILLDT" Then
                                strVal = strVal & "'" & nBillDate.ToString("yyyy/MM/dd") & "',"
                            Else
                                strVal = strVal & "'" & Date.Parse(.GetDataDisplay(pRow, I)).ToString("yyyy/MM/dd") & "',"
                            End If
                        Else
                            If .GetDataDisplay(pRow, I).ToUpper.Trim = "FALSE" Then
                                strVal = strVal & "'" & 0 & "',"
                            ElseIf .GetDataDisplay(pRow, I).ToUpper.Trim = "TRUE" Then
                                strVal = strVal & "'" & 1 & "',"
                            Else
                                strVal = strVal & "'" & MySqlHelper.EscapeString(.GetDataDisplay(pRow, I)) & "',"
                            End If
                        End If

                    Next
                    strCol = Mid(strCol, 1, strCol.Length - 1)
                    strVal = Mid(strVal, 1, strVal.Length - 1)
                    strInsert = "insert into btrans (" & strCol & ") values (" & strVal & "); commit;"
                    SaveBarCodeData = _Services.ExecuteQuery(strInsert, True, _CONN)
                End With
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBarCodeData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the row's bill header exists in the current year's billmaster. If it is missing,
    ''' it is copied from the old year's database. It returns True when the bill already exists or
    ''' the old database has no such bill.
    ''' </summary>
    Private Function SaveBillMaster(ByVal pRow As Integer) As Boolean
        SaveBillMaster = False
        Dim billid As Integer = Val(flxEntry.GetDataDisplay(pRow, "BILLTRANSID"))
        Dim strCol As String = ""
        Dim strVal As String = ""
        Dim strInsert As String = ""
        Dim dtbill As New DataTable
        Dim nBillDate As Date = DateAdd(DateInterval.Day, -1, _Varify.GetCompanyPediodStart(_companyid, _CONN, 0, ""))
        Try
            If GetBillExisted(billid) = False Then
                dtbill = GetBillData(billid)
                ' A failed old-year read returns Nothing, which exits with False so that
                ' SaveBarCode reports failure.
                If dtbill Is Nothing Then Exit Try
                If dtbill.Rows.Count > 0 Then
                    For Each icol As DataColumn In dtbill.Columns
                        strCol = strCol & icol.ColumnName & ","
                        For Each ird As DataRow In dtbill.Rows
                            ' The copied bill number gets an "O" prefix, for example 125 becomes
                            ' "O125".
                            If icol.ColumnName.ToUpper = "BILL" Then
                                strVal = strVal & "'" & "O" & MySqlHelper.EscapeString(ird(icol.ColumnName).ToString) & "',"
                            Else
                                ' Values are appended column by column over every fetched row.
                                ' With the single row expected for one TRNASID, this pairs exactly
                                ' one value with each column.
                                If IsDate(ird(icol.ColumnName)) And Not IsNumeric(ird(icol.ColumnName)) Then
                                    strVal = strVal & "'" & Date.Parse(ird(icol.ColumnName)).ToString("yyyy/MM/dd") & "',"
                                Else
                                    If ird(icol.ColumnName).ToString.ToUpper.Trim = "FALSE" Then
                                        strVal = strVal & "'" & 0 & "',"
                                    ElseIf ird(icol.ColumnName).ToString.ToUpper.Trim = "TRUE" Then
                                        strVal = strVal & "'" & 1 & "',"
                                    Else
                                        ' MENUTYPE is forced to -100, but only after the date and
                                        ' boolean checks have not matched.
                                        If icol.ColumnName.ToUpper = "MENUTYPE" Then
                                            strVal = strVal & "'" & -100 & "',"
                                        Else
                                            strVal = strVal & "'" & MySqlHelper.EscapeString(ird(icol.ColumnName).ToString) & "',"
                                        End If


                                    End If
                                End If
                            End If
                        Next
                    Next
                    ' Trims the trailing commas, then inserts the copied header through the
                    ' current-year connection.
                    strCol = Mid(strCol, 1, strCol.Length - 1)
                    strVal = Mid(strVal, 1, strVal.Length - 1)

                    strInsert = "insert into billmaster (" & strCol & ") values (" & strVal & "); commit;"
                    SaveBillMaster = _Services.ExecuteQuery(strInsert, True, _CONN)
                Else
                    SaveBillMaster = True
                End If
            Else
                SaveBillMaster = True
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If dtbill IsNot Nothing Then
                dtbill.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the full billmaster row for a TRNASID from the old-year connection. It returns Nothing
    ''' on error, and SaveBillMaster checks for that.
    ''' </summary>
    Private Function GetBillData(ByVal billid As Integer) As DataTable
        GetBillData = New DataTable
        Dim strBILL As String = ""
        Try
            strBILL = "select * from billmaster where (TRNASID=" & billid & ");"
            GetBillData = _Services.ExecuteQuery(strBILL, _OLDCONN).Tables(0)

        Catch ex As Exception
            GetBillData = Nothing
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetBillData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Returns the total QTY already stored in current-year btrans for a TRNASID, and passes back
    ''' its rate through pRate.
    ''' </summary>
    Private Function GetExistedPieces(ByVal pID As String, ByRef pRate As Double) As Double
        GetExistedPieces = 0
        Dim strBARCODE As String = ""
        Dim dtpcs As New DataTable
        Try
            pRate = 0
            ' ifnull covers a NULL sum. A TRNASID with no rows returns no group at all, which
            ' leaves the result and pRate at 0.
            strBARCODE = "select ifnull(sum(QTY),0) as pQty,rate from btrans where (TRNASID='" & MySqlHelper.EscapeString(pID) & "') group by TRNASID;"
            dtpcs = _Services.ExecuteQuery(strBARCODE, _CONN).Tables(0)
            If dtpcs.Rows.Count > 0 Then
                GetExistedPieces = Val(dtpcs.Rows(0)("pQty"))
                pRate = Val(dtpcs.Rows(0)("rate"))
            End If
        Catch ex As Exception
            ' An error also returns 0, which sends SaveBarCode down the insert path.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetExistedPieces]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtpcs.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' True when billmaster on the current-year connection already holds the TRNASID. An error
    ''' returns False, which leads to a copy attempt.
    ''' </summary>
    Private Function GetBillExisted(ByVal pID As Integer) As Boolean
        GetBillExisted = False
        Dim strBILL As String = ""
        Dim dtbill As New DataTable
        Try
            strBILL = "select TrnasID from billmaster where (TRNASID=" & pID & ");"
            dtbill = _Services.ExecuteQuery(strBILL, _CONN).Tables(0)
            If dtbill.Rows.Count > 0 Then
                GetBillExisted = True
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetBillExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtbill.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills grid row iRow from the first row of a lookup table. Only the table's columns are
    ''' touched. A table with no rows, or without RATE, PRATE or SRATE, raises an exception that is
    ''' shown as a warning.
    ''' </summary>
    Private Sub SetData(ByVal pDataTable As DataTable, ByVal iRow As Integer)
        Dim Q As Integer = 1
        Try
            With flxEntry
                For Each pColumn As DataColumn In pDataTable.Columns
                    Select Case pColumn.ColumnName.ToUpper.Trim
                        ' Every freshly loaded barcode starts at one piece, whatever quantity the
                        ' source holds.
                        Case "QTY", "PQTY"
                            .Item(iRow, pColumn.ColumnName) = 1
                        Case "MENU_TYPE"
                            .Item(iRow, pColumn.ColumnName) = -100
                        Case "AMOUNT"
                            ' Q is always 1, so the amount equals the source rate. For example, a
                            ' rate of 250 gives 250.
                            .Item(iRow, pColumn.ColumnName) = Val(pDataTable.Rows(0)("RATE")) * Q
                        Case "TAKATRANSID"
                            .Item(iRow, pColumn.ColumnName) = -5
                        Case Else
                            ' Columns the grid lacks are skipped rather than causing an error.
                            If _COMN.IsGridColumnExist(flxEntry, pColumn.ColumnName) = True Then
                                .Item(iRow, pColumn.ColumnName) = pDataTable.Rows(0).Item(pColumn.ColumnName)
                            End If
                    End Select
                Next
                ' Shows the purchase and sale rates to two decimals, for example 250 as "250.00".
                TXT_PUR_RATE.Text = Val(pDataTable.Rows(0)("PRATE")).ToString("0.00")
                TXT_SRATE.Text = Val(pDataTable.Rows(0)("SRATE")).ToString("0.00")
                ' In meter-wise mode no row is added here, because the QTY edit adds one after a
                ' successful save.
                If CHK_MTRWISE.Checked = False Then
                    InsertNewRow()
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
