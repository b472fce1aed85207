' Saves a sales invoice and lays out and computes the grids it is entered in. btn_Save_Click
' checks the company, the voucher locks, the entries and the user's privilege, then writes the
' bill master through SaveInBillMaster or UpdateBillMaster and gets back the bill id. It then
' writes the item rows, the add/less rows and the ledger postings through SaveBillTransactions,
' SaveBillAddLessTransactions and SaveGARRETRABillTransactions, all keyed on that id. The
' constructor opens the one connection conn that every lookup and save here shares, and ShowMeNow
' or EditMeNow then sets the menu, the decimals format and the grids. InitilizeGrd fills the
' add/less column indexes in flxALCols, which the add/less save and CalculateAddLessValue read.
' Other helpers total pieces and quantities, resolve transporter and haste names to codes, and
' move a pending bill's items into and out of the entry grid.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid

' Private methods of the sales invoice form that its other pieces call and that are not in the checkout.
' Where the sale return (049), sale challan (047) or purchase (092) form has the same method, it is taken
' from there and fitted to this form's grids and fields.
Partial Public Class salesfrm

    ' (from 049_salereturn/src/salereturnfrm.SaveInBillMaster.vb)
    ''' <summary>
    ''' Writes a new bill master row and returns its id (0 on failure). Without the optional values it is
    ''' this screen's bill; the copy to another company (btn_cop_copy) passes the target voucher and bill
    ''' numbers, company, menu, template and menu account.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Integer, Optional ByVal pVoucherNo As String = "", Optional ByVal pBill As String = "",
                                      Optional ByVal pCoID As Integer = 0, Optional ByVal pMenuType As Integer = 0, Optional ByVal pEPTID As Integer = 0,
                                      Optional ByVal mnuTypeAcID As Integer = 0) As Integer
        ' Each optional argument replaces its screen value only when it is given as non-blank text
        ' or a number above 0; otherwise the current screen's voucher, bill, company, menu,
        ' template and menu account are used. For example, a copy that passes pCoID 3 writes
        ' company 3 but still takes the challan, dates and amounts from this screen's controls.
        Dim vno As String = If(pVoucherNo.Trim.Length > 0, pVoucherNo, txt_VucherNo.Text)
        Dim bill As String = If(pBill.Trim.Length > 0, pBill, txt_Bill.Text)
        Dim coid As Integer = If(pCoID > 0, pCoID, _CompanyID)
        Dim mtype As Integer = If(pMenuType > 0, pMenuType, _mnuType)
        Dim ept As Integer = If(pEPTID > 0, pEPTID, _EPTemplateID)
        Dim mnuac As Integer = If(mnuTypeAcID > 0, mnuTypeAcID, _mnuMasterAcID)
        ' The function's return value is also the new bill id. It is set from GetMaxNo inside the
        ' Try and reset to 0 in the Catch, so callers such as btn_Save_Click treat any value of 0
        ' or less as a failed insert.
        SaveInBillMaster = 0
        Dim insertCmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim trans As MySql.Data.MySqlClient.MySqlTransaction = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            ' The command is created first and then bound to a transaction on the shared
            ' connection, so the single Insert_Bill_Master call is committed or rolled back as one
            ' unit.
            insertCmd = conn.CreateCommand()
            trans = conn.BeginTransaction
            insertCmd.CommandTimeout = conn.ConnectionTimeout
            insertCmd.CommandType = CommandType.StoredProcedure
            insertCmd.CommandText = "Insert_Bill_Master"
            insertCmd.Transaction = trans
            With insertCmd
                ' The broker is read from the UserData of the defaults grid's first row, not from
                ' its shown text, and Val turns a missing value into 0. _BrokerCode is a form
                ' field, so the value stays set after the save and SaveGARRETRABillTransactions
                ' passes it on again.
                _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                ' The new id is the next number GetMaxNo gives for billmaster, taken before the
                ' insert. The same number goes in as pTrnasID and is returned, and the caller then
                ' uses it as the bill id for the item, add/less and posting rows.
                SaveInBillMaster = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                .Parameters.AddWithValue("pTrnasID", SaveInBillMaster)
                .Parameters.AddWithValue("pVoucherNo", vno)
                .Parameters.AddWithValue("pCoID", coid)
                .Parameters.AddWithValue("pMenuType", mtype)
                .Parameters.AddWithValue("pAcTrnasID", mAccountID)
                ' The party group is looked up from the account id passed in, so it always belongs
                ' to that account and not to anything shown on screen.
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                .Parameters.AddWithValue("pmnuAcTransID", mnuac)
                ' Bill and challan numbers are trimmed and upper-cased before saving, so the bill
                ' text in billmaster can differ in case from what the user typed.
                .Parameters.AddWithValue("pBill", bill.Trim.ToUpper)
                .Parameters.AddWithValue("pChalln", txt_Challan.Text.Trim.ToUpper)
                ' Dates go to the procedure as yyyy/MM/dd text built by Date.Parse on the masked
                ' date box. A date box that does not parse throws here, the insert is rolled back
                ' and the function returns 0.
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                ' Transporter and haste are held as names in the misc grids. GetTransporterCode
                ' and GetHateCode turn each name into an id and add a new master row when the name
                ' is not yet known, so saving a bill can also create these master entries.
                .Parameters.AddWithValue("pTranportrCode", GetTransporterCode(flx_Misc.Item(0, 7)))
                .Parameters.AddWithValue("pHasteCode", GetHateCode(flx_Misc_Defalt.Item(1, 1)))
                ' Mid(…, 1, 20) keeps at most the first 20 characters of the LR number. The lines
                ' below cut the case number to 20 and the cases, weight, freight and dhara to 10
                ' characters the same way.
                .Parameters.AddWithValue("pLRNumber", Mid(flx_Misc.Item(0, 1), 1, 20))
                ' As UpdateBillMaster does: without a valid LR date the bill date is sent.
                If Not IsDate(flx_Misc.GetDataDisplay(0, 3)) Then
                    .Parameters.AddWithValue("pLRDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                Else
                    .Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_Misc.Item(0, 3)), "yyyy/MM/dd"))
                End If
                .Parameters.AddWithValue("pCaseNo", Mid(flx_Misc.Item(0, 5), 1, 20))
                .Parameters.AddWithValue("pNoOfCases", Mid(flx_Misc.Item(1, 5), 1, 10))
                .Parameters.AddWithValue("pWeight", Mid(flx_Misc.Item(1, 1), 1, 10))
                .Parameters.AddWithValue("pFreight", Mid(flx_Misc.Item(1, 3), 1, 10))
                .Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt.Item(2, 1), 1, 10))
                ' Pay days are passed as the raw cell value, while the due date further down reads
                ' the same cell through Val.
                .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt.Item(3, 1))
                ' Remarks are cut to 499 characters first and trimmed afterwards, so trailing
                ' spaces inside the limit are dropped as well.
                .Parameters.AddWithValue("pRemarks", Mid(flx_Misc_Defalt.Item(5, 1), 1, 499).Trim)
                ' NET_AMOUNT and ACTUAL_NET_AMOUNT are form fields set outside this method.
                ' Whatever they hold when Save is clicked is written, and NET_AMOUNT is written
                ' again as pact_recamt further down.
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                ' A bill made here carries no order and no receipt: the order number and the
                ' received amount are 0, and the order date is today's date.
                .Parameters.AddWithValue("pOrderNo", 0)
                .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pRecPayAmount", 0)
                .Parameters.AddWithValue("pUserID", _UserID)
                .Parameters.AddWithValue("pUpdatedUser", _UserID)
                ' Created and updated dates are both today's date, with no time part, because
                ' Now.Date is formatted to year, month and day.
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pSlipVoucher", 0)
                .Parameters.AddWithValue("pUpd", "0")
                .Parameters.AddWithValue("pEPTID", ept)
                ' GetGrossAmt reads the Amount column of the totals line, rounded to two decimals.
                .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                ' Delivery comes from the UserData of row 4 of the defaults grid and not from its
                ' shown text. Val makes it 0 when that is empty.
                .Parameters.AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))
                ' A DBNull destination becomes empty text before Mid keeps at most 50 characters;
                ' the result is then trimmed and upper-cased.
                .Parameters.AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc.Item(1, 7)), "", flx_Misc.Item(1, 7)), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus the pay days from the defaults grid. With 30
                ' pay days the bill falls due 30 days after its bill date, and a blank pay-days
                ' cell adds 0 days, so the due date equals the bill date.
                .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt.Item(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                ' The numeric bill number comes from the bill text, keeping only its digits.
                ' GetNumeralBillNo turns "A-15" into "015", which is 15.
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo(bill))
                .Parameters.AddWithValue("pchecker", "")
                ' The reference date falls back to the bill date when txtmsk_chDate does not hold a
                ' valid date.
                If Not IsDate(Me.txtmsk_chDate.Text) Then
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                Else
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_chDate.Text), "yyyy/MM/dd"))
                End If
                ' The check date is always sent as the bill date.
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                .Parameters.AddWithValue("plotno", "")
                .Parameters.AddWithValue("pterms", "")
                ' Total pieces and quantity are summed only over entry rows that already have an
                ' item code; GetTotalPcs and GetTotalQty give 0 when the grid lacks a pcs or qty
                ' column.
                .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", "")
                ' The invoice type is sent only while its combo box is visible, which
                ' SetTAXObjects ties to the company's show-invoice-type option; otherwise empty
                ' text is written.
                .Parameters.AddWithValue("pINV_TYPE", IIf(cmb_invtype.Visible, cmb_invtype.Text, ""))
                .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                .ExecuteNonQuery()
            End With
            ' The commit is reached only when ExecuteNonQuery returned without an exception. Any
            ' earlier failure, including a bad date, goes to the Catch instead.
            trans.Commit()
        Catch ex As Exception
            SaveInBillMaster = 0
            ' trans is Nothing when BeginTransaction itself failed, and then there is nothing to
            ' roll back.
            If trans IsNot Nothing Then trans.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")

        Finally
            insertCmd.Dispose()
            ' The progress panel and the wait cursor are reset on the success path and on the
            ' failure path alike.
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ' (from 049_salereturn/src/salereturnfrm.SaveBillTransactions.vb)
    ''' <summary>
    ''' Function responsible to save bills item details
    ''' </summary>
    ''' <param name="NewBillMasterTransID">BillTransID</param>
    ''' <param name="copycocd">CopyCoCD</param>
    ''' <param name="copymenutype">copyMenuType</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer, Optional ByVal copycocd As Integer = 0, Optional ByVal copymenutype As Integer = 0, Optional ByVal copypadtyid As Integer = 0) As Boolean
        ' isSuccess starts True. A grid with no savable rows therefore still reports success, and
        ' only an exception turns the result False.
        Dim isSuccess As Boolean = True
        Dim strSQL As String = ""
        Dim iOrdWise As Integer = 0
        Dim arrSchemaInfo() As String
        Dim strKey, strValue As String
        ' drColl is the live row collection of the form's SchemaDataTable, not a copy. Rows
        ' removed from it below leave that table too, which is why btn_Save_Click loads the btrans
        ' schema again before every save.
        Dim drColl As DataRowCollection = SchemaDataTable.Rows
        Dim strtransid As String = ""
        Dim bSaved As Boolean = False
        ' bPruned makes sure the schema list is cut down only once per call, on the first row that
        ' is actually saved.
        Dim bPruned As Boolean = False

        Try

            Me.Cursor = Cursors.WaitCursor
            strSQL = "Insert_BillTransaction"

            'Remove bill item details
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, 0, conn, 0)

            'if copy bill process is execute then don't check the table's structure of current company but fetch details from the copy comapny 
            'against the selected bill  
            If copycocd > 0 Then
                ' A copy into another company loads the btrans schema again from the connected
                ' database, replacing the caller's table. drColl is pointed at the new rows so the
                ' pruning below starts again from the full column list.
                SchemaDataTable = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn).Tables(0)
                drColl = SchemaDataTable.Rows

            End If

            ' One stored-procedure command is reused for every row. Its parameters are cleared
            ' after each execute, so each row builds its whole parameter set again.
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
                                ' A described row is saved when it already has an item code.
                                ' Otherwise AddItem may create the item in the master and write
                                ' its code back into the row, and the row is skipped when AddItem
                                ' returns 0, as it does when the company option for adding new
                                ' items is off.
                                bSaved = True
                            Else
                                'Call AddItem method and check bsaved value
                                bSaved = (AddItem(iMainLoop) > 0)
                            End If

                            If bSaved = True Then
                                ' Every grid column, hidden ones included, becomes a procedure
                                ' parameter named "p" plus the upper-cased column name, so each
                                ' grid column name must match a parameter of
                                ' Insert_BillTransaction.
                                For iSubLoop As Integer = 0 To flx_Entry.Cols.Count - 1
                                    strKey = flx_Entry.Cols(iSubLoop).Name.Trim.ToUpper
                                    ' An empty cell takes a default chosen by the column's btrans
                                    ' type, which GetSchemaInfo returns as "name;type". Numeric
                                    ' kinds get 0, text kinds get empty text and date kinds get a
                                    ' fixed date. A type outside these lists adds no parameter for
                                    ' that column.
                                    If IsDBNull(flx_Entry.Item(iMainLoop, strKey)) Or IsNothing(flx_Entry.Item(iMainLoop, strKey)) Then
                                        'Use default value based on data type from schema
                                        arrSchemaInfo = Services.GetSchemaInfo("btrans", strKey, conn).Split(";")
                                        ' Only the first three letters of the type are compared,
                                        ' so "decimal(12,2)" matches "DEC" and "varchar(50)"
                                        ' matches "VAR".
                                        Select Case Mid(arrSchemaInfo(1), 1, 3).ToUpper
                                            Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper, "DEC", "SMA", "BIG", "FLO"
                                                .Parameters.AddWithValue("p" & strKey, 0)
                                            Case "var".ToUpper, "cha".ToUpper, "TEX"
                                                .Parameters.AddWithValue("p" & strKey, "")
                                            Case "dat".ToUpper
                                                .Parameters.AddWithValue("p" & strKey, Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))

                                        End Select

                                    Else
                                        ' The two description columns are cut to 79 and 90
                                        ' characters before saving; other text columns go through
                                        ' at their full length.
                                        If strKey.ToUpper = "Desc1".ToUpper Then
                                            .Parameters.AddWithValue("p" & strKey, Mid(flx_Entry.Item(iMainLoop, strKey), 1, 79))
                                        ElseIf strKey.ToUpper = "Desc2".ToUpper Then
                                            .Parameters.AddWithValue("p" & strKey, Mid(flx_Entry.Item(iMainLoop, strKey), 1, 90))
                                        Else

                                            ' A cell whose shown text is exactly 10 characters and
                                            ' whose value passes IsDate is sent again as
                                            ' yyyy/MM/dd. A 10-character code that IsDate rejects
                                            ' goes through unchanged, and so does any value of
                                            ' another length.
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
                                ' shorter list.
                                If Not bPruned Then
                                    bPruned = True
                                    For i As Integer = 0 To .Parameters.Count - 1
                                        ' Parameter names are "p" plus the column name, so taking
                                        ' the text from the second character on gives back the
                                        ' column name to match against the schema's ColName.
                                        strValue = Mid(.Parameters(i).ParameterName, 2, .Parameters(i).ParameterName.Length).Trim.ToUpper

                                        ' The index moves on only when no row was removed, because
                                        ' Remove shifts the next row into the current position.
                                        ' For that reason several schema rows with the same name
                                        ' are all removed.
                                        iOrdWise = 0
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

                                ' Each btrans column the grid did not supply gets a value here.
                                ' Fixed columns take their value from the bill and the row, and
                                ' the rest get typed defaults.
                                For iOrdWise = 0 To drColl.Count - 1
                                    Select Case drColl(iOrdWise).Item("ColName").ToString.Trim.ToUpper

                                        Case "TrnasID".ToUpper
                                            ' Applies only when the grid has no TrnasID column of
                                            ' its own. The line id is the bill id padded to 12
                                            ' digits, a dot, and the grid row padded to 3 digits:
                                            ' bill 57, row 4 gives "000000000057.004".
                                            strtransid = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) & "." & Format(iMainLoop, Replace(Space(3), " ", "0"))
                                            .Parameters.AddWithValue("p" & "TrnasID", strtransid)

                                        Case "BillTransID".ToUpper
                                            .Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID)

                                        Case "CompanyID".ToUpper
                                            ' IIf picks the copy target company when one is given
                                            ' and otherwise this screen's company.
                                            .Parameters.AddWithValue("pCompanyID", IIf(copycocd = 0, _CompanyID, copycocd))

                                        Case "MENU_TYPE".ToUpper
                                            ' MENU_TYPE takes this screen's _mnuType.
                                            .Parameters.AddWithValue("p" & "MENU_TYPE", _mnuType)

                                        Case "SQty".ToUpper
                                            ' SQty copies the shown qty of the same row; Val makes
                                            ' a blank cell 0.
                                            .Parameters.AddWithValue("p" & "SQty", Val(flx_Entry.GetDataDisplay(iMainLoop, "Qty")))
                                        Case "SPcs".ToUpper
                                            ' Without a pcs column, SPcs is saved as 0.
                                            If FindColumn("pcs") >= 0 Then
                                                .Parameters.AddWithValue("p" & "SPcs", Val(flx_Entry.GetDataDisplay(iMainLoop, "pcs")))
                                            Else
                                                .Parameters.AddWithValue("p" & "SPcs", 0)
                                            End If
                                        Case "billDt".ToUpper
                                            ' Every line of the bill gets the bill date from the
                                            ' date box, not a date of its own.
                                            .Parameters.AddWithValue("p" & "billDt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))

                                        ' A btrans column with no grid column and no rule above
                                        ' gets a typed default (the year schema keeps amounts as
                                        ' decimal and some texts as text). A type outside these
                                        ' cases adds no parameter.
                                        Case Else
                                            Select Case Mid(drColl(iOrdWise).Item("DataType"), 1, 3).ToString.ToUpper
                                                Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper, "DEC", "SMA", "BIG", "FLO"
                                                    .Parameters.AddWithValue("p" & drColl(iOrdWise).Item("ColName"), 0)
                                                Case "var".ToUpper, "cha".ToUpper, "TEX"
                                                    .Parameters.AddWithValue("p" & drColl(iOrdWise).Item("ColName"), "")
                                                Case "dat".ToUpper
                                                    .Parameters.AddWithValue("p" & drColl(iOrdWise).Item("ColName"), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))

                                            End Select

                                    End Select

                                Next

                                ' Each saved row is executed on its own and its parameters are
                                ' cleared at once, so a missing parameter in one row cannot carry
                                ' over into the next.
                                .ExecuteNonQuery()
                                .Parameters.Clear()
                                isSuccess = True
                            End If
                        End If

                    Next
                End With
            End Using


        Catch ex As Exception
            ' An exception on any row stops the loop, and the rows after it are not tried; the
            ' caller gets False.
            isSuccess = False
            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            ' Setting drColl to Nothing only drops the local reference; SchemaDataTable keeps the
            ' rows that were pruned from it.
            drColl = Nothing
            arrSchemaInfo = Nothing
            Me.Cursor = Cursors.Default
        End Try

        Return isSuccess
    End Function

    ' (from 049_salereturn/src/salereturnfrm.SaveBillTransactions.vb)
    ''' <summary>
    ''' Function responsible to save bill add less transactions
    ''' </summary>
    ''' <param name="NewBillMasterTransID">billtransid</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer, Optional ByVal copycocd As Integer = 0) As Boolean
        ' As with the items, the result starts True, so a grid with no add/less rows to save
        ' reports success.
        Dim isSuccess As Boolean = True
        Dim sqlComm As MySqlCommand = Nothing
        Dim sqlTran As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            'Remove add less of bill
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, IIf(copycocd = 0, _CompanyID, copycocd), conn, 0)

            ' The add/less inserts share one transaction. Either every qualifying row of the grid
            ' is committed, or an exception rolls back all of this call's inserts.
            sqlComm = conn.CreateCommand()
            sqlTran = conn.BeginTransaction

            With sqlComm
                .CommandTimeout = conn.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_bill_add_less_trans"
                .Transaction = sqlTran

                ' Row 0 is the header, so the loop starts at row 1.
                For iSubLoop As Integer = 1 To flx_AddLess.Rows.Count - 1
                    ' Only rows with a positive TransID are saved. CalculateAddLessValue sets
                    ' TransID to 0 on a row it cannot compute, so such rows are not written.
                    If Val(flx_AddLess.Item(iSubLoop, flxALCols.TransID)) > 0 Then


                        ' Each row gets its own id from GetMaxNo on bill_add_less_trans, read just
                        ' before that row's insert.
                        .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                        .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                        .Parameters.AddWithValue("pSrNo", flx_AddLess.Item(iSubLoop, flxALCols.SrNo))
                        ' The description keeps at most 35 characters and the remark at most 30; a
                        ' DBNull remark is saved as empty text.
                        .Parameters.AddWithValue("pDescription", Mid(flx_AddLess.Item(iSubLoop, flxALCols.Description), 1, 35))
                        .Parameters.AddWithValue("pRateAmount", flx_AddLess.Item(iSubLoop, flxALCols.RateAmount))
                        .Parameters.AddWithValue("pOnAmount", flx_AddLess.Item(iSubLoop, flxALCols.OnAmount))
                        .Parameters.AddWithValue("pAmount", flx_AddLess.Item(iSubLoop, flxALCols.ALAmount))
                        .Parameters.AddWithValue("pRemark", IIf(IsDBNull(flx_AddLess.Item(iSubLoop, flxALCols.Remarks)), "", Mid(flx_AddLess.Item(iSubLoop, flxALCols.Remarks), 1, 30)))
                        .Parameters.AddWithValue("pOutPutAmount", flx_AddLess.Item(iSubLoop, flxALCols.OutPut))
                        .Parameters.AddWithValue("pALTransID", flx_AddLess.Item(iSubLoop, flxALCols.TransID))
                        .Parameters.AddWithValue("pACTransID", flx_AddLess.Item(iSubLoop, flxALCols.ACTransID))
                        .Parameters.AddWithValue("pExpression", flx_AddLess.Item(iSubLoop, flxALCols.Expression))
                        .Parameters.AddWithValue("pBehavior", flx_AddLess.Item(iSubLoop, flxALCols.Behavior))
                        .Parameters.AddWithValue("pCalWithBill", flx_AddLess.Item(iSubLoop, flxALCols.CalWithBill))
                        .Parameters.AddWithValue("pSourceValue", flx_AddLess.Item(iSubLoop, flxALCols.SourceVal))
                        .Parameters.AddWithValue("pALOutPut", flx_AddLess.Item(iSubLoop, flxALCols.Kind))
                        .Parameters.AddWithValue("pCompanyID", IIf(copycocd = 0, _CompanyID, copycocd))

                        'Check & add value in table
                        Select Case flx_AddLess.GetCellCheck(iSubLoop, flxALCols.PostInAC)
                            ' The post-in-account check box is stored as "1" when checked and "0"
                            ' when unchecked; a cell with any other check state is stored as "-1".
                            Case CheckEnum.Checked
                                .Parameters.AddWithValue("pPostInAccount", "1")
                            Case CheckEnum.Unchecked
                                .Parameters.AddWithValue("pPostInAccount", "0")
                            Case Else
                                .Parameters.AddWithValue("pPostInAccount", "-1")
                        End Select


                        ' Every row written from this screen is tagged with the transaction type
                        ' "BILL".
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
            If sqlTran IsNot Nothing Then sqlTran.Rollback()
            Exceptions(ex.Message, "SaveBillAddLessTransactions")
        Finally
            ' The command is disposed on every path, after the commit or the rollback.
            sqlComm.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return isSuccess
    End Function

    ' (from 049_salereturn/src/salereturnfrm.InitilizeGrd.vb)
    ''' <summary>
    ''' This sets up every grid on the form and returns True only if all steps finish. On an
    ''' exception it reports through Exceptions and returns False, and the grids may then be only
    ''' partly configured.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        ' lRetval becomes True only after the last grid is set up; any exception before that
        ' leaves it False.
        Dim lRetval As Boolean = False
        Try

            ' The item list grid starts with only its header row and selects whole rows.
            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With

            ' The entry grid starts with only its header row and four columns, one of them fixed.
            ' Users cannot add or delete rows themselves, and the Enter key has no built-in
            ' action.
            With flx_Entry
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = 8
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20
            End With

            ' The totals line takes flx_Entry's column count as it is at this call. It cannot be
            ' edited and is disabled, so it only shows values.
            With flx_ETotals
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ScrollBars = ScrollBars.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Enabled = False
            End With

            ' flxALCols fixes the add/less column indexes 0 to 15. SaveBillAddLessTransactions,
            ' CalculateAddLessValue and the total grid all address columns through these numbers,
            ' so changing one here moves that column everywhere.
            With flxALCols
                .SrNo = 0
                .Description = 1
                .PostInAC = 2
                .RateAmount = 3
                .OnAmount = 4
                .ALAmount = 5
                .OutPut = 6
                .Remarks = 7
                .TransID = 8
                .ACTransID = 9
                .Expression = 10
                .Behavior = 11
                .CalWithBill = 12
                .Kind = 13
                .SourceVal = 14
                .recpay_id = 15
            End With
            With flx_AddLess
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = 8
                ' In edit mode the add/less grid keeps only its header and the loaded bill fills
                ' the rows. A new bill gets one empty row, numbered "01." further down.
                .Rows.Count = IIf(EditMode = True, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                ' Names give the columns named access, and some differ from their flxALCols
                ' members: ALAmount is named "Amount", TransID "ALTransID", Kind "ALOutput" and
                ' OutPut "OutPutAmount".
                .Cols(flxALCols.SrNo).Name = "SrNo"
                .Cols(flxALCols.Description).Name = "Description"
                .Cols(flxALCols.PostInAC).Name = "PostInAccount"
                .Cols(flxALCols.RateAmount).Name = "RateAmount"
                .Cols(flxALCols.OnAmount).Name = "OnAmount"
                .Cols(flxALCols.ALAmount).Name = "Amount"
                .Cols(flxALCols.Remarks).Name = "Remark"
                .Cols(flxALCols.OutPut).Name = "OutPutAmount"
                .Cols(flxALCols.TransID).Name = "ALTransID"
                .Cols(flxALCols.ACTransID).Name = "ACTransID"
                .Cols(flxALCols.Expression).Name = "Expression"
                .Cols(flxALCols.Behavior).Name = "Behavior"
                .Cols(flxALCols.CalWithBill).Name = "CalWithBill"
                .Cols(flxALCols.Kind).Name = "ALOutput"
                .Cols(flxALCols.SourceVal).Name = "SourceValue"
                .Cols(flxALCols.recpay_id).Name = "recpay_id"
                .Item(0, flxALCols.SrNo) = "Sr.No"
                .Item(0, flxALCols.Description) = "Description"
                .Item(0, flxALCols.PostInAC) = "Post"
                .Item(0, flxALCols.RateAmount) = "Rate/Amount"
                .Item(0, flxALCols.OnAmount) = "On Amount"
                .Item(0, flxALCols.ALAmount) = "Amount"
                .Item(0, flxALCols.Remarks) = "Remark"
                .Item(0, flxALCols.OutPut) = "OutPut"
                .Item(0, flxALCols.TransID) = "TransID"
                .Item(0, flxALCols.ACTransID) = "ACTransID"
                .Item(0, flxALCols.Expression) = "Expression"
                .Item(0, flxALCols.Behavior) = "Behavior"
                .Item(0, flxALCols.CalWithBill) = "CalWithBill"
                .Item(0, flxALCols.Kind) = "Kind"
                .Item(0, flxALCols.SourceVal) = "SourceValue"
                .Item(0, flxALCols.recpay_id) = "recpay_id"

                If EditMode = False Then
                    .Item(1, flxALCols.SrNo) = "01."
                End If

                'Set columns width as per Resolution
                .Cols(flxALCols.SrNo).Width = 50

                ' The description width follows the screen width: 800–999 pixels gives 128,
                ' 1024–1099 gives 262, and any other width, including below 800 and 1000–1023,
                ' gives 400.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 128
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 400
                End If

                .Cols(flxALCols.Remarks).Width = 100
                .Cols(flxALCols.OutPut).Width = 100
                .Cols(flxALCols.PostInAC).Width = 30

                .Cols(flxALCols.RateAmount).Width = 90
                .Cols(flxALCols.OnAmount).Width = 100
                .Cols(flxALCols.ALAmount).Width = 90


                'Added for hidden cols
                .Cols(flxALCols.TransID).Width = 100
                .Cols(flxALCols.ACTransID).Width = 100
                .Cols(flxALCols.Expression).Width = 100
                .Cols(flxALCols.Behavior).Width = 100
                .Cols(flxALCols.CalWithBill).Width = 100
                .Cols(flxALCols.Kind).Width = 100
                .Cols(flxALCols.SourceVal).Width = 100


                'now setting dtatypes of columns
                .Cols(flxALCols.Description).DataType = GetType(String)
                .Cols(flxALCols.RateAmount).DataType = GetType(Double)
                .Cols(flxALCols.OnAmount).DataType = GetType(Double)
                .Cols(flxALCols.ALAmount).DataType = GetType(Double)
                .Cols(flxALCols.Remarks).DataType = GetType(String)
                .Cols(flxALCols.OutPut).DataType = GetType(Double)
                .Cols(flxALCols.TransID).DataType = GetType(Integer)
                .Cols(flxALCols.ACTransID).DataType = GetType(Integer)
                .Cols(flxALCols.Expression).DataType = GetType(String)
                .Cols(flxALCols.Behavior).DataType = GetType(String)
                .Cols(flxALCols.CalWithBill).DataType = GetType(String)
                .Cols(flxALCols.Kind).DataType = GetType(String)
                .Cols(flxALCols.SourceVal).DataType = GetType(String)
                .Cols(flxALCols.recpay_id).DataType = GetType(String)

                ' Rate/amount always shows three decimals. The amount columns use the company
                ' format built in ShowMeNow or EditMeNow, which is "0.00" for two decimals.
                .Cols(flxALCols.RateAmount).Format = "0.000"
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                ' Only serial, description, post, rate, on-amount, amount and output stay visible;
                ' remarks and all the calculation columns are hidden.
                .Cols(flxALCols.OutPut).Visible = True
                .Cols(flxALCols.TransID).Visible = False
                .Cols(flxALCols.ACTransID).Visible = False
                .Cols(flxALCols.Expression).Visible = False
                .Cols(flxALCols.Behavior).Visible = False
                .Cols(flxALCols.CalWithBill).Visible = False
                .Cols(flxALCols.Kind).Visible = False
                .Cols(flxALCols.SourceVal).Visible = False
                .Cols(flxALCols.Remarks).Visible = False
                .Cols(flxALCols.recpay_id).Visible = False


            End With

            ' The add/less total line copies the name, width, type, format and visibility of all
            ' 16 add/less columns, so it lines up with that grid column for column; it is disabled
            ' and only shows values.
            With flx_AlTotal
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.None
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1
                For i As Integer = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(i).Name = flx_AddLess.Cols(i).Name
                    .Cols(i).Width = flx_AddLess.Cols(i).Width
                    .Cols(i).DataType = flx_AddLess.Cols(i).DataType
                    .Cols(i).Format = flx_AddLess.Cols(i).Format
                    .Cols(i).Visible = flx_AddLess.Cols(i).Visible
                Next
                .Enabled = False
            End With

            ' Both misc grids can be edited but show no cursor. Their cells are read by row and
            ' column index in SaveInBillMaster, so their layout must keep those positions.
            With flx_Misc
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With

            With flx_Misc_Defalt
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With

            ' The appearance is applied to the whole form with _bckColor, which the constructor
            ' sets to Wheat. FindNextEditableCol treats that same colour as read-only.
            Services.SetFlexGridAppearance(Me, _bckColor, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

            lRetval = True
        Catch ex As Exception
            Exceptions(ex.Message, "InitilizeGrd")
        End Try


        Return lRetval
    End Function

    ' (from 049_salereturn/src/salereturnfrm.EntryGridEdit.vb)
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        ' Matches entry grid column names without regard to case, after trimming both names. It
        ' only tells whether a column exists, whereas FindColumn returns its index.
        Dim funcret As Boolean = False
        For Cols As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(Cols).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                funcret = True
                Exit For
            End If
        Next
        Return funcret
    End Function

    ' (from 049_salereturn/src/salereturnfrm.CalculateAddLessValue.vb)
    ''' <summary>
    ''' Works out the add/less amount and running output for row mRow of flx_AddLess. It returns
    ''' True when the row was computed and False when the base it needs is missing or the expression
    ''' is malformed. Row 1 builds on the gross amount in flx_ETotals and each later row on the
    ''' previous row's OutPut, so rows must be recalculated top to bottom.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        ' tmpVal stays False unless a branch finishes its row, so an exception or an invalid
        ' expression returns False.
        Dim tmpVal As Boolean = False
        Dim strExp() As String = Nothing
        Dim tmpOnAmount As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor

            With flx_AddLess
                ' The expression is split on ";". Its first part names the base (OnAmount, Amount,
                ' On Pieces, or the description of an earlier add/less row), and the number of
                ' parts goes to GetAddLessOutPut. An expression without ";" is reported as
                ' invalid.
                strExp = .Item(mRow, flxALCols.Expression).ToString.Split(Convert.ToChar(";"))
                If strExp.Length > 1 Then
                    Select Case strExp(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' Row 1 has no row above it, so its base and output start from the
                            ' gross amount on the totals line.
                            If mRow = 1 Then
                                ' Without a gross amount, row 1 cannot be computed. It is cleared
                                ' (remarks, TransID, rate and description), which also keeps
                                ' SaveBillAddLessTransactions from saving it, and the user is
                                ' told.
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = "" : tmpVal = False
                                    Return tmpVal
                                End If
                                ' The base is filled from the gross amount only while it is 0 or
                                ' blank, so a base the user typed is kept.
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = Val(flx_ETotals.Item(0, "Amount"))
                                ' TDS on row 1 is worked out only while its amount is 0, so an
                                ' amount already on the row, typed or loaded, is kept.
                                ' EvaluateExpression gets True as its last argument only for TDS.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS" Then
                                    If Val(.Item(mRow, flxALCols.ALAmount)) = 0 Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), True)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                Else
                                    ' A GST row fills its amount only when the amount is 0 and
                                    ' keeps one already present. Every other kind is computed
                                    ' again each time and rounded by GetAddlessRoundedValue for
                                    ' the row's TransID.
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        If .Item(mRow, flxALCols.ALAmount) = 0 Then .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    Else
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                End If
                                ' Row 1's running output builds on the gross amount and is
                                ' formatted in the company decimals. Each later row builds on this
                                ' output in turn.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                tmpVal = True
                            Else
                                ' For later rows, a GST base comes from GetGSTOnAmount with the
                                ' previous row's output. A new bill always works it out again; in
                                ' edit mode only an empty base is filled, so a loaded base
                                ' survives. Other kinds take the previous output only when their
                                ' base is 0.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                    If Not Me.EditMode Then
                                        .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut))
                                    Else
                                        If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = _ComnFunc.GetGSTOnAmount(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow - 1, flxALCols.OutPut))
                                    End If
                                Else
                                    If Val(.Item(mRow, flxALCols.OnAmount)) = 0 Then .Item(mRow, flxALCols.OnAmount) = Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If
                                ' Unlike row 1, a TDS amount on a later row is always worked out
                                ' again, even when it already holds a value.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), True)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                Else
                                    If .Item(mRow, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        If .Item(mRow, flxALCols.ALAmount) = 0 Then .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    Else
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                    End If
                                End If
                                ' A later row's output builds on the output of the row above.
                                ' Changing an earlier row therefore changes every row below it
                                ' once those rows are recalculated.
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                tmpVal = True
                            End If

                        ' "Amount" expressions also need a gross amount, on any row, not only on
                        ' row 1.
                        Case "Amount".ToUpper
                            If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' Besides clearing the row, the grid's current column is moved
                                ' back to Description so the user can choose again.
                                .Item(mRow, flxALCols.Description) = "" : .Col = flxALCols.Description : tmpVal = False
                                Return tmpVal
                            End If
                            ' As with OnAmount on row 1, a TDS amount is worked out only while it
                            ' is 0; other kinds are always worked out again.
                            If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                If Val(.Item(mRow, flxALCols.ALAmount)) = 0 Then
                                    Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                    Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), True)
                                    .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                            End If
                            ' Row 1's output builds on its own base. A later row builds on the
                            ' previous output when its base is empty and on the gross amount when
                            ' it has one: with gross 5000, a base of 5000 on row 3 gives an output
                            ' from 5000, not from row 2.
                            If mRow = 1 Then
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow, flxALCols.OnAmount), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                tmpVal = True
                            Else
                                If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                                tmpVal = True
                            End If

                        ' In a new bill the base is the entry grid's total pieces; in edit mode
                        ' the loaded base is kept. The amount is base × rate, so 40 pieces at 2.5
                        ' give 100.
                        Case "On Pieces".ToUpper
                            If Not Me.EditMode Then
                                .Item(mRow, flxALCols.OnAmount) = GetTotalPcs()
                            End If
                            Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                            Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                            .Item(mRow, flxALCols.ALAmount) = .Item(mRow, flxALCols.OnAmount) * .Item(mRow, flxALCols.RateAmount)


                            ' Row 1 of a piece charge still needs a gross amount for its output;
                            ' without one the row is cleared as in the other cases.
                            If mRow = 1 Then
                                If Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    .Item(mRow, flxALCols.Description) = "" : tmpVal = False
                                Else
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                End If
                            Else
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                            End If
                            tmpVal = True

                        Case Else
                            ' The base is the amount of the nearest row at or above this one whose
                            ' description equals the expression's first part. For example, a row
                            ' with the expression "FREIGHT;…" takes the amount of the FREIGHT row
                            ' above it when its own base is empty.
                            For I As Integer = mRow To 1 Step -1
                                If .Item(I, flxALCols.Description).ToString.ToUpper = strExp(0).ToUpper Then
                                    tmpOnAmount = True
                                    If Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = .Item(I, flxALCols.ALAmount)
                                    If mRow = 1 Then
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, flx_ETotals.Item(0, "Amount"), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                        tmpVal = True
                                    Else
                                        Dim tmpTransID As Integer = Val(.GetDataDisplay(mRow, flxALCols.TransID))
                                        Dim tmpCalAmt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), strExp, mRow, .Item(mRow, flxALCols.Kind), False)
                                        .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(tmpTransID, tmpCalAmt, conn, COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, .Item(mRow - 1, flxALCols.OutPut), .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), strExp.Length), COMPANY_DESIMALS_FORMAT)
                                        tmpVal = True
                                    End If
                                    Exit For
                                End If
                            Next


                            ' No row with that description was found, so the row is cleared and
                            ' the message names the missing description.
                            If Not tmpOnAmount Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & strExp(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper & "." & vbNewLine & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(mRow, flxALCols.Description) = "" : .Col = flxALCols.Description : tmpVal = False
                            Else
                                tmpVal = True
                            End If
                    End Select
                Else
                    ' An expression with a single part cannot be worked out; it is reported and
                    ' the function returns False.
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            strExp = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return tmpVal
    End Function

    ' (from 049_salereturn/src/salereturnfrm.SaveInBillMaster.vb)
    Private Function GetGrossAmt() As Double
        ' Reads the Amount column of the totals line by name and rounds it through two-decimal
        ' text, so 1234.567 becomes "1234.57" and then 1234.57. It returns 0 when no column is
        ' named Amount.
        GetGrossAmt = 0
        For pCol As Integer = 0 To flx_ETotals.Cols.Count - 1
            If (flx_ETotals.Cols(pCol).Name.ToUpper = "amount".ToUpper) Then
                GetGrossAmt = Format(Val(flx_ETotals.Item(0, pCol)), "#0.00")
                Exit For
            End If
        Next
    End Function

    ' (from 049_salereturn/src/salereturnfrm.SaveInBillMaster.vb)
    Private Function GetHateCode(ByVal pHate As String) As Integer
        ' Blank text gives 0. An unknown name is added to hastemaster under the next GetMaxNo id,
        ' cut to 30 characters and upper-cased, and that new id is returned.
        GetHateCode = 0
        Try
            If Not pHate.Trim.Length = 0 Then
                GetHateCode = Services.GetHasteID(pHate, conn)
                If GetHateCode = 0 Then
                    Using insertCmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand("Insert_Haste", conn)
                        insertCmd.CommandType = CommandType.StoredProcedure
                        ' The id is taken before the insert and is the value returned, so the bill
                        ' refers to the same row the insert creates.
                        GetHateCode = Services.GetMaxNo("hastemaster", "TrnasID", "", conn)
                        insertCmd.Parameters.AddWithValue("pTrnasID", GetHateCode)
                        insertCmd.Parameters.AddWithValue("pHasteDesc", Mid(pHate.Trim.ToUpper, 1, 30).ToUpper)
                        insertCmd.ExecuteNonQuery()
                    End Using
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetHateCode")
        End Try
    End Function

    ' (from 049_salereturn/src/salereturnfrm.SaveInBillMaster.vb)
    Private Function GetNumeralBillNo(Optional ByVal pBillText As String = "") As Integer
        ' TempNumber starts as "0", so Int32.Parse always gets at least one digit and text without
        ' digits gives 0.
        Dim TempNumber As String = "0"
        Dim TempChar As Object
        Try
            ' Keeps only the digits of the trimmed bill text, after a leading "0". For example,
            ' "INV-0042A" becomes "00042", which is 42. Text with no digits gives 0.
            ' An empty pBillText stands for the bill number on screen.
            Dim billText As String = If(pBillText.Trim.Length > 0, pBillText.Trim, txt_Bill.Text.Trim)
            Dim char_length As Integer = billText.Length
            For i As Integer = 1 To char_length
                TempChar = Mid(billText, i, 1)
                If IsNumeric(TempChar) Then TempNumber += CStr(TempChar)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            TempChar = Nothing
        End Try
        Return Int32.Parse(TempNumber)
    End Function

    ' (from 049_salereturn/src/salereturnfrm.SaveBillTransactions.vb)
    ''' <summary>
    ''' Function responsible to get total pcs. from entry grid
    ''' </summary>
    ''' <returns>pcs</returns>
    ''' <remarks></remarks>
    Private Function GetTotalPcs() As Double
        GetTotalPcs = 0
        Try
            ' Without a pcs column the total is 0. Otherwise only rows with a positive item code
            ' count, so a described row that has no code yet is left out.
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

    ' (from 049_salereturn/src/salereturnfrm.SaveBillTransactions.vb)
    ''' <summary>
    ''' Function responsible to get total qty from entry grid
    ''' </summary>
    ''' <returns>qty</returns>
    ''' <remarks></remarks>
    Private Function GetTotalQty() As Double
        GetTotalQty = 0
        Try
            ' Same rule as GetTotalPcs: 0 without a qty column, and only rows with a positive item
            ' code are summed.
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

    ' (from 049_salereturn/src/salereturnfrm.SaveInBillMaster.vb)
    Private Function GetTransporterCode(ByVal pTransporter As String) As Integer
        ' Blank text gives 0. An unknown transporter is added with the next GetMaxNo id, the name
        ' cut to 50 characters and upper-cased, a phone of "0", the current user and today's date,
        ' and that id is returned.
        GetTransporterCode = 0
        Try
            If Not pTransporter.Trim.Length = 0 Then
                GetTransporterCode = Services.GetTransporterID(pTransporter, conn)
                If GetTransporterCode = 0 Then
                    Using insertCmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand("Insert_Transporter", conn)
                        insertCmd.CommandType = CommandType.StoredProcedure
                        GetTransporterCode = Services.GetMaxNo("transportermaster", "TrnasID", "", conn)
                        insertCmd.Parameters.AddWithValue("pTrnasID", GetTransporterCode)
                        insertCmd.Parameters.AddWithValue("pTrnsName", Mid(pTransporter, 1, 50).ToUpper)
                        insertCmd.Parameters.AddWithValue("pTrnsPhone", "0")
                        insertCmd.Parameters.AddWithValue("pUserID", _UserID)
                        insertCmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                        insertCmd.ExecuteNonQuery()
                    End Using
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTransporterCode")
        End Try
    End Function

    ' (from 049_salereturn/src/salereturnfrm.InitializeObjects.vb)
    ''' <summary>
    ''' Returns the index of the next visible column to the right whose cell on currentRow does not
    ''' use the read-only back colour _bckColor. Returns -1 when none is found, and -2 when none is
    ''' found on the last row.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim ColCounter As Integer = -1
        Dim NextCounter As Integer = currentCol + 1
        Dim TOtalCols As Integer = 0
        Try
            With flxGrd
                ' Counts visible columns only.
                For C As Integer = 0 To .Cols.Count - 1
                    If .Cols(C).Visible = True Then
                        TOtalCols = TOtalCols + 1
                    End If
                Next
                ' Returns -1 at once when currentCol lies past the last column.
                If NextCounter > .Cols.Count Then
                    Return ColCounter
                End If
                For Col As Integer = NextCounter To .Cols.Count - 1
                    If .Cols(Col).Visible = True Then
                        ' A visible column counts as editable when its shown back colour on that
                        ' row differs from _bckColor. With column 3 in Wheat and column 4 not, a
                        ' call from column 2 returns 4.
                        If .GetCellRange(currentRow, Col, currentRow, Col).StyleDisplay.BackColor <> _bckColor Then
                            ColCounter = Col
                            Return ColCounter
                        End If
                    End If
                Next
                ' No editable column lies to the right. On the last row -2 is returned so the
                ' caller can tell this case from the -1 of any other row.
                If currentRow = .Rows.Count - 1 Then
                    ColCounter = -2
                End If
            End With
        Catch ex As Exception
            Me.Exceptions(ex.Message, "FindNextEditableCol")
        End Try
        Return ColCounter
    End Function

    ' (from 049_salereturn/src/salereturnfrm.EntryGridEdit.vb)
    Private Function GetColCmbList(ByVal pfldName As String) As String
        ' The list starts with "|" and each value is followed by its own "|", so the values A and
        ' B give "|A|B|". On an exception the list built so far is returned.
        Dim listStr As String = "|"
        Try
            For Each row As DataRow In Services.GetColComboList("btrans", pfldName, conn, _mnuType).Rows
                listStr = listStr & row(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return listStr
    End Function

    ' (from 049_salereturn/src/salereturnfrm.MiscInfoAndBillMaster.vb)
    ''' <summary>Index of the entry grid column named sColName (any case), -1 when there is none.</summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        ' Stays -1 when no column matches. Columns without a name are skipped, and names are
        ' compared without regard to case but without trimming.
        FindColumn = -1
        With flx_Entry
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Name IsNot Nothing AndAlso .Cols(i).Name.ToUpper = sColName.ToUpper Then
                    Return i
                End If
            Next
        End With
    End Function

    ' (from 049_salereturn/src/salereturnfrm.MiscInfoAndBillMaster.vb)
    ''' <summary>
    ''' Expects the generated string as "voucher;bill;id" split on ";". Gen(0) must parse as an
    ''' integer for CInt, and Gen(2) must parse for Integer.Parse.
    ''' </summary>
    Private Sub AutoGenerations()
        ' GenerateVoucherNumber returns "voucher;bill;id" for this menu, company, drive serial and
        ' parent menu. Me.Tag keeps the id from the third part, which btn_Save_Click and
        ' FormClosing hand back through ReleaseVoucherReservation.
        Dim Gen() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn, _parantMenu).Split(";"c)
        If Gen.Length > 0 Then
            ' GeneratedBill keeps the generated bill number apart from the bill box, which the
            ' user may change.
            GeneratedBill = Gen(1)
            txt_VucherNo.Text = Gen(0)
            txt_Bill.Text = GeneratedBill
            Me.Tag = Integer.Parse(Gen(2))
            ' The window title shows the menu name and the generated voucher number.
            Me.Text = "New Sale of " & _mnuName & " [ Voucher " & Gen(0) & " ]"
            _ComnFunc.MoveBetweenVouchers(0, comfunc.MoveTo.NavigateVoucher, CInt(Val(txt_VucherNo.Text)), _mnuType, _CompanyID, CInt(Me.Tag), _DSerial, conn, btn_Previous, btn_Next, Nothing, Nothing)
        Else
            Exceptions("Could not generate Voucher Number at this time." + vbCrLf + "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    ''' <summary>
    ''' The voucher number reserved for the next bill (and an edit-mode reservation) is given back
    ''' when the window closes, as the purchase pad does, so the next window takes that number.
    ''' </summary>
    Private Sub salesfrm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Without an open connection nothing can be released, so closing such a window does
        ' nothing here. Val("" & Tag) turns an unset Tag into 0.
        If conn Is Nothing OrElse conn.State <> ConnectionState.Open Then Exit Sub
        Services.ReleaseVoucherReservation(CInt(Val("" & Me.Tag)), _DSerial, conn)
        Services.ReleaseEditModeReserveations(CInt(Val("" & Me.Tag)), _DSerial, _mnuType, conn)
    End Sub

    ' (from 049_salereturn/src/salereturnfrm.New.vb)
    ''' <summary>
    ''' ErrGeneratedIN names where the error arose and is shown in brackets above the message text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        ' Every Catch in this file reports through here. The modal message box blocks the screen
        ' until the user presses OK, so a failing loop shows one box per failure.
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ' (from 047_salechallan/src/SaleChallanForm.SaleOrders.vb)
    Sub SetTakaGrd()
        Dim itemscount As Integer
        Dim _Width As Integer = 0
        Try
            ' grdpbill holds the 19 column indexes of the pending bill list; flx_purbills below is
            ' set up with that many columns.
            With grdpbill
                .SrNo = 0   '*-=> srno
                .sel = 1    '*-=> sel
                .billdt = 2 '*-=> date
                .voucher = 3 '*-=> voucher
                .billno = 4    '*-=> ENTRY billno
                .party = 5    '*-=> party
                .Gross = 6    '*-=>gross amount
                .menu = 7    '*-=> menu
                .billid = 8    '*-=>billid
                .color = 9
                .trsporter = 10
                .desti = 11
                .accode = 12
                .broker = 13
                .brokerid = 14
                .haste = 15
                .remarks = 16
                .dhara = 17
                .packrate = 18
            End With
            With flx_purbills
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row

                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 19
                .Cols.Fixed = 1

                .Item(0, grdpbill.SrNo) = "Sr.No"
                .Item(0, grdpbill.sel) = "Select"
                .Item(0, grdpbill.billdt) = "Date"
                .Item(0, grdpbill.voucher) = "Voucher"
                .Item(0, grdpbill.billno) = "Bill"
                .Item(0, grdpbill.party) = "Party"
                .Item(0, grdpbill.Gross) = "Gross Amt."
                .Item(0, grdpbill.menu) = "Menu"
                .Item(0, grdpbill.billid) = "billid"             'hidden
                .Item(0, grdpbill.color) = "color"               'hidden

                .Cols(grdpbill.SrNo).Width = 45
                .Cols(grdpbill.sel).Width = 45
                .Cols(grdpbill.voucher).Width = 80
                .Cols(grdpbill.billno).Width = 80
                .Cols(grdpbill.billdt).Width = 70
                ' The party column starts at width 0 and is widened at the end so that it fills
                ' whatever width the other columns leave.
                .Cols(grdpbill.party).Width = 0
                .Cols(grdpbill.Gross).Width = 100
                .Cols(grdpbill.menu).Width = 110
                .Cols(grdpbill.billid).Visible = False
                .Cols(grdpbill.color).Visible = False
                .Cols(grdpbill.accode).Visible = False
                .Cols(grdpbill.trsporter).Visible = False
                .Cols(grdpbill.desti).Visible = False
                .Cols(grdpbill.broker).Visible = False
                .Cols(grdpbill.brokerid).Visible = False
                .Cols(grdpbill.haste).Visible = False
                .Cols(grdpbill.remarks).Visible = False
                .Cols(grdpbill.dhara).Visible = False
                .Cols(grdpbill.packrate).Visible = False
                .Cols(grdpbill.sel).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            End With

            ' The taka grid copies the entry grid's columns in order and adds a Boolean SEL column
            ' straight after SRNO, so every column after SRNO sits one index later than in
            ' flx_Entry.
            With flx_taka_Entry
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                For cols As Integer = 0 To flx_Entry.Cols.Count - 1
                    Select Case flx_Entry.Cols(cols).Name.ToUpper
                        Case "SRNO"
                            itemscount = .Cols.Add().Index
                            .Cols(itemscount).Name = flx_Entry.Cols(cols).Name
                            .Cols(itemscount).Format = flx_Entry.Cols(cols).Format
                            .Cols(itemscount).Width = 45
                            .Item(0, itemscount) = flx_Entry.Item(0, cols)
                            itemscount = .Cols.Add().Index
                            .Cols(itemscount).Name = "SEL"
                            .Cols(itemscount).DataType = GetType(Boolean)
                            .Cols(itemscount).Width = 45
                            .Item(0, itemscount) = "Select"
                        Case Else
                            itemscount = .Cols.Add().Index
                            .Cols(itemscount).Name = flx_Entry.Cols(cols).Name
                            .Cols(itemscount).DataType = flx_Entry.Cols(cols).DataType
                            .Cols(itemscount).Format = flx_Entry.Cols(cols).Format
                            .Cols(itemscount).Visible = flx_Entry.Cols(cols).Visible
                            .Cols(itemscount).Width = flx_Entry.Cols(cols).Width
                            .Cols(itemscount).StyleDisplay.BackColor = flx_Entry.Cols(cols).StyleDisplay.BackColor
                            .Cols(itemscount).UserData = flx_Entry.Cols(cols).UserData

                            .Item(0, itemscount) = flx_Entry.Item(0, cols)

                            ' A column whose UserData holds "|"-separated text is hidden when the
                            ' fifth part is 0.
                            If Not IsNothing(.Cols(itemscount).UserData) Then
                                If .Cols(itemscount).UserData.ToString.Contains("|") Then
                                    Dim arr() As String = .Cols(itemscount).UserData.ToString.Split("|"c)
                                    If Val(arr(4)) = 0 Then .Cols(itemscount).Visible = False
                                End If
                            End If
                    End Select
                Next
                .Cols.Fixed = 1
            End With


            ' The taka grid, the order panel and the pending bill list are made as wide as the
            ' visible taka columns plus 20 pixels. Close is then placed 3 pixels from the panel's
            ' right edge and OK 2 pixels to its left.
            For cols As Integer = 0 To flx_taka_Entry.Cols.Count - 1
                If flx_taka_Entry.Cols(cols).Visible Then _Width += flx_taka_Entry.Cols(cols).Width
            Next

            flx_taka_Entry.Width = _Width + 20
            pnl_odr_lst.Width = flx_taka_Entry.Width
            flx_purbills.Width = flx_taka_Entry.Width

            btn_o_close.Left = pnl_odr_lst.Width - btn_o_close.Width - 3
            btn_o_ok.Left = btn_o_close.Left - btn_o_ok.Width - 2

            _Width = 0
            For cols As Integer = 0 To flx_purbills.Cols.Count - 1
                If flx_purbills.Cols(cols).Visible Then _Width += flx_purbills.Cols(cols).Width
            Next
            ' The visible bill list columns other than party total 530 pixels, so a list 800
            ' pixels wide gives the party column 800 − 530 − 20 = 250.
            flx_purbills.Cols(grdpbill.party).Width = flx_purbills.Width - _Width - 20
        Catch ex As Exception
            Exceptions(ex.Message, "SetTakaGrd")
        End Try
    End Sub

    ' (from 047_salechallan/src/SaleChallanForm.EntryGridColumns.vb)
    Private Sub SetUnitList(ByVal mCol As Integer)

        Dim mSQL As String = ""

        Try
            Dim mList As String = ""
            ' The unit combo list is built from the names of the Units enumeration, each followed
            ' by "|", so names A and B give "A|B|".
            Dim items As String() = [Enum].GetNames(GetType(Enumerations.Units))
            For Each it In items
                mList = mList & it & "|"
            Next
            flx_Entry.Cols(mCol).ComboList = mList
        Catch ex As Exception
            Exceptions(ex.Message, "SetUnitList")
        Finally
            ' The cursor is reset even though this method never sets the wait cursor itself.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ' (from 092_GARRETRAPurchases/src/purchasefrm.InitializeObjects.vb)
    ''' <summary>
    ''' An acid of 0 always hides the panel, whatever mshow is.
    ''' </summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, ByVal acid As Integer)
        Try
            ' An acid of 0 hides the panel whatever mshow asks for.
            If acid = 0 Then
                pnl_acinfo.Visible = False
            Else
                If mshow Then
                    GetAcInfo(acid, conn)
                    ' The panel is placed 2 pixels right of the active control's left edge and 5
                    ' pixels below its bottom, so it relies on a control having focus.
                    pnl_acinfo.Left = ActiveControl.Left + 2
                    pnl_acinfo.Top = ActiveControl.Top + ActiveControl.Height + 5
                    pnl_acinfo.Visible = True
                Else
                    pnl_acinfo.Visible = False
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        End Try

    End Sub
    ' (from 049_salereturn/src/salereturnfrm.SaveInBillMaster.vb)
    Private Function AddItem(ByVal mrow As Integer) As Integer
        AddItem = 0
        Dim SqlText As String = ""
        Dim PER As String = ""
        Try
            ' Items are created only when the company option CO_ADD_NW_ITM_SALE_ENT is "1".
            ' Otherwise AddItem returns 0, and SaveBillTransactions then skips the row.
            If APP_OPTIONS.CO_ADD_NW_ITM_SALE_ENT = "1" Then
                If SearchColumns("PER") Then
                    ' The unit is "MTRS" only for "M"; any other value, blank included, becomes
                    ' "PCS". Without a PER column the unit stays empty.
                    PER = flx_Entry.GetDataDisplay(mrow, "per").ToUpper
                    Select Case PER
                        Case "M"
                            PER = "MTRS"
                        Case Else
                            PER = "PCS"
                    End Select
                End If
                ' An item already in the master under the same name as the row's description is
                ' reused rather than added again.
                AddItem = Services.EntryExist("itemmaster", "ITEMNAME", flx_Entry.GetDataDisplay(mrow, "desc1"), conn, False)
                If AddItem <= 0 Then
                    AddItem = Services.GetMaxNo("itemmaster", "TRNASID")
                    ' The name is cut to 40 characters by GetStringToSave, and the rate is written
                    ' with the invariant culture, so its decimal point is "." whatever the
                    ' machine's locale.
                    SqlText = "INSERT INTO itemmaster (TRNASID,ITEMNAME,ITEMSALERATE,PER) VALUES (" & AddItem.ToString & ",'" & (validator.GetStringToSave(flx_Entry.GetDataDisplay(mrow, "desc1"), 40, True)) & "'," & Val(flx_Entry.GetDataDisplay(mrow, "rate")).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & PER & "');"
                    Services.ExecuteQuery(SqlText, True, conn)
                End If
                ' Writing the code back into the row lets later totals and saves treat the row as
                ' a coded item.
                flx_Entry.Item(mrow, "itemcode") = Val(AddItem)
            End If
        Catch ex As Exception
            AddItem = 0
            Exceptions(ex.Message, "AddItem")
        End Try
    End Function

    ' (from 092_GARRETRAPurchases/src/purchasefrm.InitializeObjects.vb)
    Private Sub GetAcInfo(ByVal acid As Integer, ByVal conn As MySql.Data.MySqlClient.MySqlConnection)
        Try
            ' Each returned row overwrites the labels, so with several rows the last one is shown.
            ' A DBNull address becomes empty text, and dhara and interest are shown with two
            ' decimals.
            For Each row As DataRow In Services.GetAccountMasterShower(acid, conn).Rows
                With row
                    lbl_party.Text = row("ACNAME")
                    LBL_ADDRESS.Text = IIf(IsDBNull(row("ADDRESS")), "", row("ADDRESS"))
                    LBL_CODE.Text = row("CODE")
                    lbl_pan.Text = row("PAN")
                    lbl_tin.Text = row("AcExiseNO")
                    LBL_BROKER.Text = row("BROKER")
                    lbl_trans.Text = row("TRANS")
                    lbl_phone.Text = row("PHONE")
                    lbl_remarks.Text = row("AcTERMS").ToString.Trim.ToUpper
                    lbl_INF_dhara.Text = Val(row("AcDHARA")).ToString("0.00")
                    lbl_intrate.Text = Val(row("int_perc")).ToString("0.00")
                End With
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetAcInfo")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Opens the sales invoice screen on its own connection to DataBaseName for the company, year
    ''' ("from-to") and user, with the entry pad template EPTID; pREFERENCE_ACCOUNT is the menu's
    ''' reference account and CoNature the company's nature of business (AGENCY... picks the agency
    ''' challan query). pCurrentYearEntry marks an entry made in the current year.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer,
                   ByVal EPTID As Integer, ByVal pREFERENCE_ACCOUNT As Integer, ByVal CoNature As String, ByVal pCurrentYearEntry As Boolean)
        InitializeComponent()
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        LOADING = False
        _PARTYNAME = ""
        _parantMenu = 0
        PACK_RATE = 0
        ' Amounts are formatted with no decimals until ShowMeNow or EditMeNow builds the company's
        ' format.
        COMPANY_DESIMALS_FORMAT = "0"
        ALLOW_DESPATCH_DETAILS = True
        MERGE_SIMILAR_ENTRIES = False
        DTBLE_ITEMS = New DataTable
        DTBLE_DSUBLIST = New DataTable
        BARCODE_ENTRY = False
        SINGLE_ACCOUNT_POSTING = False
        PARTYWISE_ITEMS = False
        ACCOUNT_AUTO_CASTING = False
        REPEAT_PARTY_ACCOUNT = False
        ROUNDOFF_NET_AMT = False
        ITEMWISE_VAT_POSTING = False
        ITEMWISE_VAT = False
        ITEMWISE_VAT_TABLE = New DataTable
        REFERENCE_AC_ID = pREFERENCE_ACCOUNT
        DATA_SAVING_TABLE = ""
        DATA_GETTING_TABLE = ""
        EPT_NATURE = ""
        LISTERTYPE = ""
        ENTRY_STYLE = ""
        BTRANS_TRANS_IDS = ""
        RATE_LVL_ENBLED = False
        ' A Nothing company nature is kept as empty text, so later string tests on it do not fail.
        _CoNature = If(CoNature, "")
        _currentyearentry = pCurrentYearEntry
        _ewaygen = "0"
        _ComnFunc = New GARRETRA.Common.comfunc
        _CTRL_BIND = New GARRETRA.Common.ControlBindings
        DataSaver = New GARRETRA.Common.DataSaver
        EvaluatEv = New ExpressionEv.ComputeExpressions
        ' Services is bound to DataBaseName and also supplies the connection string for conn just
        ' below.
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        validator = New GARRETRA.Validators.verify
        ' One connection is opened for the form's life; every lookup and save below uses it.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        _DatabaseName = DataBaseName
        _AcYear = AcYear
        _CompanyID = CompanyID
        _UserID = UserID
        ShowMessageIfReservered = True
        ' The C: drive serial goes with every voucher number generation and reservation.
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        GeneratedBill = ""
        _EPTemplateID = EPTID
        _mnuAccountName = ""
        _mnuMasterAcID = 0
        _SDays = 0
        CopiedString = ""
        _mnuType = 0
        _mnuName = ""
        _TDSPercentage = 0
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        _BrokerCode = 0
        FirstRun_for_textChange_AccountList = True
        EditMode = False
        ' Wheat marks read-only cells: SetFlexGridAppearance paints with it, and
        ' FindNextEditableCol skips cells of this colour.
        _bckColor = Color.Wheat
        PARENT_FORM = ParentFrm
        ' The form opens as an MDI child of ParentFrm.
        MdiParent = ParentFrm
        dsBills = New DataSet
        AddLessDSet = New DataSet
        ' The schema table starts empty and is filled on each save by btn_Save_Click.
        SchemaDataTable = New DataTable
        ' Built last: it needs the company, the year and the open connection set above.
        APP_OPTIONS = New GARRETRA.Options.GetOption(_CompanyID, _AcYear, conn, "defaultsas")
    End Sub

    ''' <summary>
    ''' Opens the screen for a new invoice of the menu (name, menu account, menu type and account
    ''' name, parent menu, e-way setting). A party given by name and id is put on the bill.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String,
                         ByVal parantMenu As Integer, ByVal ewaygen As String, ByVal PartyName As String, ByVal PartyID As Integer)
        _mnuAccountName = MenuAcName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuName = MenuName
        _parantMenu = parantMenu
        ' A Nothing e-way setting is stored as "0".
        _ewaygen = If(ewaygen, "0")
        EditMode = False
        ' The format has one zero per decimal place the company uses, so a company with 2 decimals
        ' gives "0.00".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        ' If the objects cannot be set up, the screen is closed before any data is loaded.
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        If RefreshAllData(EumRefresh.All) = True Then
            ' A new bill starts on today's date with the menu's account, and with the given party
            ' when an id above 0 is passed.
            txtmsk_Date.Text = Now.Date.ToString
            txt_MainAc.Text = _mnuAccountName
            txt_MainAc.Tag = _mnuMasterAcID
            If PartyID > 0 Then
                txt_Account.Text = PartyName
                txt_Account.Tag = PartyID
            End If
            ShowCurrentBalances(_mnuMasterAcID, False)
            ' The rate level starts at the first level, where PrepareToNewBill leaves it for the
            ' next bill (changing it later re-rates the lines on screen).
            CMB_RATE_LVL.SelectedIndex = 0
            ' The voucher and bill numbers are generated only after the data has loaded and the
            ' accounts are set.
            AutoGenerations()
            ' A grid handed over by the copy option (ITEM_GRID) fills the new bill's items.
            If COPY_GRD IsNot Nothing Then CopyItemsFromGrid(COPY_GRD)
            ' The screen is shown only after the numbers and any copied items are in place.
            Me.Show()
        Else
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens a saved invoice by menu type and voucher number. pShow shows the screen once loaded;
    ''' pShowMessageIfReserved tells the user when the bill cannot be opened; pTransIDs ("id;id")
    ''' are item rows to highlight; pLoadingFromOutside makes Close shut the screen; pEwayGen is the
    ''' menu's e-way setting.
    ''' </summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal BillVoucherNo As Integer, ByVal pShow As Boolean, ByVal pShowMessageIfReserved As Boolean,
                         ByVal pTransIDs As String, ByVal pLoadingFromOutside As Boolean, ByVal pEwayGen As String)
        ' Edit mode changes how several calculations behave, for example CalculateAddLessValue
        ' keeps loaded bases instead of working them out again.
        EditMode = True
        _mnuType = MenuType
        _ewaygen = If(pEwayGen, "0")
        BTRANS_TRANS_IDS = If(pTransIDs, "")
        _LoadingFromOutside = pLoadingFromOutside
        ShowMessageIfReservered = pShowMessageIfReserved
        txt_VucherNo.Text = BillVoucherNo.ToString
        ' New data sets make sure the add/less data and schema of a bill opened earlier in this
        ' window do not carry over.
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        ' The menu name and its book account come from the menu data. When the menu is not found
        ' the earlier values stay.
        Dim menu As DataTable = _ComnFunc.GetMenuTypeData(MenuType, conn)
        If menu.Rows.Count > 0 Then
            _mnuName = menu.Rows(0)("menu_name").ToString
            _mnuMasterAcID = CInt(Val(menu.Rows(0)("book_id").ToString))
            _mnuAccountName = Services.GetAccountName(_mnuMasterAcID, conn)
        End If
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        If RefreshAllData(EumRefresh.All) = True Then
            txt_MainAc.Text = _mnuAccountName
            txt_MainAc.Tag = _mnuMasterAcID
            ' When the bill loads but pShowMessageIfReserved is False, a failed load shows no
            ' message and the screen is neither shown nor closed here.
            If PrepareToLoadExistedBill() = True Then
                Me.Text = "Sale of " & _mnuName & " [ Voucher " & txt_VucherNo.Text & " ]"
                If pShow Then Me.Show()
            ElseIf ShowMessageIfReservered = True Then
                MessageBox.Show("Could not load Bill. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
            End If
        Else
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End If
    End Sub

    ''' <summary>Copies the item rows of another entry grid into this bill's grid, column by column name.</summary>
    Private Sub CopyItemsFromGrid(ByVal pGrid As C1FlexGrid)
        ' Row 0 of the source grid is the header and is skipped. Each source row is added as a new
        ' entry row, copying only the columns both grids share by name.
        For r As Integer = 1 To pGrid.Rows.Count - 1
            Dim nr As Integer = flx_Entry.Rows.Add().Index
            For c As Integer = 0 To pGrid.Cols.Count - 1
                Dim nm As String = pGrid.Cols(c).Name
                If nm IsNot Nothing AndAlso nm.Length > 0 AndAlso flx_Entry.Cols.Contains(nm) Then flx_Entry(nr, nm) = pGrid(r, c)
            Next
            ' Each copied row's formulas and totals are worked out at once, and the net amount
            ' once after all rows.
            EvaluatateFormulaAndTotals(nr)
        Next
        CalculateNETAmount(True)
    End Sub

    ''' <summary>The grid form of SetGrdColDataType: sets the column's type, format and alignment on pGrid.</summary>
    Private Sub SetGrdColDataType(ByVal pGrid As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With pGrid
            ' Only the first three letters of the type decide. "double(12,3)" with pDecimals 3
            ' gives a Double column formatted "0.000", "tinyint" gives a centred Boolean, and any
            ' other type gives left-aligned text.
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "INT"
                    .Cols(mCol).DataType = GetType(Integer)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "DOU"
                    .Cols(mCol).DataType = GetType(Double)
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "TIN"
                    .Cols(mCol).DataType = GetType(Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    ''' <summary>The voucher number of a bill (billmaster), 0 when it is not found.</summary>
    Private Function GetVoucherNo(ByVal pBillID As Integer) As Integer
        Try
            Using cmd As New MySqlCommand("select voucherno from billmaster where trnasid=@id;", conn)
                cmd.Parameters.AddWithValue("@id", pBillID)
                ' A missing row or a NULL voucher gives "", which Val turns into 0.
                Return CInt(Val("" & cmd.ExecuteScalar()))
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetVoucherNo")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The amount received with the bill in advance (billmaster.py_recd_amt), which the printed net
    ''' amount leaves out; 0 for a new bill.
    ''' </summary>
    Private Function GetAdvanceAmount() As Double
        Try
            ' A new bill has no Tag id, so 0 is returned without a query.
            If Val(txt_Bill.Tag) <= 0 Then Return 0
            Using cmd As New MySqlCommand("select py_recd_amt from billmaster where trnasid=@id;", conn)
                cmd.Parameters.AddWithValue("@id", Val(txt_Bill.Tag))
                Return Val("" & cmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAdvanceAmount")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Tax and invoice type boxes follow the company options (show tax type, show invoice type):
    ''' shown and usable only when switched on.
    ''' </summary>
    Private Sub SetTAXObjects()
        TAX_TYPE_ENABLE = IsOptionOn(APP_OPTIONS.CO_SHOW_TAX_TYPE)
        INV_TYPE_ENABLE = IsOptionOn(APP_OPTIONS.CO_SHOW_INV_TYPE)
        lbl_taxtype.Visible = TAX_TYPE_ENABLE : cmb_taxtype.Visible = TAX_TYPE_ENABLE
        lbl_invtype.Visible = INV_TYPE_ENABLE : cmb_invtype.Visible = INV_TYPE_ENABLE
        ' When the invoice type is on but nothing is chosen, the first type is selected so a value
        ' is always saved.
        If INV_TYPE_ENABLE AndAlso cmb_invtype.SelectedIndex < 0 AndAlso cmb_invtype.Items.Count > 0 Then cmb_invtype.SelectedIndex = 0
    End Sub

    Private Shared Function IsOptionOn(ByVal pValue As String) As Boolean
        ' "1", "Y" and "YES" count as on, in any case and with spaces trimmed; Nothing or any
        ' other text, "TRUE" included, counts as off.
        Dim v As String = If(pValue, "").Trim.ToUpper
        Return v = "1" OrElse v = "Y" OrElse v = "YES"
    End Function

    ''' <summary>The purchase dhara list (party sub list) is offered when the company works with several dharas.</summary>
    Private Sub SetPartySubList()
        DHARA_SUB_LIST_ENBL = IsOptionOn(APP_OPTIONS.CO_ENBL_MULTI_DHARA)
        ' This only hides the dhara list when the option is off; ShowPurDharaList decides when it
        ' is shown.
        If Not DHARA_SUB_LIST_ENBL Then gp_pur_detls.Visible = False
    End Sub

    ''' <summary>Salesman, terms and catalogue boxes follow the company's sale options.</summary>
    Private Sub SetSalesManTerms()
        ENBL_SALES_MAN = IsOptionOn(APP_OPTIONS.CO_SALE_SHOW_SLMAN)
        ENBL_TERMS = IsOptionOn(APP_OPTIONS.CO_SALE_SHOW_TERMS)
        ' The catalogue option is only stored here and changes no control.
        CATLOG_ENBL = IsOptionOn(APP_OPTIONS.CO_SALE_ENBL_CATLOG)
        lbl_sale_man.Visible = ENBL_SALES_MAN : cmb_sale_man.Visible = ENBL_SALES_MAN
        lbl_terms.Visible = ENBL_TERMS : cmb_terms.Visible = ENBL_TERMS
    End Sub

    ''' <summary>Fills the salesman list (salesman.sname) and the terms list (terms used on earlier bills).</summary>
    Private Sub SetSManTermsData()
        Try
            ' Both lists are cleared first, so calling this again does not add the names twice.
            cmb_sale_man.Items.Clear()
            cmb_terms.Items.Clear()
            If ENBL_SALES_MAN Then
                For Each r As DataRow In _ComnFunc.GetData("select sname from salesman where sname<>'' order by sname;", conn, False).Rows
                    cmb_sale_man.Items.Add(r("sname").ToString)
                Next
            End If
            If ENBL_TERMS Then
                For Each r As DataRow In _ComnFunc.GetData("select distinct terms from billmaster where terms<>'' order by terms;", conn, False).Rows
                    cmb_terms.Items.Add(r("terms").ToString)
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetSManTermsData")
        End Try
    End Sub

    ''' <summary>Shows the purchase dhara list beside the add/less grid (when it is in use and holds rows), or hides it.</summary>
    Private Sub ShowPurDharaList(ByVal pShow As Boolean)
        ' The list is shown only when asked for, when the option is on and when it holds at least
        ' one row below its header.
        If pShow AndAlso DHARA_SUB_LIST_ENBL AndAlso flx_pur_detls.Rows.Count > 1 Then
            gp_pur_detls.Visible = True
            gp_pur_detls.BringToFront()
        Else
            gp_pur_detls.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lays out the design sub list grid and its total line: serial, design, pieces, quantity per
    ''' piece, total quantity and the taka (entry row) the lines belong to; the sub list table takes
    ''' the same columns in the same order.
    ''' </summary>
    Private Sub SetSubGrds()
        Try
            ' Names and captions are parallel arrays; index i in one belongs to index i in the
            ' other.
            Dim names() As String = {"srno", "desg", "pcs", "qty", "tqty", "taka"}
            Dim captions() As String = {"Sr.", "Design", "Pcs", "Qty", "Total Qty", "Taka"}
            For Each g As C1FlexGrid In {flx_subLsts, flx_subl_tot}
                g.Cols.Count = names.Length
                g.Cols.Fixed = 0
                For i As Integer = 0 To names.Length - 1
                    g.Cols(i).Name = names(i)
                    g.Cols(i).Caption = captions(i)
                    ' Columns 2 to 4 (pcs, qty, tqty) hold numbers, and the rest hold text.
                    g.Cols(i).DataType = If(i >= 2 AndAlso i <= 4, GetType(Double), GetType(String))
                Next
                ' The taka column only ties a line to its entry row and is not shown.
                g.Cols("taka").Visible = False
            Next
            flx_subLsts.Rows.Count = 1
            ' The total line has no fixed row, so its single row is a data row that SetSubLstTot
            ' writes into.
            flx_subl_tot.Rows.Fixed = 0
            flx_subl_tot.Rows.Count = 1
            If DTBLE_DSUBLIST Is Nothing Then DTBLE_DSUBLIST = New DataTable
            ' The table's columns are added only when it has none, upper-cased and all as text, in
            ' the same order as the grid columns.
            If DTBLE_DSUBLIST.Columns.Count = 0 Then
                For Each n As String In names
                    DTBLE_DSUBLIST.Columns.Add(n.ToUpper, GetType(String))
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetSubGrds")
        End Try
    End Sub

    ''' <summary>Totals the design sub list's pieces and quantities into its total line.</summary>
    Private Sub SetSubLstTot()
        Try
            Dim pcs As Double = 0, tqty As Double = 0
            ' Sums from row 1, below the header. Val of the shown text makes blank cells 0.
            For r As Integer = 1 To flx_subLsts.Rows.Count - 1
                pcs += Val(flx_subLsts.GetDataDisplay(r, "pcs"))
                tqty += Val(flx_subLsts.GetDataDisplay(r, "tqty"))
            Next
            flx_subl_tot(0, "pcs") = pcs
            flx_subl_tot(0, "tqty") = tqty
        Catch ex As Exception
            Exceptions(ex.Message, "SetSubLstTot")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the design sub list of one taka (entry row) titled with its design, loaded from what
    ''' was entered before, or closes it.
    ''' </summary>
    Private Sub ShowDesignSubLister(ByVal pShow As Boolean, ByVal pTitle As String, ByVal pTaka As Integer)
        Try
            If pShow Then
                ' The panel's Tag keeps the taka number, so later handling knows which entry row
                ' the lines belong to.
                pnl_dsub_title.Tag = pTaka
                lbl_dlist_title.Text = pTitle
                LoadDesignSubLst(pTaka, pTitle)
                pnl_dsg_sblst.Visible = True
                pnl_dsg_sblst.BringToFront()
                flx_subLsts.Focus()
            Else
                pnl_dsg_sblst.Visible = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowDesignSubLister")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the bill's extra add/less amounts (packing, patti, chattai, bardan, bethan, plastic,
    ''' hamali, mukadami, postage, freight, others), starting from those saved on the bill, and
    ''' returns them with their TOTAL in one row; Nothing when the user cancels.
    ''' </summary>
    Private Function ShowExtraAddLess(ByVal pBillID As Integer) As DataTable
        ' These names are both the captions of the dialog and billmaster column names; the select
        ' below reads exactly these columns.
        Dim names() As String = {"PACKING", "PATTI", "CHATTAI", "BARDAN", "BETHAN", "PLASTIC", "HAMALI", "MUKADAMI", "POSTAGE", "FREIGHT", "OTHERS"}
        Dim tbl As New DataTable
        For Each n As String In names
            tbl.Columns.Add(n, GetType(Double))
        Next
        tbl.Columns.Add("TOTAL", GetType(Double))
        Dim row As DataRow = tbl.NewRow()
        For Each n As String In names
            row(n) = 0.0
        Next
        Try
            ' Saved amounts are loaded only for a bill id above 0. When no row is found every
            ' amount stays 0.
            If pBillID > 0 Then
                Using da As New MySqlDataAdapter("select " & String.Join(",", names) & " from billmaster where trnasid=@id;", conn)
                    da.SelectCommand.Parameters.AddWithValue("@id", pBillID)
                    Dim saved As New DataTable
                    da.Fill(saved)
                    If saved.Rows.Count > 0 Then
                        For Each n As String In names
                            row(n) = Val("" & saved.Rows(0)(n).ToString)
                        Next
                    End If
                End Using
            End If
            Using dlg As New Form
                dlg.Text = "Extra Add/Less"
                dlg.FormBorderStyle = FormBorderStyle.FixedDialog
                dlg.StartPosition = FormStartPosition.CenterParent
                ' The height grows by 26 pixels per amount: for the 11 amounts it is 30 + 286 + 40
                ' = 356 pixels.
                dlg.ClientSize = New Size(260, 30 + names.Length * 26 + 40)
                Dim boxes As New Dictionary(Of String, TextBox)
                For i As Integer = 0 To names.Length - 1
                    dlg.Controls.Add(New Label With {.Text = names(i), .Left = 10, .Top = 12 + i * 26, .Width = 100})
                    Dim tb As New TextBox With {.Left = 120, .Top = 10 + i * 26, .Width = 120, .Text = CDbl(row(names(i))).ToString("0.00")}
                    boxes(names(i)) = tb
                    dlg.Controls.Add(tb)
                Next
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Left = 80, .Top = 20 + names.Length * 26}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Left = 165, .Top = 20 + names.Length * 26}
                dlg.Controls.Add(ok) : dlg.Controls.Add(cancel)
                dlg.AcceptButton = ok : dlg.CancelButton = cancel
                ' Cancel, or closing the dialog, returns Nothing and leaves the saved amounts
                ' untouched.
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
                Dim total As Double = 0
                For Each n As String In names
                    ' Val reads each box, so text that is not a number counts as 0. Amounts of 10,
                    ' 25.5 and 0 give a TOTAL of 35.5.
                    row(n) = Val(boxes(n).Text)
                    total += CDbl(row(n))
                Next
                row("TOTAL") = total
            End Using
            tbl.Rows.Add(row)
            Return tbl
        Catch ex As Exception
            Exceptions(ex.Message, "ShowExtraAddLess")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' A colour for a pending bill's rows as its code: for HTML a light colour "#RRGGBB" whose hue
    ''' follows pValue (degrees; each next bill is 72 further on), for KnownColor the known colour
    ''' of that number, for Name the colour's name.
    ''' </summary>
    Private Function GenerateARGB(ByVal pType As ColorType, ByVal pValue As String) As String
        ' Val makes a non-numeric value 0, which picks the first known colour or a hue of 0.
        Dim n As Integer = CInt(Val(pValue))
        Select Case pType
            Case ColorType.KnownColor
                Dim known() As KnownColor = CType([Enum].GetValues(GetType(KnownColor)), KnownColor())
                ' The index wraps around the list of known colours, and a negative number uses its
                ' absolute value.
                Return Color.FromKnownColor(known(Math.Abs(n) Mod known.Length)).ToArgb.ToString
            Case ColorType.Name
                ' A colour built from an ARGB number is not a named colour, so its Name is its
                ' hexadecimal ARGB text.
                Return Color.FromArgb(CInt(Val(pValue))).Name
            Case Else
                ' A pale colour (lightness 85%, saturation 60%) of hue n, so the text stays readable.
                Dim h As Double = (Math.Abs(n) Mod 360) / 60.0
                Dim c As Double = (1 - Math.Abs(2 * 0.85 - 1)) * 0.6
                Dim x As Double = c * (1 - Math.Abs(h Mod 2 - 1))
                Dim m As Double = 0.85 - c / 2
                Dim rgb() As Double
                Select Case CInt(Math.Floor(h))
                    Case 0 : rgb = {c, x, 0}
                    Case 1 : rgb = {x, c, 0}
                    Case 2 : rgb = {0, c, x}
                    Case 3 : rgb = {0, x, c}
                    Case 4 : rgb = {x, 0, c}
                    Case Else : rgb = {c, 0, x}
                End Select
                Return ColorTranslator.ToHtml(Color.FromArgb(CInt((rgb(0) + m) * 255), CInt((rgb(1) + m) * 255), CInt((rgb(2) + m) * 255)))
        End Select
    End Function

    ''' <summary>
    ''' Brings the items of a pending (challan/purchase) bill into this invoice: each item row
    ''' (btrans) becomes an entry row, taking the values of the columns the entry grid shares with
    ''' btrans, marked with the bill (PUR_BILL_ID) and coloured with the bill's colour. Rows of that
    ''' bill already in the grid are not added again.
    ''' </summary>
    Private Sub LoadBillItems(ByVal pBillID As Object, ByVal pRow As Integer, ByVal pColor As Object, ByVal pReferenceAcID As Integer)
        Try
            ' A bill whose rows are already in the grid is not loaded again.
            If Check_Bill_Sele_onLoad(pBillID) Then Exit Sub
            Dim items As New DataTable
            Using da As New MySqlDataAdapter("select * from btrans where billtransid=@id order by trnasid;", conn)
                da.SelectCommand.Parameters.AddWithValue("@id", Val(pBillID))
                da.Fill(items)
            End Using
            Dim style As CellStyle = Nothing
            If pColor IsNot Nothing AndAlso pColor.ToString.Length > 0 Then
                ' Each bill gets a grid style named after its id, coloured with the HTML colour
                ' code passed in, so its rows stand out from other bills' rows.
                style = flx_Entry.Styles.Add("bill" & Val(pBillID).ToString)
                style.BackColor = ColorTranslator.FromHtml(pColor.ToString)
            End If
            With flx_Entry
                .Redraw = False
                ' A single empty row left for entry is used first.
                Dim lastEmpty As Boolean = .Rows.Count = 2 AndAlso Val(.GetDataDisplay(1, "itemcode")) = 0
                For Each it As DataRow In items.Rows
                    Dim r As Integer = If(lastEmpty, 1, .Rows.Add().Index)
                    lastEmpty = False
                    ' Column 0 is the fixed column and is skipped. The source trnasid and billid
                    ' are not copied, so the new rows carry no ids from the pending bill.
                    For c As Integer = 1 To .Cols.Count - 1
                        Dim nm As String = .Cols(c).Name
                        If nm IsNot Nothing AndAlso items.Columns.Contains(nm) AndAlso Not nm.Equals("trnasid", StringComparison.OrdinalIgnoreCase) _
                           AndAlso Not nm.Equals("billid", StringComparison.OrdinalIgnoreCase) Then .Item(r, c) = it(nm)
                    Next
                    If .Cols.Contains("srno") Then .Item(r, "srno") = r.ToString("000")
                    ' PUR_BILL_ID records which pending bill a row came from; RemoveBillItems uses
                    ' it to take the rows out again.
                    .Item(r, "PUR_BILL_ID") = Val(pBillID)
                    If style IsNot Nothing Then .Rows(r).Style = style
                    ' Formulas are worked out per row while drawing is off, and the net amount
                    ' once after all rows.
                    EvaluatateFormulaAndTotals(r)
                Next
                .Redraw = True
            End With
            CalculateNETAmount(True)
        Catch ex As Exception
            ' Drawing is switched back on even when the load fails part way.
            flx_Entry.Redraw = True
            Exceptions(ex.Message, "LoadBillItems")
        End Try
    End Sub

    ''' <summary>Takes the rows of a pending bill (PUR_BILL_ID) out of the invoice again.</summary>
    Private Sub RemoveBillItems(ByVal pBillID As Object)
        Try
            With flx_Entry
                ' Walking from the bottom up means removing a row never shifts a row not yet
                ' checked.
                For r As Integer = .Rows.Count - 1 To 1 Step -1
                    If Val(.GetDataDisplay(r, "PUR_BILL_ID")) = Val(pBillID) Then .Rows.Remove(r)
                Next
                ' When every item row is gone, one empty row is added back for entry.
                If .Rows.Count = 1 Then .Rows.Add()
            End With
            SetItemsSerials()
            CalculateNETAmount(True)
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveBillItems")
        End Try
    End Sub

    ''' <summary>OK of the pending bill list is usable while at least one bill is ticked.</summary>
    Private Sub EnableOK()
        Dim anyTicked As Boolean = False
        For r As Integer = 1 To flx_purbills.Rows.Count - 1
            ' The loop stops at the first ticked bill.
            If flx_purbills.GetCellCheck(r, grdpbill.sel) = CheckEnum.Checked Then anyTicked = True : Exit For
        Next
        btn_o_ok.Enabled = anyTicked
    End Sub

    ''' <summary>Numbers the entry rows again 001, 002, ... in their order.</summary>
    Private Sub SetItemsSerials()
        If Not flx_Entry.Cols.Contains("srno") Then Exit Sub
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            ' Serials follow the row index with three digits, so row 7 becomes "007".
            flx_Entry.Item(r, "srno") = r.ToString("000")
        Next
    End Sub

    ' (from 049_salereturn/src/salereturnfrm.SaveBillTransactions.vb)
    ''' <summary>
    ''' Function responsible to save data in GARRETRA 
    ''' </summary>
    ''' <param name="mBillMasterID">BillTransID</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Private Function SaveGARRETRABillTransactions(ByVal mBillMasterID As Integer) As Boolean

        Dim isSuccess As Boolean = False
        Dim strms As String
        Dim _arrInfo() As String
        Dim AmountValue As Double
        Dim AliAmount As Double

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The narration comes from the remarks cell of the defaults grid, cut to 30
            ' characters; a DBNull, Nothing or blank cell gives empty text.
            If IsDBNull(flx_Misc_Defalt.Item(5, 1)) OrElse IsNothing(flx_Misc_Defalt.Item(5, 1)) OrElse _
                flx_Misc_Defalt.Item(5, 1).ToString.Trim.Length = 0 Then
                strms = ""
            Else
                strms = Mid(flx_Misc_Defalt.Item(5, 1).ToString, 1, 30)
            End If

            ' The clearing data comes as ";"-separated text. Part 0 must parse as a date, and
            ' parts 1 and 2 are passed on to every posting call below.
            _arrInfo = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";")

            'Remove other data if any from 
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleBill, mBillMasterID, _mnuType, _CompanyID, 0, 0, conn)

            ' With postings switched off, the old postings are still removed and the save counts
            ' as successful without posting anything.
            If AC_POSTING = "NO" Then
                isSuccess = True
            Else
                AliAmount = 0
                AmountValue = ACTUAL_NET_AMOUNT


                ' With item-wise VAT posting, VAT rows that have an account are posted separately,
                ' so they are taken out of the party amount. ADD and VAT kinds are subtracted and
                ' other kinds added back: net 1000, a VAT of 50 and a LESS of 10 give 960.
                If ITEMWISE_VAT_POSTING = True Then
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

                    isSuccess = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, _
                                txt_Account.Tag, _
                                _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), AmountValue, Val(flx_Misc_Defalt.Item(3, 1)), "", _
                                Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, strms, _arrInfo(2), _
                                _UserID, _arrInfo(1), Date.Parse(_arrInfo(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, _
                                False, 0, False, IIf(SINGLE_ACCOUNT_POSTING = True, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, False, 0)

                ElseIf _ITEMWISE_GST = True Then

                    ' With item-wise GST, GetPostingAmountForSinglePosting turns the net amount
                    ' into the amount posted for this bill.
                    AmountValue = _ComnFunc.GetPostingAmountForSinglePosting(AmountValue, mBillMasterID, conn)

                    isSuccess = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, _
                              txt_Account.Tag, _
                              _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), AmountValue, Val(flx_Misc_Defalt.Item(3, 1)), "", _
                              Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, strms, _arrInfo(2), _
                              _UserID, _arrInfo(1), Date.Parse(_arrInfo(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, _
                              False, 0, False, IIf(SINGLE_ACCOUNT_POSTING = True, NET_AMOUNT, 0), "", "BILL", "", "", "0", Date.MinValue, False, 0)

                Else


                    ' Only this branch posts ACTUAL_NET_AMOUNT directly and passes True with the
                    ' round-off difference mdDifference. In all three branches
                    ' SINGLE_ACCOUNT_POSTING decides whether NET_AMOUNT or 0 is passed.
                    isSuccess = Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_Bill.Text, _
                          txt_Account.Tag, _
                          _mnuMasterAcID, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), ACTUAL_NET_AMOUNT, Val(flx_Misc_Defalt.Item(3, 1)), "", _
                          Date.Parse("26/05/1979"), GetTotalPcs, GetTotalQty, 0, strms, _arrInfo(2), _
                          _UserID, _arrInfo(1), Date.Parse(_arrInfo(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, _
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
    ''' Saves the invoice: a new bill (Save) gets its bill master row, an opened one (Update) has its
    ''' row updated; then the item rows, the add/less rows, the ledger postings, the round-off and
    ''' the GST accounts are written again. A closed company, a locked or fixed voucher, entries that
    ''' do not pass ValidateEntries or a user without the menu's Add/Edit privilege stop it. A new
    ''' bill is printed and the screen made ready for the next one; an updated bill stays on screen.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Dim DTGstAdd As New DataTable
        ' A bill is new while the bill box's Tag holds no id above 0; that Tag is set right after
        ' the master row is written.
        Dim isNew As Boolean = Val(txt_Bill.Tag) <= 0
        Dim billID As Integer = 0
        Try
            ' A closed company ends the save at once; any message is left to IsCompanyClosed.
            If _ComnFunc.IsCompanyClosed(Services.GetConnectedDatabaseName, _CompanyID, conn) Then Exit Sub
            ' Lock and fixed-voucher checks apply only to a bill that already exists.
            If Not isNew Then
                If _ComnFunc.IsVoucherLocked(txt_Bill.Tag, conn, _CompanyID, _AcYear, True) = True Then Exit Sub
                If _ComnFunc.IsFixedVoucher(CInt(txt_Bill.Tag), _mnuType, _CompanyID, conn) = True Then Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            If ValidateEntries() = False Then Exit Sub
            ' CheckALRates returns the first add/less row with a bad rate; the grid moves to that
            ' row's rate cell and nothing is saved.
            Dim erow As Integer = CheckALRates()
            If erow > 0 Then
                flx_AddLess.Row = erow
                flx_AddLess.Col = flxALCols.RateAmount
                Exit Sub
            End If
            ' A new bill needs the Add privilege of the menu, an opened one the Edit privilege.
            Using _Privileges As New GARRETRA.Users.Privileges
                If _Privileges.GetMenuPrivilege(_UserID, _mnuType, If(isNew, GARRETRA.Users.Privileges.ModeEnum.Add, GARRETRA.Users.Privileges.ModeEnum.Edit), conn) = False Then
                    MessageBox.Show("You don't have any permission to " & If(isNew, "make", "update") & " the sale voucher.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End Using
            ' Save and Close stay disabled until the Finally block, so the bill cannot be saved
            ' twice or the screen closed while saving.
            btn_Save.Enabled = False : btn_Close.Enabled = False
            ShowProcess(True, If(isNew, "Saving. Please wait..", "Updating. Please wait.."))
            If isNew Then
                ' The party is the account id held in the account box's Tag.
                billID = SaveInBillMaster(CInt(Val(txt_Account.Tag)))
                If billID <= 0 Then
                    Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster")
                    Exit Sub
                End If
                ' The Tag is set at once, so after a later step fails, the next click treats the
                ' bill as existing and updates its row instead of adding a second one.
                txt_Bill.Tag = billID
            Else
                billID = CInt(txt_Bill.Tag)
                If UpdateBillMaster(billID) = False Then
                    Exceptions("Could not Update Bill Master.", "UpdateBillMaster")
                    Exit Sub
                End If
            End If
            ' The item rows are written column by column after the btrans schema.
            SchemaDataTable = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn).Tables(0)
            ' The bill's rows are written anew: the old items and add/less rows go first.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AL_ITEM_DEC, billID, _CompanyID, conn, 0)
            ' No copy company, menu or party is passed, so the rows are written for this screen's
            ' company.
            If Not SaveBillTransactions(billID, 0, 0, 0) Then
                Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions")
                Exit Sub
            End If
            If Not SaveBillAddLessTransactions(billID) Then
                Exceptions("Could not Save Add/Less Transactions.", "SaveBillAddLessTransactions")
                Exit Sub
            End If
            ' GST add/less data is built from the entry grid before the postings and is written
            ' after them by SaveGSTItemwiseAccounts.
            DTGstAdd = _ComnFunc.GetGSTAddLessData(_CompanyID, billID, flx_Entry, conn, txtmsk_Date.Text, True, state_code)
            If Not SaveGARRETRABillTransactions(billID) Then
                Exceptions("Could not Save Bill Transactions into GARRETRA.", "SaveGARRETRABillTransactions")
                Exit Sub
            End If
            If Not SaveGARRETRAAddLessTransactions(billID) Then
                Exceptions("Could not Save Add/Less Transactions into GARRETRA.", "SaveGARRETRAAddLessTransactions")
                Exit Sub
            End If
            ' The round-off goes through DataSaver and is posted to the accounts only when
            ' AC_POSTING is "YES".
            DataSaver.SaveRoundOff(billID, CInt(Val(txt_Account.Tag)), _mnuType, Val(txt_VucherNo.Text), txt_Bill.Text, mdDifference, _CompanyID, txtmsk_Date.Text, _AcYear, conn, True, AC_POSTING = "YES")
            If ITEMWISE_VAT_POSTING Then SaveGARRETRAItemwise_AL(billID)
            If DTGstAdd.Rows.Count > 0 Then SaveGSTItemwiseAccounts(DTGstAdd, billID)
            ' Design sub lists are saved only for the design sub list style, and as an update when
            ' the bill already existed.
            If EPT_STYLE_ENUM = EnumEPTStyle.DesignSubList Then SaveSubLists(billID, Not isNew)
            _ComnFunc.UpdateTaxValuesInBillMaster(billID, conn, False)
            _ComnFunc.SplitGSTAmountForHSN(billID, flx_Entry, conn, "")
            _ComnFunc.WriteActionLog(Me.MdiParent, _CompanyID, _UserID, billID, _mnuType, If(isNew, LogActions.ADD, LogActions.UPDATE), conn, "")
            ' The voucher reservation held in Me.Tag is released once all rows are written.
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            If isNew Then
                ' A new bill is printed, the item list is reloaded and the screen is cleared for
                ' the next bill, keeping the party when REPEAT_PARTY_ACCOUNT is set.
                PrintCall(billID, True)
                RefreshAllData(EumRefresh.ItemList)
                PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            Else
                RefreshAllData(EumRefresh.ItemList)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            ' The GST table is disposed and the buttons, progress panel and cursor are restored on
            ' every path, including the early Exit Sub returns.
            DTGstAdd.Dispose()
            btn_Save.Enabled = True : btn_Close.Enabled = True
            ShowProcess(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
