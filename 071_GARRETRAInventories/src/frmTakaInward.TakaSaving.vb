' Saves a taka inward bill's detail rows and supplies the grid lookups and totals used around that
' save. SaveTakas makes one insert_takas call per taka, inside an explicit transaction on the
' shared conn. The rows come either from TAKA_TABLE, with rate and amount looked up in flx_Entry
' by taka number through GetTakaRate and GetTakaAmount, or straight from the flx_Entry grid.
' SaveBillTransactions makes one Insert_BillTransaction call per grid item row: it binds the grid
' columns first, then fills the remaining btrans columns listed in SchemaDataTable with bill-level
' values or type defaults. SaveTakas clears the bill's earlier taka rows only in edit mode, while
' SaveBillTransactions always clears its quality item rows first; every grid loop counts a row
' only when its item code is above zero.
Imports RaldaDor.CommonFunctions
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form



#Region "Added on 15-03-2016 taka Rate,amount update to Database Onwards"


    ''' <summary>
    ''' Writes the bill's takas through the insert_takas procedure. pTakawiseEnabled picks the
    ''' source: TAKA_TABLE rows tagged GDIS, or flx_Entry rows tagged GINW. takano numbers the rows
    ''' actually saved, starting at 1, and feeds the row key built below.
    ''' </summary>
    Private Sub SaveTakas(ByVal pTakawiseEnabled As Boolean, ByVal pbillid As Integer)

        Dim takano As Integer = 0

        Try
            ' The wait cursor and progress text are set first, and DoEvents lets the form repaint
            ' them before the blocking database work starts.
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Taka..")
            Application.DoEvents()

            ' In edit mode the bill's previous taka entries are removed first, so the inserts
            ' below replace them instead of adding to them. This removal runs before the
            ' transaction is opened.
            If EditMode Then
                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.TakaEntries, pbillid, 0, conn, 0)
            End If
            ' Opens a transaction on conn with plain SQL; every insert below shares it until the
            ' commit or the rollback in the Catch.
            Services.ExecuteQuery("start transaction;", True, conn)


            Using cmdSaveTakas As New MySqlCommand("insert_takas", conn)
                cmdSaveTakas.CommandType = CommandType.StoredProcedure
                ' The command timeout is taken from the connection's timeout value.
                cmdSaveTakas.CommandTimeout = conn.ConnectionTimeout
                If pTakawiseEnabled Then
                    ' Every TAKA_TABLE row is saved here, with no item code test like the one in
                    ' the grid branch.
                    For Each r As DataRow In TAKA_TABLE.Rows
                        takano += 1

                        ' A trnasid is fetched again for every row, called with conn while the
                        ' transaction is open.
                        cmdSaveTakas.Parameters.AddWithValue("ptrnasid", Services.GetMaxNo("takas", "trnasid", "", conn))
                        ' takarow and uid get the same key: the bill id zero-padded to 15 digits,
                        ' a dot, then takano padded to 3. For bill 42 the third taka gives
                        ' 000000000000042.003; past 999 takas the suffix grows to four digits.
                        cmdSaveTakas.Parameters.AddWithValue("ptakarow", CStr(Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(takano, Replace(Space(3), " ", "0"))))
                        cmdSaveTakas.Parameters.AddWithValue("puid", CStr(Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(takano, Replace(Space(3), " ", "0"))))
                        cmdSaveTakas.Parameters.AddWithValue("ptrtype", "GDIS")
                        cmdSaveTakas.Parameters.AddWithValue("pbillid", pbillid)
                        cmdSaveTakas.Parameters.AddWithValue("plotno", r("lotno"))
                        ' The table's dpcs and dqty go to the d parameters, the p parameters are
                        ' 0, and pcs and qty fill both the s parameters and the plain ones; the
                        ' grid branch below swaps the p and s roles.
                        cmdSaveTakas.Parameters.AddWithValue("pdpcs", r("dpcs"))
                        cmdSaveTakas.Parameters.AddWithValue("pdqty", r("dqty"))
                        cmdSaveTakas.Parameters.AddWithValue("pcpcs", r("CONPCS"))
                        cmdSaveTakas.Parameters.AddWithValue("pcqty", r("CONQTY"))
                        cmdSaveTakas.Parameters.AddWithValue("pppcs", 0)
                        cmdSaveTakas.Parameters.AddWithValue("ppqty", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pspcs", r("pcs"))
                        cmdSaveTakas.Parameters.AddWithValue("psqty", r("qty"))
                        cmdSaveTakas.Parameters.AddWithValue("ppcs", r("pcs"))
                        cmdSaveTakas.Parameters.AddWithValue("pqty", r("qty"))
                        cmdSaveTakas.Parameters.AddWithValue("pSHORT", r("SHORT"))
                        cmdSaveTakas.Parameters.AddWithValue("pSHRT_PER", r("SHRT_PER"))
                        cmdSaveTakas.Parameters.AddWithValue("pcontakarow", r("uid"))
                        cmdSaveTakas.Parameters.AddWithValue("ptaka", r("taka"))
                        cmdSaveTakas.Parameters.AddWithValue("pitemcode", r("itemcode"))
                        ' Rate and amount do not come from TAKA_TABLE. They are looked up in
                        ' flx_Entry by this row's taka number, and a taka missing from the grid
                        ' saves 0 for both.
                        cmdSaveTakas.Parameters.AddWithValue("prate", GetTakaRate(r("taka")))
                        cmdSaveTakas.Parameters.AddWithValue("pamount", GetTakaAmount(r("taka")))
                        cmdSaveTakas.Parameters.AddWithValue("ptp", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pWEIGHT", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pCHKMTRS", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pCHKKG", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pMTRSDIFF", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pKGDIFF", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pWASTE", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pubillid", r("PUR_BILL_ID"))
                        cmdSaveTakas.Parameters.AddWithValue("pTAKANO", 0)
                        cmdSaveTakas.Parameters.AddWithValue("pTP_DESC", "")
                        cmdSaveTakas.Parameters.AddWithValue("pPCHALN", "")
                        cmdSaveTakas.Parameters.AddWithValue("pBSRNO", 0)
                        cmdSaveTakas.ExecuteNonQuery()
                        ' Clearing after each execute lets the same command be reused, so the next
                        ' row binds its own parameter set instead of adding to this one.
                        cmdSaveTakas.Parameters.Clear()
                    Next
                Else
                    With flx_Entry
                        ' Row 0 is never read. Only rows whose item code is numeric and above zero
                        ' are saved, so blank or partly filled rows are skipped and do not advance
                        ' takano.
                        For mrow As Integer = 1 To .Rows.Count - 1 Step 1
                            If Val(.GetDataDisplay(mrow, "ITEMCODE")) > 0 Then
                                takano += 1

                                cmdSaveTakas.Parameters.AddWithValue("ptrnasid", Services.GetMaxNo("takas", "trnasid", "", conn))
                                cmdSaveTakas.Parameters.AddWithValue("ptakarow", CStr(Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(takano, Replace(Space(3), " ", "0"))))
                                cmdSaveTakas.Parameters.AddWithValue("puid", CStr(Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(takano, Replace(Space(3), " ", "0"))))
                                cmdSaveTakas.Parameters.AddWithValue("ptrtype", "GINW")
                                cmdSaveTakas.Parameters.AddWithValue("pbillid", pbillid)
                                cmdSaveTakas.Parameters.AddWithValue("plotno", .GetDataDisplay(mrow, "lotno"))
                                ' Grid cells pass through Val, so blank or non-numeric cells
                                ' become 0. The grid's pcs and qty fill the d, p and plain
                                ' parameters, while the s parameters are 0.
                                cmdSaveTakas.Parameters.AddWithValue("pdpcs", Val(.GetDataDisplay(mrow, "pcs")))
                                cmdSaveTakas.Parameters.AddWithValue("pdqty", Val(.GetDataDisplay(mrow, "qty")))
                                cmdSaveTakas.Parameters.AddWithValue("pcpcs", Val(.GetDataDisplay(mrow, "CONPCS")))
                                cmdSaveTakas.Parameters.AddWithValue("pcqty", Val(.GetDataDisplay(mrow, "CONQTY")))
                                cmdSaveTakas.Parameters.AddWithValue("pppcs", Val(.GetDataDisplay(mrow, "pcs")))
                                cmdSaveTakas.Parameters.AddWithValue("ppqty", Val(.GetDataDisplay(mrow, "qty")))
                                cmdSaveTakas.Parameters.AddWithValue("pspcs", 0)
                                cmdSaveTakas.Parameters.AddWithValue("psqty", 0)
                                cmdSaveTakas.Parameters.AddWithValue("ppcs", Val(.GetDataDisplay(mrow, "pcs")))
                                cmdSaveTakas.Parameters.AddWithValue("pqty", Val(.GetDataDisplay(mrow, "qty")))
                                cmdSaveTakas.Parameters.AddWithValue("pSHORT", Val(.GetDataDisplay(mrow, "SHORT")))
                                cmdSaveTakas.Parameters.AddWithValue("pSHRT_PER", Val(.GetDataDisplay(mrow, "SHRT_PER")))
                                cmdSaveTakas.Parameters.AddWithValue("pcontakarow", .GetDataDisplay(mrow, "uid"))
                                cmdSaveTakas.Parameters.AddWithValue("ptaka", .GetDataDisplay(mrow, "TAKA"))
                                cmdSaveTakas.Parameters.AddWithValue("pitemcode", .GetDataDisplay(mrow, "ITEMCODE"))
                                ' Rate and amount are read straight from this row's cells, not
                                ' through GetTakaRate and GetTakaAmount.
                                cmdSaveTakas.Parameters.AddWithValue("prate", Val(.GetDataDisplay(mrow, "rate")))
                                cmdSaveTakas.Parameters.AddWithValue("pamount", Val(.GetDataDisplay(mrow, "Amount")))
                                cmdSaveTakas.Parameters.AddWithValue("ptp", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pWEIGHT", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pCHKMTRS", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pCHKKG", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pMTRSDIFF", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pKGDIFF", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pWASTE", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pubillid", Val(.GetDataDisplay(mrow, "PUR_BILL_ID")))
                                cmdSaveTakas.Parameters.AddWithValue("pTAKANO", 0)
                                cmdSaveTakas.Parameters.AddWithValue("pTP_DESC", "")
                                cmdSaveTakas.Parameters.AddWithValue("pPCHALN", "")
                                cmdSaveTakas.Parameters.AddWithValue("pBSRNO", 0)
                                cmdSaveTakas.ExecuteNonQuery()
                                cmdSaveTakas.Parameters.Clear()
                            End If
                        Next mrow
                    End With
                End If

            End Using
            ' The commit runs only after every taka was inserted. On an error any partial inserts
            ' are rolled back; the removal above has already been committed by RemoveItemsFromBill.
            Services.ExecuteQuery("commit;", True, conn)
        Catch ex As Exception
            ' The error is reported through Exceptions and not rethrown. The rollback then
            ' discards every taka inserted in this call.
            Exceptions(ex.Message, "SaveTakas")
            Services.ExecuteQuery("rollback;", True, conn)
        Finally
            ' Runs after success and failure alike, so the progress text and wait cursor are
            ' always reset when the call ends.
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Finds the grid row, searching from row 1 in the TAKA column, whose text matches pTakarow,
    ''' and returns its rate through Val. A negative row from FindRow means no match and leaves the
    ''' result at 0; a reported error also gives 0.
    ''' </summary>
    Private Function GetTakaRate(ByVal pTakarow As Integer) As Double
        GetTakaRate = 0
        Try
            Dim mRow As Integer = flx_Entry.FindRow(pTakarow.ToString, 1, flx_Entry.Cols("TAKA").Index, False, True, False)
            If Not mRow < 0 Then
                GetTakaRate = Val(flx_Entry.GetDataDisplay(mRow, "rate"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaRate")
        End Try
    End Function

    ''' <summary>
    ''' Performs the same TAKA column lookup as GetTakaRate but returns the row's Amount cell, with
    ''' 0 when no row matches or the lookup fails.
    ''' </summary>
    Private Function GetTakaAmount(ByVal pTakarow As Integer) As Double
        GetTakaAmount = 0
        Try
            Dim mRow As Integer = flx_Entry.FindRow(pTakarow.ToString, 1, flx_Entry.Cols("TAKA").Index, False, True, False)
            If Not mRow < 0 Then
                GetTakaAmount = Val(flx_Entry.GetDataDisplay(mRow, "Amount"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaAmount")
        End Try
    End Function

#End Region

#Region "GET NUMERALS IN BILL NO"


    ''' <summary>
    ''' Builds an integer from the digits in the bill number text and drops every other character.
    ''' Digits are appended to a leading "0", so a bill with no digits returns 0, and INV-12A3 gives
    ''' "0123", which parses to 123.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim numerals As String = "0"
        Dim x
        Try
            Dim pBillNo As String = txt_Bill.Text.Trim

            For i As Integer = 1 To pBillNo.Length
                x = Mid(pBillNo, i, 1)
                If IsNumeric(x) Then numerals += CStr(x)
            Next

        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            x = Nothing
        End Try


        ' The parse sits outside the Try, so a run of digits too long for Integer makes it throw
        ' to the caller.
        Return Integer.Parse(numerals.ToString)
    End Function

#End Region

#Region "Checks if any frieght amount"


    ''' <summary>
    ''' Returns the value in row 0 of the flx_ETotals column named amount, matched
    ''' case-insensitively and rounded through a two-decimal format, so 1234.567 comes back as
    ''' 1234.57. A grid with no such column returns 0.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        GetGrossAmt = 0

        For i = 0 To flx_ETotals.Cols.Count - 1
            If flx_ETotals.Cols(i).Name.ToUpper = "amount".ToUpper Then
                GetGrossAmt = Format(Val(flx_ETotals(0, i)), "#0.00")
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Writes one Insert_BillTransaction call per flx_Entry row whose ItemCode is above zero. Each
    ''' call binds every grid column as p plus its name, then the btrans columns the grid lacks,
    ''' taken from SchemaDataTable. Returns True once the loop finishes, and False after any error,
    ''' which is reported and not thrown.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer) As Boolean


        SaveBillTransactions = False

        Dim ctr As Integer = 0
        Dim arrColumns() As String
        Dim str As String = ""
        ' RowCollection is SchemaDataTable's own Rows collection, so the pruning below removes
        ' rows from the form's schema table itself, and that change remains after this call
        ' returns.
        Dim RowCollection As DataRowCollection = Me.SchemaDataTable.Rows

        Dim strColumnName, strDataType As String
        Dim strUniqueID As String = ""
        Dim ColumnList As New ArrayList
        Dim schemaPruned As Boolean = False

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Clears this bill's existing quality item rows for the current company before the
            ' inserts.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, _CompanyID, conn, 0)
            With Me.flx_Entry


                Dim cmdBillTransaction As MySqlCommand
                cmdBillTransaction = New MySqlCommand("Insert_BillTransaction", conn)
                Try
                    cmdBillTransaction.CommandTimeout = conn.ConnectionTimeout
                    cmdBillTransaction.CommandType = System.Data.CommandType.StoredProcedure

                    For mRow = 1 To .Rows.Count - 1
                        If Val(.Item(mRow, "ItemCode")) > 0 Then

                            For mCol = 0 To .Cols.Count - 1

                                ' Parameter names come from the upper-cased grid column name, so
                                ' the procedure needs a parameter named p plus each grid column.
                                strColumnName = .Cols(mCol).Name.Trim.ToUpper
                                ' An empty cell gets a default chosen from the btrans column type
                                ' that GetSchemaInfo returns. The second ;-separated field is
                                ' read, and its first three letters pick 0 for types starting int,
                                ' dou or tin, an empty string for var or cha, and a fixed default
                                ' date for dat. Any other type binds nothing for that column.
                                If IsDBNull(.Item(mRow, strColumnName)) Or IsNothing(.Item(mRow, strColumnName)) Then

                                    '**** added on 28th Dec 2016 to avoid NULL values in column which can not have a NULL
                                    arrColumns = Services.GetSchemaInfo("btrans", strColumnName, conn).Split(";")

                                    Select Case Mid(arrColumns(1), 1, 3).ToUpper
                                        Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                            cmdBillTransaction.Parameters.AddWithValue("p" & strColumnName, 0)

                                        Case "var".ToUpper, "cha".ToUpper
                                            cmdBillTransaction.Parameters.AddWithValue("p" & strColumnName, "")
                                        Case "dat".ToUpper
                                            cmdBillTransaction.Parameters.AddWithValue("p" & strColumnName, Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End Select

                                Else
                                    ' Desc1 is cut to 30 characters and Desc2 to 90 before
                                    ' binding; other cells bind as they are.
                                    If strColumnName.ToUpper = "Desc1".ToUpper Then
                                        cmdBillTransaction.Parameters.AddWithValue("p" & strColumnName, Mid(.Item(mRow, strColumnName), 1, 30))
                                    ElseIf strColumnName.ToUpper = "Desc2".ToUpper Then
                                        cmdBillTransaction.Parameters.AddWithValue("p" & strColumnName, Mid(.Item(mRow, strColumnName), 1, 90))
                                    Else
                                        cmdBillTransaction.Parameters.AddWithValue("p" & strColumnName, .Item(mRow, strColumnName))
                                    End If

                                End If
                            Next

                            ' Only on the first saved grid row, every column the grid already supplies
                            ' is dropped from the schema list. What remains are the btrans columns
                            ' the grid lacks, which the loop below fills with bill-level values or
                            ' type defaults.
                            If Not schemaPruned Then
                                ' Names are matched with the leading p stripped. The While loop
                                ' advances ctr only when it keeps a row, because each removal
                                ' shifts the next row into the same index.
                                schemaPruned = True
                                For cnt = 0 To cmdBillTransaction.Parameters.Count - 1
                                    strDataType = Mid(cmdBillTransaction.Parameters(cnt).ParameterName, 2, cmdBillTransaction.Parameters(cnt).ParameterName.Length).Trim.ToUpper
                                    ctr = 0
                                    While ctr <= RowCollection.Count - 1
                                        If RowCollection.Item(ctr).Item("ColName").ToString.Trim.ToUpper = strDataType Then
                                            Dim rowReadOnly1 As DataRow = RowCollection.Item(ctr)
                                            RowCollection.Remove(rowReadOnly1)
                                        Else
                                            ctr = ctr + 1
                                        End If
                                    End While
                                Next
                            End If

                            ' Columns still listed after pruning are filled here. Known bill-level
                            ' columns take values from the form, and any other column takes the
                            ' same type default used for empty cells, read from the schema row's
                            ' DataType.
                            For ctr = 0 To RowCollection.Count - 1
                                strUniqueID = RowCollection.Item(ctr).Item("ColName").ToString.Trim.ToUpper

                                Select Case strUniqueID
                                    Case "TrnasID".ToUpper
                                        ' TrnasID is the bill id padded to 12 digits, a dot, then
                                        ' the grid row index padded to 3, so bill 57 row 4 gives
                                        ' 000000000057.004. The suffix is mRow, not a count of
                                        ' saved rows, so skipped rows leave gaps.
                                        str = (Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) & "." & Format(mRow, Replace(Space(3), " ", "0")))
                                        cmdBillTransaction.Parameters.AddWithValue("p" & "TrnasID", str)

                                    Case "BillTransID".ToUpper
                                        cmdBillTransaction.Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID)

                                    Case "CompanyID".ToUpper
                                        cmdBillTransaction.Parameters.AddWithValue("p" & "CompanyID", _CompanyID)

                                    Case "MENU_TYPE".ToUpper
                                        cmdBillTransaction.Parameters.AddWithValue("p" & "MENU_TYPE", _mnuType)

                                    Case "SQty".ToUpper
                                        ' SQty and SPcs copy the row's Qty and pcs display values
                                        ' through Val.
                                        cmdBillTransaction.Parameters.AddWithValue("p" & "SQty", Val(flx_Entry.GetDataDisplay(mRow, "Qty")))

                                    Case "SPcs".ToUpper
                                        cmdBillTransaction.Parameters.AddWithValue("p" & "SPcs", Val(flx_Entry.GetDataDisplay(mRow, "pcs")))

                                    Case "billDt".ToUpper
                                        ' billDt is parsed from the masked date box with
                                        ' Date.Parse's default culture rules. Text that does not
                                        ' parse throws, and the whole method then returns False.
                                        cmdBillTransaction.Parameters.AddWithValue("p" & "billDt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))

                                    Case Else

                                        '****************************** added on 28th Dec 2016 **************************
                                        Select Case Mid(RowCollection.Item(ctr).Item("DataType"), 1, 3).ToString.ToUpper
                                            Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                                cmdBillTransaction.Parameters.AddWithValue("p" & RowCollection.Item(ctr).Item("ColName"), 0)
                                            Case "var".ToUpper, "cha".ToUpper
                                                cmdBillTransaction.Parameters.AddWithValue("p" & RowCollection.Item(ctr).Item("ColName"), "")
                                            Case "dat".ToUpper
                                                cmdBillTransaction.Parameters.AddWithValue("p" & RowCollection.Item(ctr).Item("ColName"), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                        End Select
                                        '**********************************************************************************
                                End Select

                            Next
                            cmdBillTransaction.ExecuteNonQuery()
                            ' Clearing lets the next grid row bind a fresh parameter set on the
                            ' same command.
                            cmdBillTransaction.Parameters.Clear()
                        End If
                    Next

                Finally
                    ' The command is disposed even when a row fails, and the exception still
                    ' reaches the outer Catch.
                    If Not cmdBillTransaction Is Nothing Then cmdBillTransaction.Dispose()
                End Try
                SaveBillTransactions = True
            End With
        Catch ex As Exception
            SaveBillTransactions = False

            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            RowCollection = Nothing
            arrColumns = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Reports whether takatransid appears in flx_Entry.Tag, which must hold a dash-separated list
    ''' of numbers; with Tag 12-15-20, an id of 15 returns True. Each piece goes through CDbl, so an
    ''' empty or non-numeric piece, or a Tag of Nothing, throws to the caller, because nothing here
    ''' catches it.
    ''' </summary>
    Private Function SearchExistedTaka(ByVal takatransid As Int32) As Boolean
        If IsNothing(takatransid) Then Exit Function

        SearchExistedTaka = False

        Dim arrTakaIds() As String
        arrTakaIds = flx_Entry.Tag.ToString.Split("-")

        For i As Int32 = 0 To arrTakaIds.Length - 1
            If CDbl(arrTakaIds(i)) = takatransid Then
                SearchExistedTaka = True
                Exit For
            End If
        Next

        arrTakaIds = Nothing

    End Function

    ''' <summary>
    ''' Searches ptakaidAryLst in order for takaid and returns True at the first equal element; an
    ''' empty list or no match returns False. Elements are compared through late-bound equality.
    ''' </summary>
    Private Function SearchUpdatedTaka(ByVal ptakaidAryLst As ArrayList, ByVal takaid As Int32) As Boolean
        SearchUpdatedTaka = False

        For i As Int32 = 0 To ptakaidAryLst.Count - 1
            If ptakaidAryLst(i) = takaid Then
                SearchUpdatedTaka = True
                Exit For
            End If
        Next

    End Function


    ''' <summary>
    ''' Returns the raw cell of flx_Entry row mRow in the column whose name matches mColName
    ''' case-insensitively, converted through Val; a missing column or a non-numeric cell gives 0.
    ''' It reads Item, not the display text the totals below use.
    ''' </summary>
    Private Function GetColumnValue(ByVal mRow As Integer, ByVal mColName As String) As Double
        GetColumnValue = 0
        With flx_Entry
            For i = 0 To .Cols.Count - 1
                If .Cols(i).Name.ToUpper = mColName.ToUpper Then
                    GetColumnValue = Val(.Item(mRow, i))
                    Exit For
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Sums the pcs display values of every grid row whose ITEMCODE is above zero, the same rows
    ''' the grid branch of SaveTakas saves. Returns 0 when FindColumn reports no pcs column or when
    ''' an error is reported.
    ''' </summary>
    Private Function GetTotalPcs() As Double
        GetTotalPcs = 0
        Try
            If FindColumn("pcs") < 0 Then Exit Function

            With flx_Entry
                For mRow As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(mRow, "ITEMCODE")) > 0 Then
                        GetTotalPcs = GetTotalPcs + Val(.GetDataDisplay(mRow, "pcs"))
                    End If
                Next mRow
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalPcs")
        End Try

    End Function

    ''' <summary>
    ''' Works like GetTotalPcs over the qty column, with the same row filter and the same 0 results.
    ''' </summary>
    Private Function GetTotalQty() As Double
        GetTotalQty = 0
        Try
            If FindColumn("qty") < 0 Then Exit Function

            With flx_Entry
                For mRow As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(mRow, "ITEMCODE")) > 0 Then
                        GetTotalQty = GetTotalQty + Val(.GetDataDisplay(mRow, "qty"))
                    End If
                Next mRow
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalQty")
        End Try

    End Function

End Class
