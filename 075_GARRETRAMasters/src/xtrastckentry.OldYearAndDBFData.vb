' Supports a stock entry grid that is filled either from a dBASE stock file or from a product
' list, and looks up a previous year's MySQL data. The mode combo decides the source: index 0
' opens the shared OLE DB connection `_oledbConn` to the stkdbf folder, and save is enabled only
' if that connection opens; other modes close it. In DBF mode a barcode fills one grid row from
' the first unflagged DBF record whose ID is not already used by another row, and UpdateFlag sets
' that record's flag to '1' so later lookups skip it. Old-year lookups read btrans over
' `_OLDCONN`, and GetItemID finds or inserts an itemmaster row over `_CONN`. Most errors are shown
' in a message box and then swallowed, so callers get an empty table, False or 0.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Picks one of three queries from the barcode's shape and returns the matching btrans rows,
    ''' one per TRNASID. On any error it shows a message and returns an empty table.
    ''' </summary>
    Private Function GetOldYearBarcodeData(pBarcode As String) As DataTable
        Dim dtTable As New DataTable

        Dim strSQL As String = ""
        Dim barcodeValue As String = pBarcode
        Try

            ' The "." test runs first, so a value holding both "." and "+" is matched on
            ' STDBARCD/TRNASID with the "+" kept.
            If pBarcode.Contains(".") Then
                strSQL = "SELECT PURCHASE.* FROM btrans PURCHASE WHERE (PURCHASE.STDBARCD=@barcode OR PURCHASE.TRNASID=@barcode) GROUP BY PURCHASE.`TRNASID`;"
            ElseIf pBarcode.Contains("+") Then
                ' A "+" marks a RECUNIQ lookup; every "+" is removed before binding, e.g. "12+34"
                ' becomes "1234".
                barcodeValue = pBarcode.Replace("+", "")
                strSQL = "SELECT PURCHASE.* FROM btrans PURCHASE WHERE PURCHASE.`RECUNIQ`=@barcode GROUP BY PURCHASE.`TRNASID`;"
            Else
                strSQL = "SELECT PURCHASE.* FROM btrans PURCHASE WHERE (PURCHASE.UBAR=@barcode) AND (PURCHASE.MENU_TYPE BETWEEN 101 AND 199) GROUP BY PURCHASE.`TRNASID`;"
            End If
            Using da As New MySqlDataAdapter(strSQL, _OLDCONN)
                da.SelectCommand.Parameters.AddWithValue("@barcode", barcodeValue)
                da.Fill(dtTable)

            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetOldYearBarcodeData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dtTable
    End Function
    ''' <summary>
    ''' With CHK_UBAR checked, the query also returns a bill number and party name and is limited to
    ''' the current `_companyid`; unchecked, it uses menu types 101–199 and no company filter.
    ''' Because pubar is an Integer, only digits are concatenated into the SQL.
    ''' </summary>
    Private Function GetOldYearUBarData(pubar As Integer) As DataTable
        Dim dtTable As New DataTable

        Dim strSQL As String = ""
        Try
            If CHK_UBAR.Checked = True Then
                ' Missing bills or parties give a single space, so bno is "O " when there is no
                ' bill, or for example "O52" for bill 52. The range "between -100 and -100"
                ' matches only -100.
                strSQL = "select concat('O',ifnull(billmaster.bill,space(1))) as bno,ifnull(accountmaster.acname,space(1)) as party,purchase.* " &
                         "from btrans purchase left join billmaster on (billmaster.trnasid=purchase.billtransid) " &
                         "left join accountmaster on (accountmaster.trnasid=purchase.party_id) " &
                         "where (purchase.ubar=" & pubar & ") and ((purchase.menu_type between 100 and 199) or (purchase.menu_type between -100 and -100)) and (purchase.companyid=" & _companyid.ToString & ") " &
                         "group by purchase.trnasid;"

                Using da As New MySqlDataAdapter(strSQL, _OLDCONN)

                    da.Fill(dtTable)

                End Using

            Else
                strSQL = "select purchase.* " &
                         "from btrans purchase " &
                         "where (purchase.ubar=" & pubar & ") and (purchase.menu_type between 101 and 199) " &
                         "group by purchase.`trnasid`;"
                Using da As New MySqlDataAdapter(strSQL, _OLDCONN)
                    da.Fill(dtTable)
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetOldYearUBar]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dtTable
    End Function
    ''' <summary>
    ''' The Jet dBASE IV provider treats the folder as the database and each .dbf file as a table,
    ''' which is why Data Source is the folder and the queries name [stkdbf]. The function returns
    ''' True only when the connection has been created and opened; a missing file or a failed open
    ''' returns False after a message.
    ''' </summary>
    Private Function SetDBFConn() As Boolean
        SetDBFConn = False
        Dim strConn As String = ""
        Dim strDBFFile As String = My.Application.Info.DirectoryPath + "\stkdbf\stkdbf.dbf"
        Dim dbfFolder As String = My.Application.Info.DirectoryPath + "\stkdbf\"
        Try
            If IO.File.Exists(strDBFFile) Then
                strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dbfFolder + ";Extended Properties=dBASE IV;"
                _oledbConn = New OleDb.OleDbConnection(strConn)
                _oledbConn.Open()
                SetDBFConn = True
            Else
                XtraMessageBox.Show("Could found the Stock DBF file in " & dbfFolder & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            SetDBFConn = False
            XtraMessageBox.Show("[SetDBFConn]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' InitializeGrd runs before the mode-specific setup. Mode 0 clears the DESC1 combo list, hides
    ''' ITCODE and ties btnSave to SetDBFConn's result. Other modes need a non-empty product list
    ''' and close any open DBF connection. Both branches then call GetStokExist.
    ''' </summary>
    Private Sub cmbMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMode.SelectedIndexChanged
        InitializeGrd()
        If cmbMode.SelectedIndex = 0 Then
            CType(flxEntry.Cols(flxCol.DESC1), RowCol).ComboList = ""
            CType(flxEntry.Cols(flxCol.ITCODE), RowCol).Visible = False
            btnSave.Enabled = SetDBFConn()
            GetStokExist()
        Else
            If SetItemLister() = False Then
                btnSave.Enabled = False
                XtraMessageBox.Show("Product master is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                CType(flxEntry.Cols(flxCol.ITCODE), RowCol).Visible = True
                btnSave.Enabled = True
            End If
            If IsNothing(_oledbConn) = False Then
                If _oledbConn.State <> ConnectionState.Closed Then _oledbConn.Close()
            End If
            GetStokExist()
        End If
        ' DESC1 takes the width left over by the other visible columns, less 20. For example, a
        ' grid 800 wide with others summing to 500 gives DESC1 800 − 500 − 20 = 280.
        Dim w As Integer = 0
        For ii As Integer = 0 To flxEntry.Cols.Count - 1
            If CType(flxEntry.Cols(ii), RowCol).Visible = True Then
                If ii <> flxCol.DESC1 Then
                    w = w + flxEntry.Cols(ii).Width
                End If
            End If
        Next
        flxEntry.Cols(flxCol.DESC1).Width = flxEntry.Width - w - 20
        flxEntry.Focus()
        FocusColumn()
    End Sub
    ''' <summary>
    ''' Renumbers SRNO from 1 over rows whose DESC1 is not blank, starting after header row 0. Blank
    ''' rows are skipped and keep whatever SRNO they had. Example: descriptions "A", "", "B" get 1,
    ''' unchanged, 2.
    ''' </summary>
    Private Sub SeEntrySrNo()
        Dim srno As Integer = 0
        Try
            With flxEntry
                For ii As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(ii, flxCol.DESC1).Trim.Length > 0 Then
                        srno = srno + 1
                        .Item(ii, flxCol.SRNO) = srno.ToString
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SeEntrySrNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' In mode 0 a row without a description can only have its STDBARCD cell edited, so the barcode
    ''' must come first. In mode 1 a row without an item code can only have ITCODE edited.
    ''' </summary>
    Private Sub flxEntry_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flxEntry.BeforeEdit
        If cmbMode.SelectedIndex = 0 Then
            If e.Col <> flxCol.STDBARCD Then
                If flxEntry.GetDataDisplay(e.Row, flxCol.DESC1).Trim.Length = 0 Then
                    e.Cancel = True
                End If
            End If
        ElseIf cmbMode.SelectedIndex = 1 Then
            If e.Col <> flxCol.ITCODE Then
                If flxEntry.GetDataDisplay(e.Row, flxCol.ITCODE).Trim.Length = 0 Then
                    e.Cancel = True
                End If
            End If
        Else
            If e.Col <> flxEntry.Cols("barcode").Index Then
            End If
        End If
    End Sub
    Private Sub flxEntry_Enter(sender As Object, e As EventArgs) Handles flxEntry.Enter
        FocusColumn()
    End Sub

    ''' <summary>
    ''' Does nothing when only the header row exists; any exception while removing is discarded
    ''' without a message.
    ''' </summary>
    Private Sub RemoveSelectedRows()
        Try
            If flxEntry.Rows.Count <= 1 Then Exit Sub
            For Each ro As Row In flxEntry.Rows.Selected
                flxEntry.Rows.Remove(ro.Index)
            Next
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Needs `_oledbConn` open, which SetDBFConn provides. Returns True only if the command ran
    ''' without an exception.
    ''' </summary>
    Private Function OLEExecuteSQL(Qry As String) As Boolean
        OLEExecuteSQL = False
        Try
            Using ocmd As New OleDb.OleDbCommand(Qry, _oledbConn)
                ocmd.ExecuteNonQuery()
            End Using
            OLEExecuteSQL = True
        Catch ex As Exception
            OLEExecuteSQL = False
            XtraMessageBox.Show("[OLEExecuteSQL]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' On failure it returns an empty table after its own message, so GetDBFDataRow then also
    ''' reports "Product Code doesn't exist."
    ''' </summary>
    Private Function OLEGetData(Qry As String) As DataTable
        Dim dtTbl As New DataTable
        Try
            Using da As New OleDb.OleDbDataAdapter(Qry, _oledbConn)
                da.Fill(dtTbl)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[OLEGetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dtTbl
    End Function
    ''' <summary>
    ''' Loads the first DBF record matching the barcode with flag '0' into the given grid row.
    ''' Records whose IDs already sit in other rows are excluded, so the same record is not loaded
    ''' twice.
    ''' </summary>
    Private Sub GetDBFDataRow(pStkBarCode As String, rowIndex As Integer)
        Dim Qry As String = ""
        Dim dtTbl As New DataTable
        Dim pIDLst As String = GetSelectedIDs()
        Try
            If pIDLst.Trim.Length = 0 Then
                ' Single quotes are doubled for the Jet SQL literal, e.g. AB'1 becomes 'AB''1'.
                Qry = "select * from [stkdbf] where (refbar='" + pStkBarCode.Replace("'", "''") + "') AND (flag='0');"
            Else
                Qry = "select * from [stkdbf] where (refbar='" + pStkBarCode.Replace("'", "''") + "') AND (flag='0') AND (ID NOT IN (" + pIDLst + "));"
            End If
            dtTbl = OLEGetData(Qry)
            If dtTbl.Rows.Count > 0 Then
                For Each clm As DataColumn In dtTbl.Columns
                    ' Columns are matched by upper-cased name, so DBF column case does not matter.
                    ' DBNull becomes 0 for numbers and "" for text.
                    Select Case clm.ColumnName.ToUpper
                        Case "ID"
                            flxEntry.Item(rowIndex, flxCol.DBFID) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                        Case "REFBAR"
                            flxEntry.Item(rowIndex, flxCol.STDBARCD) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), "", dtTbl.Rows(0)(clm.ColumnName))
                        Case "QCD"
                            flxEntry.Item(rowIndex, flxCol.ITCODE) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), "", dtTbl.Rows(0)(clm.ColumnName))
                        Case "DESC1"
                            flxEntry.Item(rowIndex, flxCol.DESC1) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), "", dtTbl.Rows(0)(clm.ColumnName))
                        Case "DESC2"
                            flxEntry.Item(rowIndex, flxCol.DESC2) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), "", dtTbl.Rows(0)(clm.ColumnName))
                        Case "PPCS"
                            flxEntry.Item(rowIndex, flxCol.PCS) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                        Case "PQTY"
                            flxEntry.Item(rowIndex, flxCol.QTY) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                        Case "PRATE"
                            flxEntry.Item(rowIndex, flxCol.PRATE) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                            flxEntry.Item(rowIndex, flxCol.RATE) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                            ' AMOUNT is PRATE × PQTY from the same record; for example, 12.5 × 4
                            ' gives 50. PQTY is read by name here, whatever order the columns
                            ' arrive in.
                            flxEntry.Item(rowIndex, flxCol.AMOUNT) = Val(IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))) * Val(IIf(IsDBNull(dtTbl.Rows(0)("PQTY")), 0, dtTbl.Rows(0)("PQTY")))
                        Case "SRATE"
                            flxEntry.Item(rowIndex, flxCol.SRATE) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                        Case "MRP"
                            flxEntry.Item(rowIndex, flxCol.MRP) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                        Case "QGR"
                            flxEntry.Item(rowIndex, flxCol.QGR) = IIf(IsDBNull(dtTbl.Rows(0)(clm.ColumnName)), 0, dtTbl.Rows(0)(clm.ColumnName))
                    End Select
                Next
                SeEntrySrNo()
            Else
                XtraMessageBox.Show("Product Code doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetDBFDataRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dtTbl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a comma-separated list of DBFID values from every row except the current one that has
    ''' a description. A blank DBFID becomes "0" through Val. Example: rows with IDs 7 and 9 give
    ''' "7,9". It returns "" when no such row exists, and the caller then drops the NOT IN clause.
    ''' </summary>
    Private Function GetSelectedIDs() As String
        GetSelectedIDs = ""
        Try
            With flxEntry
                For ii As Integer = 1 To .Rows.Count - 1
                    If ii <> flxEntry.Row Then
                        If .GetDataDisplay(ii, flxCol.DESC1).Length > 0 Then
                            GetSelectedIDs = GetSelectedIDs & Val(.GetDataDisplay(ii, flxCol.DBFID)).ToString("0") & ","
                        End If
                    End If
                Next
            End With
            ' The loop appends "," after each ID, so the trailing comma is removed here.
            If GetSelectedIDs.Contains(",") Then
                GetSelectedIDs = Mid(GetSelectedIDs, 1, GetSelectedIDs.Length - 1)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedIDs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Acts only in mode 0. Flag '1' keeps the record out of GetDBFDataRow, which selects only flag
    ''' '0'. A failed update is reported by OLEExecuteSQL's message, and this method ignores the
    ''' returned result.
    ''' </summary>
    Private Sub UpdateFlag(id As Integer)
        Dim strQuery As String = ""
        Try
            If cmbMode.SelectedIndex = 0 Then
                strQuery = "update stkdbf set [flag]='1'  where (id=" & id & ");"
                OLEExecuteSQL(strQuery)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateFlag]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Shift+Delete removes the selected rows and a plain Insert adds a row. Any other modifier
    ''' combination does nothing.
    ''' </summary>
    Private Sub flxEntry_KeyDown(sender As Object, e As KeyEventArgs) Handles flxEntry.KeyDown
        If e.Control = False And e.Alt = False And e.Shift = True And e.KeyCode = Keys.Delete Then
            RemoveSelectedRows()
        ElseIf e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.Insert Then
            InsertNewRow()
        End If
    End Sub
    ''' <summary>
    ''' Returns the ID of the item with this name as stored (trimmed, first 40 characters, upper
    ''' case), creating the item if none exists. Returns
    ''' 0 on any failure.
    ''' </summary>
    Private Function GetItemID(itemName As String, itemCode As String, pRate As Double, sRate As Double, pMRP As Double, pGrpName As String, pSubGrpid As Integer) As Integer
        ' The name is normalised the same way for the lookup and the insert. For example, " red
        ' shirt " is stored and matched as "RED SHIRT".
        GetItemID = 0
        Dim Reader As MySqlDataReader = Nothing
        Dim qry As String = ""
        Try
            qry = "select TRNASID from itemmaster where (ITEMNAME=@itemname);"
            Using cmd As New MySqlCommand(qry, _CONN)
                cmd.Parameters.AddWithValue("@itemname", Mid(itemName.Trim, 1, 40).ToUpper)
                Reader = cmd.ExecuteReader()
                If Reader.HasRows Then
                    ' Only the first row is read; a NULL TRNASID leaves the result at 0.
                    Do While Reader.Read()
                        If IsDBNull(Reader("TRNASID")) = False Then
                            GetItemID = CInt(Val(Reader("TRNASID")))
                        End If
                        Exit Do
                    Loop
                Else
                    ' A blank group name defaults to the normalised item name.
                    If pGrpName.Trim.Length = 0 Then
                        pGrpName = Mid(itemName.Trim, 1, 40).ToUpper
                    End If
                    ' The reader is closed before GetMaxNo and the insert because a MySQL
                    ' connection cannot run another command while a reader on it is open.
                    If IsNothing(Reader) = False Then Reader.Close()
                    GetItemID = CInt(_Services.GetMaxNo("itemmaster", "TRNASID", "", _CONN))
                    ' Only a positive number from GetMaxNo is used as the new TRNASID. If the
                    ' insert fails, the result goes back to 0.
                    If GetItemID > 0 Then
                        ' Text values pass through MySqlHelper.EscapeString, and the rates go
                        ' through Val before being concatenated.
                        qry = "insert into itemmaster (TRNASID,ITCODE,ITEMNAME,ITEMRATE,ITEMSALERATE,RETAIL_RATE,GPNAME,SUBGRPID) " &
                              "values (" & GetItemID & ",'" & MySqlHelper.EscapeString(itemCode.Trim.ToUpper) & "','" & MySqlHelper.EscapeString(Mid(itemName.Trim, 1, 40).ToUpper) & "'," & Val(pRate) & "," & Val(sRate) & "," & Val(pMRP) & ",'" & MySqlHelper.EscapeString(pGrpName) & "'," & pSubGrpid & ");"
                        If _Services.ExecuteQuery(qry, True, _CONN) = False Then
                            GetItemID = 0
                        End If
                    Else
                        XtraMessageBox.Show("Could not Generate Item Code.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End Using
        Catch ex As Exception
            GetItemID = 0
            XtraMessageBox.Show("[GetItemID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Closes the reader on the paths where the item was found or an exception was raised.
            If IsNothing(Reader) = False Then Reader.Close()
        End Try
    End Function
End Class
