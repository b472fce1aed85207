' Saves a sale-return bill's item rows and add/less rows, and posts its accounting entry, all over
' the form's MySQL connection conn. SaveBillTransactions writes each entry-grid row through the
' Insert_BillTransaction procedure. SaveBillAddLessTransactions writes the add/less grid inside
' one transaction. SaveGARRETRABillTransactions clears and re-posts the ledger entry for the bill.
' Each of these three first deletes the bill's existing rows of its kind and then inserts fresh
' ones, and each catches errors, reports them through Exceptions and returns False. GetTotalPcs
' and GetTotalQty sum the entry grid and supply the pcs and qty figures to the posting call.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports sysmanage.si_see
Imports GARRETRA.Users.Manager
Imports GARRETRA.Masters.Items
Imports GARRETRA.Printing
Imports GARRETRA.Printing.garretra_print
Imports sysmanage


Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "Variable"
#End Region


    ''' <summary>
    ''' Function responsible to save bills item details
    ''' </summary>
    ''' <param name="NewBillMasterTransID">BillTransID</param>
    ''' <param name="copycocd">CopyCoCD</param>
    ''' <param name="copymenutype">copyMenuType</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer, Optional ByVal copycocd As Integer = 0, Optional ByVal copymenutype As Integer = 0, Optional ByVal copypadtyid As Integer = 0) As Boolean
        ' Makes one stored-procedure call per saved grid row. Grid columns become parameters named
        ' p plus the upper-cased column name, and btrans schema columns the grid lacks are filled
        ' with fixed or type-based values. Returns False only when an exception is caught, so a
        ' grid with no savable rows still returns True.
        Dim isSuccess As Boolean = True
        Dim strSQL As String = ""
        Dim iOrdWise As Integer = 0
        Dim arrSchemaInfo() As String
        Dim strKey, strValue As String
        ' drColl is the Rows collection of the form-level SchemaDataTable itself, so removing from
        ' it below removes those rows from that table.
        Dim drColl As DataRowCollection = SchemaDataTable.Rows
        Dim strtransid As String = ""
        Dim bSaved As Boolean = False
        Dim bPruned As Boolean = False

        Try

            Me.Cursor = Cursors.WaitCursor
            ' strSQL names a stored procedure rather than SQL text; CommandType is set to match
            ' below.
            strSQL = "Insert_BillTransaction"

            'Remove bill item details
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, 0, conn, 0)

            'if copy bill process is execute then don't check the table's structure of current company but fetch details from the copy comapny 
            'against the selected bill  
            If copycocd > 0 Then
                ' For a copy, the btrans schema is re-read from the connected database and
                ' replaces SchemaDataTable, so the pruning below starts from a full column list.
                SchemaDataTable = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn).Tables(0)
                drColl = SchemaDataTable.Rows

            End If

            Using cmd As New MySqlCommand(strSQL, conn)
                'Execute following code
                With cmd
                    .CommandType = CommandType.StoredProcedure
                    .CommandTimeout = conn.ConnectionTimeout()

                    'Start saving bill item details from here, here check the grid only
                    For iMainLoop As Integer = 1 To flx_Entry.Rows.Count - 1

                        'included this condition because the desc1 can be empty in some cases
                        If flx_Entry.GetDataDisplay(iMainLoop, "desc1").Trim.Length > 0 Then
                            'Make sure that ItemCode is not empty before save
                            If Val(flx_Entry.GetDataDisplay(iMainLoop, "ITEMCODE")) > 0 Then
                                ' A row with a description but no item code gets one through
                                ' AddItem. The row is written only when AddItem returns a positive
                                ' value; otherwise it is skipped without a message.
                                bSaved = True
                            Else
                                'Call AddItem method and check bsaved value
                                bSaved = (AddItem(iMainLoop) > 0)
                            End If

                            If bSaved = True Then
                                ' Every grid column becomes one parameter, so the parameter set
                                ' follows the grid layout rather than the table layout.
                                For iSubLoop As Integer = 0 To flx_Entry.Cols.Count - 1
                                    strKey = flx_Entry.Cols(iSubLoop).Name.Trim.ToUpper
                                    ' An empty cell takes a value from the btrans column's
                                    ' declared type, read from the second semicolon field of
                                    ' GetSchemaInfo. Int, double and tinyint get 0, varchar and
                                    ' char get an empty string, and date types get a fixed date.
                                    ' Any other type adds no parameter.
                                    If IsDBNull(flx_Entry.Item(iMainLoop, strKey)) Or IsNothing(flx_Entry.Item(iMainLoop, strKey)) Then
                                        'Use default value based on data type from schema
                                        arrSchemaInfo = Services.GetSchemaInfo("btrans", strKey, conn).Split(";")
                                        Select Case Mid(arrSchemaInfo(1), 1, 3).ToUpper
                                            Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                                .Parameters.AddWithValue("p" & strKey, 0)
                                            Case "var".ToUpper, "cha".ToUpper
                                                .Parameters.AddWithValue("p" & strKey, "")
                                            Case "dat".ToUpper
                                                .Parameters.AddWithValue("p" & strKey, Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))

                                        End Select

                                    Else
                                        ' Desc1 keeps at most its first 79 characters and Desc2 at
                                        ' most 90; Mid returns the whole string when it is
                                        ' shorter.
                                        If strKey.ToUpper = "Desc1".ToUpper Then
                                            .Parameters.AddWithValue("p" & strKey, Mid(flx_Entry.Item(iMainLoop, strKey), 1, 79))
                                        ElseIf strKey.ToUpper = "Desc2".ToUpper Then
                                            .Parameters.AddWithValue("p" & strKey, Mid(flx_Entry.Item(iMainLoop, strKey), 1, 90))
                                        Else

                                            ' A cell whose displayed text is exactly ten
                                            ' characters, as a dd/MM/yyyy value would be, is
                                            ' checked as a date. If the value parses, it is sent
                                            ' as yyyy/MM/dd text; otherwise the raw value is
                                            ' passed unchanged.
                                            If flx_Entry.GetDataDisplay(iMainLoop, strKey).Trim.Length = 10 Then
                                                If IsDate(flx_Entry.Item(iMainLoop, strKey)) Then
                                                    .Parameters.AddWithValue("p" & strKey, Date.Parse(flx_Entry.Item(iMainLoop, strKey)).ToString("yyyy/MM/dd"))
                                                Else
                                                    .Parameters.AddWithValue("p" & strKey, flx_Entry.Item(iMainLoop, strKey))
                                                End If

                                            Else
                                                .Parameters.AddWithValue("p" & strKey, flx_Entry.Item(iMainLoop, strKey))
                                            End If

                                        End If
                                    End If
                                Next

                                ' Runs once, on the first saved row only. It removes from drColl
                                ' every schema column the grid already supplied, so drColl keeps
                                ' just the btrans columns the grid lacks. Later rows reuse that
                                ' shorter list. The pruning runs on the first row that is saved,
                                ' whichever grid row it is.
                                If Not bPruned Then
                                    bPruned = True
                                    For i As Integer = 0 To .Parameters.Count - 1
                                        ' strValue drops the leading p from the parameter name
                                        ' (pQTY gives QTY), so it can be compared with the schema
                                        ' ColName. Both sides are trimmed and upper-cased.
                                        strValue = Mid(.Parameters(i).ParameterName, 2, .Parameters(i).ParameterName.Length).Trim.ToUpper

                                        iOrdWise = 0
                                        ' The index advances only when nothing is removed, because
                                        ' Remove shifts the following rows down into the current
                                        ' index.
                                        Do Until drColl.Count - 1 < iOrdWise
                                            If drColl(iOrdWise).Item("ColName").ToString.Trim.ToUpper = strValue Then
                                                Dim drParam As DataRow = drColl(iOrdWise)
                                                drColl.Remove(drParam)
                                            Else
                                                iOrdWise = iOrdWise + 1
                                            End If
                                        Loop
                                    Next
                                End If

                                ' Columns left after pruning are supplied here. A column matching
                                ' none of the named cases and none of the type prefixes adds no
                                ' parameter.
                                For iOrdWise = 0 To drColl.Count - 1
                                    Select Case drColl(iOrdWise).Item("ColName").ToString.Trim.ToUpper

                                        Case "TrnasID".ToUpper
                                            ' TrnasID joins the master ID padded to 12 digits and
                                            ' the grid row number padded to 3. For example, master
                                            ' 45 and row 3 give 000000000045.003; row numbers
                                            ' above 999 print with more than three digits.
                                            strtransid = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) & "." & Format(iMainLoop, Replace(Space(3), " ", "0"))
                                            .Parameters.AddWithValue("p" & "TrnasID", strtransid)

                                        Case "BillTransID".ToUpper
                                            .Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID)

                                        Case "CompanyID".ToUpper
                                            ' A copied bill is saved under the source company
                                            ' passed in copycocd; otherwise it uses the current
                                            ' company.
                                            .Parameters.AddWithValue("pCompanyID", IIf(copycocd = 0, _CompanyID, copycocd))

                                        Case "MENU_TYPE".ToUpper
                                            .Parameters.AddWithValue("p" & "MENU_TYPE", _mnuType)

                                        Case "PQty".ToUpper
                                            ' PQty and PPcs take the row's Qty and pcs display
                                            ' text as numbers. Val gives 0 for empty or
                                            ' non-numeric text, and PPcs is 0 when the grid has no
                                            ' pcs column.
                                            .Parameters.AddWithValue("p" & "PQty", Val(flx_Entry.GetDataDisplay(iMainLoop, "Qty")))
                                        Case "PPcs".ToUpper
                                            If FindColumn("pcs") >= 0 Then
                                                .Parameters.AddWithValue("p" & "PPcs", Val(flx_Entry.GetDataDisplay(iMainLoop, "pcs")))
                                            Else
                                                .Parameters.AddWithValue("p" & "PPcs", 0)
                                            End If
                                        Case "billDt".ToUpper
                                            ' The bill date is parsed from the masked date box
                                            ' with the current culture. An unparsable date throws,
                                            ' and the method returns False.
                                            .Parameters.AddWithValue("p" & "billDt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))

                                        Case Else
                                            ' Other missing columns get the same type-based values
                                            ' as empty grid cells, using the schema row's
                                            ' DataType.
                                            Select Case Mid(drColl(iOrdWise).Item("DataType"), 1, 3).ToString.ToUpper
                                                Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                                    .Parameters.AddWithValue("p" & drColl(iOrdWise).Item("ColName"), 0)
                                                Case "var".ToUpper, "cha".ToUpper
                                                    .Parameters.AddWithValue("p" & drColl(iOrdWise).Item("ColName"), "")
                                                Case "dat".ToUpper
                                                    .Parameters.AddWithValue("p" & drColl(iOrdWise).Item("ColName"), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))

                                            End Select

                                    End Select

                                Next

                                ' No transaction wraps these inserts, so rows already executed
                                ' stay saved if a later row throws. Parameters are cleared so the
                                ' next row starts with an empty list on the same command.
                                .ExecuteNonQuery()
                                .Parameters.Clear()
                                isSuccess = True
                            End If
                        End If

                    Next
                End With
            End Using


        Catch ex As Exception
            isSuccess = False
            ' Errors are reported through Exceptions and not rethrown; the caller sees only False.
            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            ' Only the local reference is cleared. SchemaDataTable keeps any rows removed above,
            ' so a later call starts from the already pruned list.
            drColl = Nothing
            arrSchemaInfo = Nothing
            Me.Cursor = Cursors.Default
        End Try

        Return isSuccess
    End Function

    ''' <summary>
    ''' Function responsible to save bill add less transactions
    ''' </summary>
    ''' <param name="NewBillMasterTransID">billtransid</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        ' Writes each add/less grid row with a positive TransID through
        ' Insert_bill_add_less_trans. All inserts share one transaction, which is committed after
        ' the last row or rolled back on any error.
        Dim isSuccess As Boolean = True
        Dim sqlComm As MySqlCommand = Nothing
        Dim sqlTran As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            'Remove add less of bill
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _CompanyID, conn, 0)

            sqlComm = conn.CreateCommand()
            ' The removal above runs before BeginTransaction, so a rollback undoes only the
            ' inserts from this loop, not that deletion.
            sqlTran = conn.BeginTransaction

            With sqlComm
                .CommandTimeout = conn.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_bill_add_less_trans"
                .Transaction = sqlTran

                ' Row 0 is the header, so scanning starts at 1. Rows whose TransID is blank or
                ' zero are skipped.
                For iSubLoop As Integer = 1 To flx_AddLess.Rows.Count - 1
                    If Val(flx_AddLess.Item(iSubLoop, flxALCols.TransID)) > 0 Then


                        ' A new TrnasID is fetched from Services.GetMaxNo for every row, before
                        ' that row is inserted.
                        .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                        .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                        .Parameters.AddWithValue("pSrNo", flx_AddLess.Item(iSubLoop, flxALCols.SrNo))
                        ' Description is cut to 35 characters and Remark to 30; a DBNull remark
                        ' becomes an empty string.
                        .Parameters.AddWithValue("pDescription", Mid(flx_AddLess.Item(iSubLoop, flxALCols.Description), 1, 35))
                        .Parameters.AddWithValue("pRateAmount", flx_AddLess.Item(iSubLoop, flxALCols.RateAmount))
                        .Parameters.AddWithValue("pOnAmount", flx_AddLess.Item(iSubLoop, flxALCols.OnAmount))
                        .Parameters.AddWithValue("pAmount", flx_AddLess.Item(iSubLoop, flxALCols.ALAmount))
                        .Parameters.AddWithValue("pRemark", If(IsDBNull(flx_AddLess.Item(iSubLoop, flxALCols.Remarks)), "", Mid(flx_AddLess.Item(iSubLoop, flxALCols.Remarks), 1, 30)))
                        .Parameters.AddWithValue("pOutPutAmount", flx_AddLess.Item(iSubLoop, flxALCols.OutPut))
                        .Parameters.AddWithValue("pALTransID", flx_AddLess.Item(iSubLoop, flxALCols.TransID))
                        .Parameters.AddWithValue("pACTransID", flx_AddLess.Item(iSubLoop, flxALCols.ACTransID))
                        .Parameters.AddWithValue("pExpression", flx_AddLess.Item(iSubLoop, flxALCols.Expression))
                        .Parameters.AddWithValue("pBehavior", flx_AddLess.Item(iSubLoop, flxALCols.Behavior))
                        .Parameters.AddWithValue("pCalWithBill", flx_AddLess.Item(iSubLoop, flxALCols.CalWithBill))
                        .Parameters.AddWithValue("pSourceValue", flx_AddLess.Item(iSubLoop, flxALCols.SourceVal))
                        .Parameters.AddWithValue("pALOutPut", flx_AddLess.Item(iSubLoop, flxALCols.Kind))
                        .Parameters.AddWithValue("pCompanyID", _CompanyID)

                        'Check & add value in table
                        Select Case flx_AddLess.GetCellCheck(iSubLoop, flxALCols.PostInAC)
                            ' The PostInAC check box is sent as text. Checked gives 1, unchecked
                            ' gives 0, and any other state, such as a cell with no check box,
                            ' gives -1.
                            Case CheckEnum.Checked
                                .Parameters.AddWithValue("pPostInAccount", "1")
                            Case CheckEnum.Unchecked
                                .Parameters.AddWithValue("pPostInAccount", "0")
                            Case Else
                                .Parameters.AddWithValue("pPostInAccount", "-1")
                        End Select


                        .Parameters.AddWithValue("pTTYPE", "BILL")
                        'For Recpay Links with Adjust Pendings
                        'Add recpay id
                        .Parameters.AddWithValue("precpay_id", Val(flx_AddLess.GetDataDisplay(iSubLoop, flxALCols.recpay_id)))
                        .ExecuteNonQuery()
                        .Parameters.Clear()
                    End If
                Next
            End With
            sqlTran.Commit()

        Catch ex As Exception
            isSuccess = False
            ' Rollback runs only if the transaction was started. A failure in RemoveItemsFromBill
            ' or CreateCommand leaves sqlTran Nothing.
            If sqlTran IsNot Nothing Then sqlTran.Rollback()
            Exceptions(ex.Message, "SaveBillAddLessTransactions")
        Finally
            If sqlComm IsNot Nothing Then sqlComm.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return isSuccess
    End Function

    ''' <summary>
    ''' Function responsible to save data in GARRETRA 
    ''' </summary>
    ''' <param name="mBillMasterID">BillTransID</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Private Function SaveGARRETRABillTransactions(ByVal mBillMasterID As Integer) As Boolean

        ' Clears any posting already recorded for this sale-return bill and, unless AC_POSTING is
        ' NO, posts it again through SaveGARRETRATransaction. The three branches differ only in
        ' the amount passed and the last two arguments.
        Dim isSuccess As Boolean = False
        Dim strms As String
        Dim _arrInfo() As String
        Dim AmountValue As Double
        Dim AliAmount As Double

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Cell (5,1) of the misc grid supplies up to 30 characters of text, or an empty string
            ' when the cell is null or blank.
            If IsDBNull(flx_Misc_Defalt.Item(5, 1)) OrElse IsNothing(flx_Misc_Defalt.Item(5, 1)) OrElse _
                flx_Misc_Defalt.Item(5, 1).ToString.Trim.Length = 0 Then
                strms = ""
            Else
                strms = Mid(flx_Misc_Defalt.Item(5, 1).ToString, 1, 30)
            End If

            ' The clearing data is split on semicolons. Field 0 is parsed as a date, and fields 1
            ' and 2 are passed through. Fewer than three fields, or a field 0 that is not a date,
            ' throws inside the posting branches and makes the method return False.
            _arrInfo = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";")

            'Remove other data if any from 
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleReturnEntry, mBillMasterID, _mnuType, _CompanyID, 0, 0, conn)

            ' The old posting is removed before this check. So with AC_POSTING set to NO, the bill
            ' ends with no posting and the method still returns True.
            If AC_POSTING = "NO" Then
                isSuccess = True
            Else
                AliAmount = 0
                AmountValue = ACTUAL_NET_AMOUNT


                If ITEMWISE_VAT_POSTING = True Then
                    ' Each VAT row linked to an account (AL_AC_ID above 0) is backed out of the
                    ' net amount: ADD and VAT kinds are subtracted and all others added. For
                    ' example, net 1000 with an ADD row of 50 and a LESS row of 10 posts 1000 - 50
                    ' + 10 = 960.
                    For Each drw As DataRow In ITEMWISE_VAT_TABLE.Rows
                        If Val(drw("AL_AC_ID")) > 0 Then
                            Select Case drw("KIND").ToString.ToUpper
                                Case "ADD", "VAT"
                                    AmountValue -= Val(drw("VATAMT"))
                                Case Else
                                    AmountValue += Val(drw("VATAMT"))
                            End Select
                        End If

                    Next

                    ' The single-account argument carries NET_AMOUNT only when
                    ' SINGLE_ACCOUNT_POSTING is on, otherwise 0.
                    isSuccess = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, _
                                txt_Account.Tag, _
                                _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), AmountValue, Val(flx_Misc_Defalt.Item(3, 1)), "", _
                                Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, strms, _arrInfo(2), _
                                _UserID, _arrInfo(1), Date.Parse(_arrInfo(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, _
                                False, 0, False, IIf(SINGLE_ACCOUNT_POSTING = True, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, False, 0)

                ElseIf _ITEMWISE_GST = True Then

                    ' For item-wise GST the amount comes from GetPostingAmountForSinglePosting,
                    ' starting from ACTUAL_NET_AMOUNT.
                    AmountValue = _ComnFunc.GetPostingAmountForSinglePosting(AmountValue, mBillMasterID, conn)

                    isSuccess = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, _
                              txt_Account.Tag, _
                              _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), AmountValue, Val(flx_Misc_Defalt.Item(3, 1)), "", _
                              Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, strms, _arrInfo(2), _
                              _UserID, _arrInfo(1), Date.Parse(_arrInfo(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, _
                              False, 0, False, IIf(SINGLE_ACCOUNT_POSTING = True, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, False, 0)

                Else


                    ' Only this branch posts ACTUAL_NET_AMOUNT unchanged and passes True with
                    ' mdDifference as the final two arguments; the other branches pass False and
                    ' 0.
                    isSuccess = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, _
                          txt_Account.Tag, _
                          _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), ACTUAL_NET_AMOUNT, Val(flx_Misc_Defalt.Item(3, 1)), "", _
                          Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, strms, _arrInfo(2), _
                          _UserID, _arrInfo(1), Date.Parse(_arrInfo(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, _
                          False, 0, False, IIf(SINGLE_ACCOUNT_POSTING = True, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, True, mdDifference)
                End If



            End If


        Catch ex As Exception
            isSuccess = False
            Exceptions(ex.Message, "SaveGARRETRABillTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return isSuccess

    End Function

    ''' <summary>
    ''' Function responsible to get total pcs. from entry grid
    ''' </summary>
    ''' <returns>pcs</returns>
    ''' <remarks></remarks>
    Private Function GetTotalPcs() As Double
        ' Sums the pcs column over rows with a positive item code, so described rows without a
        ' code are not counted. Returns 0 when the grid has no pcs column. Because the function
        ' name holds the running total, an exception returns the sum reached so far.
        GetTotalPcs = 0
        Try
            If FindColumn("pcs") < 0 Then
                Return GetTotalPcs
            End If
            With flx_Entry
                For row As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(row, "ITEMCODE")) > 0 Then
                        GetTotalPcs += Val(.GetDataDisplay(row, "pcs"))
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalPcs")
        End Try
    End Function

    ''' <summary>
    ''' Function responsible to get total qty from entry grid
    ''' </summary>
    ''' <returns>qty</returns>
    ''' <remarks></remarks>
    Private Function GetTotalQty() As Double
        ' Follows the same rules as GetTotalPcs over the qty column: 0 without a qty column, only
        ' rows with a positive item code, and a partial sum on an exception.
        GetTotalQty = 0
        Try
            If FindColumn("qty") < 0 Then
                Return GetTotalQty
            End If
            With flx_Entry
                For row As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(row, "ITEMCODE")) > 0 Then
                        GetTotalQty += Val(.GetDataDisplay(row, "qty"))
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalQty")
        End Try
    End Function
End Class
