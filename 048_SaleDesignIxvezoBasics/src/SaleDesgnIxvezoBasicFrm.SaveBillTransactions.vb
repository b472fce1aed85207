' Saves a bill's item rows, its add/less charge rows and its GARRETRA posting from the form's
' grids into the database over the shared connection conn. SaveBillTransactions reads flx_Entry,
' SaveBillAddLessTransactions reads flx_AddLess, and SaveGARRETRABillTransactions reads header
' text boxes, flx_Misc_Defalt and the grid totals. Each save first deletes the bill's existing
' entries through Services and then inserts fresh ones, so saving again replaces data instead of
' adding to it. SaveBillTransactions also removes rows from the form's SchemaDataTable in place.
' Every save shows the wait cursor, reports any exception through Exceptions with its own name,
' and returns False on failure.
Imports RaldaDor
Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

#Region "variable declaration"

#End Region

#Region "Bill Data Save"
    ''' <summary>
    ''' Inserts one btrans row per grid row with an item code, calling the Insert_BillTransaction
    ''' stored procedure. Each row's parameters come from two sources: the grid's columns, and then
    ''' the schema columns the grid lacks, which are filled from bill context or type defaults.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        ' The result stays True even when no grid row qualifies; it turns False only through the
        ' Catch.
        SaveBillTransactions = True
        Dim i As Integer = 0
        Dim SchemaRows As DataRowCollection = SchemaDataTable.Rows
        Dim schemaInfo As String()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Clears this bill's existing quality item rows first, so the inserts below replace
            ' them.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, _CompanyID, conn, 0)

            '***********save bill transaction code*****************

            Dim CmdTrans As String, ColName As String
            Using CmdTransInsert As New MySql.Data.MySqlClient.MySqlCommand("Insert_BillTransaction", conn)
                CmdTransInsert.CommandType = CommandType.StoredProcedure
                With CmdTransInsert
                    Dim i_FgRows As Integer
                    Dim bSchemaPruned As Boolean = False
                    ' Row 0 is skipped; data rows start at index 1.
                    For i_FgRows = 1 To flx_Entry.Rows.Count - 1
                        ' Val gives 0 for blank or non-numeric codes, so such rows are not saved.
                        If (Val(flx_Entry.Item(i_FgRows, "ItemCode")) > 0) Then
                            For ColCount As Integer = 0 To flx_Entry.Cols.Count - 1
                                ' The upper-cased column name is both the grid lookup key and the
                                ' parameter name after the "p" prefix, so grid column names must
                                ' match the procedure's parameter names.
                                CmdTrans = flx_Entry.Cols(ColCount).Name.Trim.ToUpper
                                If IsDBNull(flx_Entry.Item(i_FgRows, CmdTrans)) Or IsNothing(flx_Entry.Item(i_FgRows, CmdTrans)) Then
                                    ' For an empty cell, the column's schema info is fetched and
                                    ' split on semicolons. The first three letters of part 1 pick
                                    ' a default: 0 for INT, DOU or TIN, an empty string for VAR or
                                    ' CHA, or a fixed date formatted yyyy/MM/dd for DAT. Any other
                                    ' prefix adds no parameter.
                                    schemaInfo = Services.GetSchemaInfo("btrans", CmdTrans, conn).Split(Chr(59))
                                    ColName = Mid(schemaInfo(1), 1, 3).ToUpper()
                                    If ColName = "int".ToUpper Or ColName = "dou".ToUpper Or ColName = "tin".ToUpper Then
                                        .Parameters.AddWithValue("p" & CmdTrans, 0)
                                    ElseIf ColName = "var".ToUpper Or ColName = "cha".ToUpper Then
                                        .Parameters.AddWithValue("p" & CmdTrans, "")
                                    ElseIf ColName = "dat".ToUpper Then
                                        .Parameters.AddWithValue("p" & CmdTrans, Format(New Date(1979, 5, 26), "yyyy/MM/dd"))
                                    End If
                                Else
                                    ' Desc1 is cut to its first 30 characters and Desc2 to its
                                    ' first 90; every other cell goes in unchanged.
                                    If CmdTrans.ToUpper = "Desc1".ToUpper Then
                                        .Parameters.AddWithValue("p" & CmdTrans, Mid(CType(flx_Entry.Item(i_FgRows, CmdTrans), String), 1, 30))
                                    ElseIf CmdTrans.ToUpper = "Desc2".ToUpper Then
                                        .Parameters.AddWithValue("p" & CmdTrans, Mid(CType(flx_Entry.Item(i_FgRows, CmdTrans), String), 1, 90))
                                    Else
                                        .Parameters.AddWithValue("p" & CmdTrans, flx_Entry.Item(i_FgRows, CmdTrans))
                                    End If
                                End If
                            Next
                            ' This runs only on the first saved grid row. It drops from the schema list
                            ' every column already added from the grid, so the loop below adds
                            ' only the missing columns and no parameter name is added twice.
                            If Not bSchemaPruned Then
                                bSchemaPruned = True
                                ' Each parameter name loses its first character, the "p" prefix,
                                ' before it is compared with schema column names.
                                For Il As Integer = 0 To .Parameters.Count - 1
                                    ColName = Mid(.Parameters(Il).ParameterName, 2, .Parameters(Il).ParameterName.Length).Trim.ToUpper
                                    i = 0
                                    ' The index only advances when nothing is removed, because
                                    ' removing a row shifts the next one down into position i.
                                    ' This also drops duplicate schema entries with the same name.
                                    While SchemaRows.Count - 1 >= i
                                        If SchemaRows(i).Item("ColName").ToString.Trim.ToUpper = ColName Then
                                            SchemaRows.Remove(SchemaRows(i))
                                        Else
                                            i += 1
                                        End If
                                    End While
                                Next
                            End If
                            ' After pruning, SchemaRows holds only the columns the grid lacks, and
                            ' the same set is filled for every saved row.
                            For Il As Integer = 0 To SchemaRows.Count - 1
                                Select Case SchemaRows(Il).Item("ColName").ToString.Trim.ToUpper
                                    Case "TrnasID".ToUpper
                                        ' The next TrnasID is queried again for every row, after
                                        ' the previous row's insert has run.
                                        .Parameters.AddWithValue("p" & "TrnasID", Services.GetMaxNo("btrans", "TrnasID", "", conn))
                                    Case "BillTransID".ToUpper
                                        .Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID)
                                    Case "CompanyID".ToUpper
                                        .Parameters.AddWithValue("p" & "CompanyID", _CompanyID)
                                    Case "MENU_TYPE".ToUpper
                                        .Parameters.AddWithValue("p" & "MENU_TYPE", _mnuType)
                                    Case "SQty".ToUpper
                                        ' SQty is taken from the grid's displayed Qty text, parsed
                                        ' with Val.
                                        .Parameters.AddWithValue("p" & "SQty", Val(flx_Entry.GetDataDisplay(i_FgRows, "Qty")))
                                    Case "SPcs".ToUpper
                                        ' FindColumn returns -1 when the grid has no pcs column;
                                        ' SPcs is then 0.
                                        If Not FindColumn("pcs") < 0 Then
                                            .Parameters.AddWithValue("p" & "SPcs", Val(flx_Entry.GetDataDisplay(i_FgRows, "pcs")))
                                        Else
                                            .Parameters.AddWithValue("p" & "SPcs", 0)
                                        End If
                                    Case "billDt".ToUpper
                                        ' The date text box must parse as a date. Otherwise
                                        ' Date.Parse throws and the whole save returns False.
                                        .Parameters.AddWithValue("p" & "billDt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                                    Case Else
                                        ' Unlisted schema columns get the same type-prefix
                                        ' defaults as empty grid cells, reading the type from the
                                        ' schema row's DataType field.
                                        ColName = Mid(CType(SchemaRows(Il).Item("DataType"), String), 1, 3).ToString.ToUpper
                                        If ColName = "int".ToUpper Or ColName = "dou".ToUpper Or ColName = "tin".ToUpper Then
                                            .Parameters.AddWithValue("p" & SchemaRows(Il).Item("ColName"), 0)
                                        ElseIf ColName = "var".ToUpper Or ColName = "cha".ToUpper Then
                                            .Parameters.AddWithValue("p" & SchemaRows(Il).Item("ColName"), "")
                                        ElseIf ColName = "dat".ToUpper Then
                                            .Parameters.AddWithValue("p" & SchemaRows(Il).Item("ColName"), Format(New Date(1979, 5, 26), "yyyy/MM/dd"))
                                        End If
                                End Select
                            Next
                            CmdTransInsert.ExecuteNonQuery()
                            SaveBillTransactions = True
                            ' Parameters are cleared after each insert so the next row starts with
                            ' an empty parameter set.
                            CmdTransInsert.Parameters.Clear()
                        End If
                    Next
                End With
            End Using
        Catch ex As Exception
            SaveBillTransactions = False
            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            ' These assignments release only the local references. The rows removed from
            ' SchemaDataTable stay removed.
            SchemaRows = Nothing
            schemaInfo = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Replaces the bill's add/less charges: deletes the existing entries, then inserts each
    ''' flx_AddLess row with a positive TransID through Insert_bill_add_less_trans.
    ''' </summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        SaveBillAddLessTransactions = True
        Try
            Me.Cursor = Cursors.WaitCursor

            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _CompanyID, conn, 0)

            '***************bill add less code***********
            Using CmdTransInsert As New MySql.Data.MySqlClient.MySqlCommand("Insert_bill_add_less_trans", conn)
                CmdTransInsert.CommandType = CommandType.StoredProcedure
                With CmdTransInsert

                    Dim i_FgRows As Integer

                    For i_FgRows = 1 To flx_AddLess.Rows.Count - 1
                        ' Rows without a positive TransID are treated as empty and skipped.
                        If Val(flx_AddLess(i_FgRows, flxALCols.TransID)) > 0 Then
                            ' A new TrnasID is fetched for every row, after the previous insert
                            ' has run.
                            .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                            .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                            .Parameters.AddWithValue("pSrNo", flx_AddLess.Item(i_FgRows, flxALCols.SrNo))
                            ' Description is cut to its first 35 characters.
                            .Parameters.AddWithValue("pDescription", Mid(CType(flx_AddLess.Item(i_FgRows, flxALCols.Description), String), 1, 35))
                            .Parameters.AddWithValue("pRateAmount", flx_AddLess.Item(i_FgRows, flxALCols.RateAmount))
                            .Parameters.AddWithValue("pOnAmount", flx_AddLess.Item(i_FgRows, flxALCols.OnAmount))
                            .Parameters.AddWithValue("pAmount", flx_AddLess.Item(i_FgRows, flxALCols.ALAmount))
                            ' Remarks become an empty string when the cell is DBNull; otherwise
                            ' they are cut to their first 30 characters.
                            .Parameters.AddWithValue("pRemark", If(IsDBNull(flx_AddLess.Item(i_FgRows, flxALCols.Remarks)), "", Mid(CType(flx_AddLess.Item(i_FgRows, flxALCols.Remarks), String), 1, 30)))
                            .Parameters.AddWithValue("pOutPutAmount", flx_AddLess.Item(i_FgRows, flxALCols.OutPut))
                            .Parameters.AddWithValue("pALTransID", flx_AddLess.Item(i_FgRows, flxALCols.TransID))
                            .Parameters.AddWithValue("pACTransID", flx_AddLess.Item(i_FgRows, flxALCols.ACTransID))
                            .Parameters.AddWithValue("pExpression", flx_AddLess.Item(i_FgRows, flxALCols.Expression))
                            .Parameters.AddWithValue("pBehavior", flx_AddLess.Item(i_FgRows, flxALCols.Behavior))
                            .Parameters.AddWithValue("pCalWithBill", flx_AddLess.Item(i_FgRows, flxALCols.CalWithBill))
                            .Parameters.AddWithValue("pSourceValue", flx_AddLess.Item(i_FgRows, flxALCols.SourceVal))
                            .Parameters.AddWithValue("pALOutPut", flx_AddLess.Item(i_FgRows, flxALCols.Kind))
                            .Parameters.AddWithValue("pCompanyID", _CompanyID)
                            ' The PostInAC check state is sent as text: "1" for checked, "0" for
                            ' unchecked, and "-1" for any other state, such as no checkbox.
                            Select Case flx_AddLess.GetCellCheck(i_FgRows, flxALCols.PostInAC)
                                Case Is = C1.Win.C1FlexGrid.CheckEnum.Checked
                                    .Parameters.AddWithValue("pPostInAccount", "1")
                                Case Is = C1.Win.C1FlexGrid.CheckEnum.Unchecked
                                    .Parameters.AddWithValue("pPostInAccount", "0")
                                Case Else
                                    .Parameters.AddWithValue("pPostInAccount", "-1")
                            End Select
                            ' Each row is tagged as a BILL entry with a recpay_id of 0.
                            .Parameters.AddWithValue("pTTYPE", "BILL")
                            .Parameters.AddWithValue("precpay_id", 0)
                            CmdTransInsert.ExecuteNonQuery()
                            SaveBillAddLessTransactions = True
                            CmdTransInsert.Parameters.Clear()
                        End If
                    Next

                End With
            End Using
        Catch ex As Exception
            SaveBillAddLessTransactions = False
            Exceptions(ex.Message, "SaveBillAddLessTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Reposts the bill to GARRETRA: reads remarks and the clearing data, removes the old entry,
    ''' then saves a new one. The amount is either ACTUAL_NET_AMOUNT or that amount adjusted for
    ''' item-wise VAT.
    ''' </summary>
    Private Function SaveGARRETRABillTransactions(ByVal mBillMasterID As Integer) As Boolean

        ' Unlike the other save functions, this one starts as False and becomes True only through
        ' SaveGARRETRATransaction's result.
        SaveGARRETRABillTransactions = False
        Dim mGARRETRARemarks As String
        Dim MAllAmounts As String()
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The remarks come from cell (5, 1) of flx_Misc_Defalt. A DBNull, Nothing or blank
            ' value becomes an empty string; any other value is cut to its first 30 characters.
            If IsDBNull(flx_Misc_Defalt.Item(5, 1)) OrElse IsNothing(flx_Misc_Defalt.Item(5, 1)) OrElse flx_Misc_Defalt.Item(5, 1).ToString.Trim.Length = 0 Then
                mGARRETRARemarks = ""
            Else
                mGARRETRARemarks = Mid(flx_Misc_Defalt.Item(5, 1).ToString, 1, 30)
            End If
            ' The clearing data is read before RemoveFromGARRETRA deletes the existing entry, so it can
            ' be passed back when the bill is posted again. The semicolon-separated result needs
            ' at least three parts, and part 0 must parse as a date. Otherwise the save fails
            ' through the Catch.
            MAllAmounts = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(Chr(59))
            ' Deletes the existing sale-bill entry for this bill, menu type and company before the
            ' new posting is saved.
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleBill, mBillMasterID, _mnuType, _CompanyID, 0, 0, conn)

            ' The two branches make the same call except for the amount argument.
            If Not ITEMWISE_VAT_POSTING Then
                ' Parts 2 and 1 of the clearing data are passed back unchanged, and part 0 is
                ' parsed as a date. The grid totals are passed with pcs converted by CInt, which
                ' rounds halves to even (2.5 gives 2). NET_AMOUNT is passed only when
                ' SINGLE_ACCOUNT_POSTING is set; otherwise 0 is passed.
                SaveGARRETRABillTransactions = Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text,
                                                         CInt(txt_Account.Tag), _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text),
                                                         ACTUAL_NET_AMOUNT, CInt(Val(flx_Misc_Defalt(3, 1))), "", Date.Parse("26/05/1979"),
                                                         CInt(GetTotalPcs), GetTotalQty, 0, mGARRETRARemarks,
                                                         MAllAmounts(2), _UserID, MAllAmounts(1),
                                                         Date.Parse(MAllAmounts(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear,
                                                         True, conn, 0, False, 0, False, IIf(SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0), "", "BILL",
                                                         "", "", "0", Date.MinValue, False, 0)
            Else
                Dim vATAMOUNT As Double = 0
                Dim amount As Double = ACTUAL_NET_AMOUNT
                Dim mDrow As DataRow
                For Each mDrow In ITEMWISE_VAT_TABLE.Rows
                    ' Each row with CAL_BILL_AMT "1" adjusts amount by its VAT. If no row
                    ' matches, amount stays ACTUAL_NET_AMOUNT.
                    ' For example, with ACTUAL_NET_AMOUNT 1180 and VATAMT 180 on an ADD row, 1000
                    ' is posted.
                    If mDrow("CAL_BILL_AMT").ToString = "1" Then

                        ' A row whose KIND is anything other than ADD raises amount by its VATAMT.
                        ' For example, 1000 with VATAMT 50 becomes 1050.
                        If mDrow("KIND").ToString.ToUpper = "ADD" Then
                            amount = amount - Val(mDrow("VATAMT"))
                        Else
                            amount = amount + Val(mDrow("VATAMT"))
                        End If
                    End If
                Next
                ' Identical to the call above except that the VAT-adjusted amount replaces
                ' ACTUAL_NET_AMOUNT.
                SaveGARRETRABillTransactions = Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text,
                                                               CInt(txt_Account.Tag), _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text),
                                                               amount, CInt(Val(flx_Misc_Defalt(3, 1))), "", Date.Parse("26/05/1979"),
                                                               CInt(GetTotalPcs), GetTotalQty, 0, mGARRETRARemarks,
                                                               MAllAmounts(2), _UserID, MAllAmounts(1),
                                                               Date.Parse(MAllAmounts(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear,
                                                               True, conn, 0, False, 0, False, IIf(SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0), "", "BILL",
                                                               "", "", "0", Date.MinValue, False, 0)


            End If

        Catch ex As Exception
            ' This also covers failures from Date.Parse, from CInt on the voucher number or
            ' account tag, and from a clearing-data result with fewer than three parts.
            SaveGARRETRABillTransactions = False
            Exceptions(ex.Message, "SaveGARRETRABillTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Sums the displayed pcs value over grid rows whose ITEMCODE parses above 0. Returns 0 when
    ''' the grid has no pcs column, or when an exception is reported.
    ''' </summary>
    Private Function GetTotalPcs() As Double
        GetTotalPcs = 0
        Try
            If Not FindColumn("pcs") < 0 Then
                With flx_Entry
                    For i As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, "ITEMCODE")) > 0 Then
                            GetTotalPcs += Val(.GetDataDisplay(i, "pcs"))
                        End If
                    Next
                End With
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalPcs")
        End Try
    End Function

    ''' <summary>
    ''' Sums the displayed qty value over rows with an ITEMCODE above 0, in the same way as
    ''' GetTotalPcs. Returns 0 when no qty column exists.
    ''' </summary>
    Private Function GetTotalQty() As Double
        GetTotalQty = 0
        Try
            If Not FindColumn("qty") < 0 Then
                With flx_Entry
                    For i As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, "ITEMCODE")) > 0 Then
                            GetTotalQty += Val(.GetDataDisplay(i, "qty"))
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalQty")
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first flx_Entry column whose name matches sColName ignoring case,
    ''' or -1 when none matches. Callers treat a negative result as the column being absent.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        FindColumn = -1
        Try
            'Find a column
            With flx_Entry
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
    End Function

#End Region

End Class
