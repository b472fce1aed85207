' Saves a purchase bill from this form to MySQL through stored procedures: the bill header comes
' from the form's text and lookup controls, the item lines from the flx_Entry grid, and the
' add/less charges from the flx_AddLess grid. All three methods run on the shared _CONN connection
' and use _Services for lookups, new numbers and clearing old rows. The two line savers take the
' master bill id, which becomes the key that ties every inserted row to the header. Each method
' shows a wait cursor, returns False after showing a warning box if anything throws, and restores
' the cursor in Finally.
Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rewrites the header row of an existing bill through Update_Bill_Master, one parameter per
    ''' control or computed total, and returns True only if ExecuteNonQuery completes without
    ''' throwing.
    ''' </summary>
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        UpdateBillMaster = False
        Try
            Cursor = Cursors.WaitCursor

            Using _Comm_MasterInsert As New MySql.Data.MySqlClient.MySqlCommand("Update_Bill_Master", _CONN)
                ' The command timeout is set to the connection's timeout, so a slow procedure gets
                ' the same allowance as opening the connection.
                _Comm_MasterInsert.CommandTimeout = _CONN.ConnectionTimeout
                _Comm_MasterInsert.CommandType = CommandType.StoredProcedure

                '// Param Set Values
                With _Comm_MasterInsert.Parameters
                    ' BillMasterTransID is the only key sent; every other parameter is a value to
                    ' store.
                    .AddWithValue("pTrnasID", BillMasterTransID)
                    .AddWithValue("pVoucherNo", txtVHNO.Text)
                    .AddWithValue("pmnuAcTransID", lueAccount.EditValue)
                    .AddWithValue("pAcTrnasID", lueParty.EditValue)
                    ' The party group code is not kept on the form; it is looked up from the
                    ' selected party on each save.
                    .AddWithValue("pGCODE", _Services.GetAccountPartyGroupID(lueParty.EditValue, _CONN))
                    .AddWithValue("pBill", txtBNO.Text)
                    ' Bill and challan numbers are both taken from the same bill-number box, so
                    ' they are always stored equal.
                    .AddWithValue("pChalln", txtBNO.Text)
                    ' Date.Parse reads the text under the current culture; text that does not
                    ' parse throws, lands in Catch and makes the method return False.
                    .AddWithValue("pBillDate", Date.Parse(txtBDT.Text).ToString("yyyy/MM/dd"))
                    ' Val turns an empty or non-numeric agent or transport value into 0 rather
                    ' than throwing.
                    .AddWithValue("pBrokerCode", Val(luAgent.EditValue))
                    .AddWithValue("pTranportrCode", Val(cmbTransport.Tag))
                    ' Fields this form does not collect are sent as fixed zeros or empty strings.
                    .AddWithValue("pHasteCode", 0)
                    .AddWithValue("pLRNumber", txtLRNO.Text)
                    .AddWithValue("pLRDate", Date.Parse(txtLRDt.Text).ToString("yyyy/MM/dd"))
                    .AddWithValue("pCaseNo", "")
                    .AddWithValue("pNoOfCases", "")
                    .AddWithValue("pWeight", "")
                    .AddWithValue("pFreight", "")
                    .AddWithValue("pDhara", "")
                    .AddWithValue("pPayDays", 0)
                    ' Remarks are trimmed, upper-cased, cut to 100 characters and trimmed again,
                    ' so "  net 30 days " is stored as "NET 30 DAYS".
                    .AddWithValue("pRemarks", Mid(txtRemarks.Text.Trim.ToUpper, 1, 100).Trim)
                    .AddWithValue("pNetAmount", NET_AMOUNT)
                    .AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    .AddWithValue("pOrderNo", 0)
                    ' Order, update, due and check dates all take today's date, not the bill date.
                    .AddWithValue("pOrderDate", Now.Date.ToString("yyyy/MM/dd"))
                    .AddWithValue("pUpdatedUser", _USERID)
                    .AddWithValue("pUpdatedOn", Now.Date.ToString("yyyy/MM/dd"))
                    .AddWithValue("pEPTID", _EPTID)
                    ' Gross amount, bill number and piece and quantity totals come from this
                    ' form's helper functions, which are evaluated when the parameters are built.
                    .AddWithValue("pGAmt", GetGrossAmt())
                    .AddWithValue("pDelivery", 0)
                    .AddWithValue("pDestination", "")
                    .AddWithValue("pduedate", Now.Date.ToString("yyyy/MM/dd"))
                    .AddWithValue("pbillno", GetNumeralBillNo())
                    .AddWithValue("pchecker", "")
                    .AddWithValue("pchdt", Date.Parse(txtBDT.Text).ToString("yyyy/MM/dd"))
                    .AddWithValue("pcheckdt", Now.Date.ToString("yyyy/MM/dd"))
                    .AddWithValue("pgodown", "")
                    .AddWithValue("plotno", "")
                    .AddWithValue("pterms", "")
                    .AddWithValue("ptot_pcs", GetTotalPcs())
                    .AddWithValue("ptot_qty", GetTotalQty())
                    .AddWithValue("pEXCNG_AMT", 0)
                    .AddWithValue("pEXCNG_RATE", 0)
                    .AddWithValue("pTAX_TYPE", "")
                    .AddWithValue("pINV_TYPE", "")
                    ' NET_AMOUNT feeds both pNetAmount and pact_recamt, so the two are saved with
                    ' the same value.
                    .AddWithValue("pact_recamt", NET_AMOUNT)
                End With
                _Comm_MasterInsert.ExecuteNonQuery()
                UpdateBillMaster = True
            End Using
        Catch ex As Exception
            UpdateBillMaster = False
            ' The bracketed method name in the message shows which save step failed.
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateBillMaster]" & vbNewLine & ex.Message,
                                              My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Inserts one Insert_BillTransaction row for each filled line of flx_Entry. Each grid column
    ''' becomes a parameter, and the btrans columns with no grid column are then filled from form
    ''' values or type defaults, so the procedure gets a value for every btrans column.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer, Optional copycocd As Integer = 0, Optional copymenutype As Integer = 0, Optional copypadtyid As Integer = 0) As Boolean

        SaveBillTransactions = True
        Dim ctr As Integer = 0
        Dim dcs As DataRowCollection = Nothing
        Dim splitstring() As String
        Dim colname As String = ""
        Dim TrnasID As String = ""
        Dim _Voucher As String = ""
        Dim _UniqueNo As String = ""
        Dim RcUniq As Integer = 0
        Dim schemaTrimmed As Boolean = False
        Dim copydt As New DataTable
        Try
            Cursor = Cursors.WaitCursor

            ' Before any insert, RemoveItemsFromBill is called with QualityItems_bill and this
            ' bill id.
            _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, _COMPANYID, _CONN, 0)
            ' The btrans schema is read as rows with ColName and DataType; these rows drive the
            ' defaults for columns the grid lacks.
            copydt = _Services.GetSchema("btrans", _Services.GetConnectedDatabaseName, _CONN).Tables(0)

            ' dcs is copydt's own row collection, so each Remove below also deletes the row from
            ' copydt.
            dcs = copydt.Rows


            Using _Comm_InsertBillTrans As New MySql.Data.MySqlClient.MySqlCommand("Insert_BillTransaction", _CONN)
                With _Comm_InsertBillTrans
                    .CommandType = CommandType.StoredProcedure
                    .CommandTimeout = _CONN.ConnectionTimeout

                    ' Row 0 is skipped, and the row index BilTransID also becomes the line number
                    ' inside TrnasID.
                    For BilTransID As Integer = 1 To flx_Entry.Rows.Count - 1
                        '// Param Set Values
                        If flx_Entry.GetDataDisplay(BilTransID, "desc1").Trim.Length > 0 Then


                            For i As Integer = 0 To flx_Entry.Cols.Count - 1
                                ' Parameter names are "p" plus the upper-cased grid column name,
                                ' so they must match the procedure's parameter names.
                                colname = flx_Entry.Cols(i).Name.Trim.ToUpper
                                If colname.ToUpper = "TRNASID" Then
                                    ' The line key joins the bill id padded to 12 digits and the
                                    ' row index padded to 3, for example bill 45, row 3 gives
                                    ' "000000000045.003".
                                    TrnasID = Format(NewBillMasterTransID, Strings.StrDup(12, "0")) & "." & Format(BilTransID, Strings.StrDup(3, "0"))
                                    .Parameters.AddWithValue("p" & "TrnasID", TrnasID)
                                ElseIf colname.ToUpper = "RECUNIQ" Then


                                    ' A zero or blank RECUNIQ gets the next number from GetMaxNo
                                    ' on btrans; an existing value is kept, so a line keeps its
                                    ' number across saves.
                                    If Val(flx_Entry.GetDataDisplay(BilTransID, colname)) = 0 Then
                                        RcUniq = _Services.GetMaxNo("btrans", "RECUNIQ", "", _CONN)
                                    Else
                                        RcUniq = Val(flx_Entry.GetDataDisplay(BilTransID, colname))
                                    End If

                                    .Parameters.AddWithValue("p" & colname, RcUniq)


                                ElseIf colname.ToUpper = "UBAR" Then


                                    ' UBAR reuses the RcUniq variable, so whichever of RECUNIQ or
                                    ' UBAR comes later in the columns decides the number the
                                    ' barcode below uses.
                                    If Val(flx_Entry.GetDataDisplay(BilTransID, colname)) = 0 Then
                                        RcUniq = 0
                                    Else
                                        RcUniq = Val(flx_Entry.GetDataDisplay(BilTransID, colname))
                                    End If

                                    .Parameters.AddWithValue("p" & colname, RcUniq)


                                Else
                                    ' An empty cell is replaced by a default chosen from the
                                    ' column's type in the btrans schema.
                                    If IsDBNull(flx_Entry.Item(BilTransID, colname)) Or IsNothing(flx_Entry.Item(BilTransID, colname)) Then
                                        splitstring = _Services.GetSchemaInfo("btrans", colname, _CONN).Split(";")

                                        ' The second ';'-separated field of the schema info is the
                                        ' type, and only its first three letters are compared; any
                                        ' type not listed adds no parameter.
                                        Select Case Mid(splitstring(1), 1, 3).ToUpper
                                            Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                                .Parameters.AddWithValue("p" & colname, 0)
                                            Case "var".ToUpper, "cha".ToUpper
                                                .Parameters.AddWithValue("p" & colname, "")
                                            Case "dat".ToUpper
                                                .Parameters.AddWithValue("p" & colname, Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                        End Select
                                    Else
                                        ' Desc1 is cut to 30 characters and Desc2 to 90 before
                                        ' sending.
                                        If colname.ToUpper = "Desc1".ToUpper Then
                                            .Parameters.AddWithValue("p" & colname, Mid(flx_Entry.Item(BilTransID, colname), 1, 30))
                                        ElseIf colname.ToUpper = "Desc2".ToUpper Then
                                            .Parameters.AddWithValue("p" & colname, Mid(flx_Entry.Item(BilTransID, colname), 1, 90))
                                        Else
                                            .Parameters.AddWithValue("p" & colname, flx_Entry.Item(BilTransID, colname))
                                        End If
                                    End If

                                End If
                            Next
                            ' Trimming is done only on the first saved line, and every later line
                            ' reuses the trimmed list, since all lines share the same grid
                            ' columns.
                            If Not schemaTrimmed Then
                                schemaTrimmed = True
                                For v As Integer = 0 To .Parameters.Count - 1
                                    ' Mid from position 2 drops the leading "p", which turns the
                                    ' parameter name back into the column name.
                                    colname = Mid(.Parameters(v).ParameterName, 2, (.Parameters(v).ParameterName.Length)).Trim.ToUpper
                                    ctr = 0
                                    ' ctr is not advanced after a Remove, because the next row
                                    ' shifts into the same position; the loop ends when ctr passes
                                    ' the last row.
                                    While True
                                        If (dcs.Count - 1) < ctr Then
                                            Exit While
                                        End If
                                        If (dcs(ctr)("ColName").ToString.Trim.ToUpper) = colname Then
                                            Dim dc As DataRow = dcs(ctr)
                                            dcs.Remove(dc)
                                        Else
                                            ctr = ctr + 1
                                        End If
                                    End While
                                Next
                            End If


                            ' dcs now holds only the btrans columns that had no grid parameter,
                            ' and each one gets a value here.
                            For i As Integer = 0 To dcs.Count - 1
                                Select Case dcs(i)("ColName").ToString.Trim.ToUpper
                                    Case "TrnasID".ToUpper
                                        TrnasID = Format(NewBillMasterTransID, Strings.StrDup(12, "0")) & "." & Format(BilTransID, Strings.StrDup(3, "0"))
                                        .Parameters.AddWithValue("p" & "TrnasID", TrnasID)
                                    Case "BillTransID".ToUpper
                                        .Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID)
                                    Case "CompanyID".ToUpper
                                        .Parameters.AddWithValue("p" & "CompanyID", _COMPANYID)
                                    Case "MENU_TYPE".ToUpper
                                        .Parameters.AddWithValue("p" & "MENU_TYPE", _MENU_TYPE)
                                    Case "PQty".ToUpper
                                        ' PQty and PRATE copy the line's Qty and RATE cells; Val
                                        ' makes blank cells 0.
                                        .Parameters.AddWithValue("p" & "PQty", Val(flx_Entry.GetDataDisplay(BilTransID, "Qty")))
                                    Case "DESIGN_IMG"
                                        .Parameters.AddWithValue("p" & "DESIGN_IMG", txtBNO.Text)
                                    Case "PARTY"
                                        .Parameters.AddWithValue("p" & "PARTY", lueParty.Text)
                                    Case "VOUCHER"
                                        .Parameters.AddWithValue("p" & "VOUCHER", txtVHNO.Text)
                                    Case "BARCODE"
                                        ' The barcode joins the voucher number and the line's
                                        ' unique number, each padded to 7 digits, for example
                                        ' voucher 125 and RcUniq 42 give "0000125-0000042".
                                        _Voucher = Format(Val(txtVHNO.Text), Strings.StrDup(7, "0")).Trim
                                        _UniqueNo = Format(RcUniq, Strings.StrDup(7, "0")).Trim
                                        .Parameters.AddWithValue("p" & "BARCODE", _Voucher & "-" & _UniqueNo)
                                    Case "PRATE".ToUpper
                                        .Parameters.AddWithValue("p" & "PRATE", Val(flx_Entry.GetDataDisplay(BilTransID, "RATE")))
                                    Case "PPcs".ToUpper
                                        ' FindColumn decides whether the grid has a pcs column;
                                        ' without one, PPcs is sent as 0.
                                        If FindColumn("pcs") >= 0 Then
                                            .Parameters.AddWithValue("p" & "PPcs", Val(flx_Entry.GetDataDisplay(BilTransID, "pcs")))
                                        Else
                                            .Parameters.AddWithValue("p" & "PPcs", 0)
                                        End If
                                    Case "BILLDT"
                                        .Parameters.AddWithValue("p" & "billDt", Format(Date.Parse(txtBDT.Text), "yyyy/MM/dd"))
                                    Case Else
                                        ' Any other missing column gets a default picked from the
                                        ' first three letters of its DataType: 0 for int, double
                                        ' and tinyint, an empty string for varchar and char, and a
                                        ' fixed date for date types.
                                        Dim sdt As String = Mid(dcs(i)("DataType"), 1, 3).ToString.ToUpper
                                        Select Case sdt
                                            Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                                .Parameters.AddWithValue("p" & dcs(i)("ColName"), 0)
                                            Case "var".ToUpper, "cha".ToUpper
                                                .Parameters.AddWithValue("p" & dcs(i)("ColName"), "")
                                            Case "dat".ToUpper
                                                .Parameters.AddWithValue("p" & dcs(i)("ColName"), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                        End Select
                                End Select
                            Next

                            .ExecuteNonQuery()
                            ' Parameters are cleared after each line so the next line builds a
                            ' fresh set on the same command.
                            .Parameters.Clear()
                            SaveBillTransactions = True
                        End If
                    Next
                End With
            End Using
        Catch ex As Exception
            ' Lines that ran before the error are not undone here; the caller only sees False.
            SaveBillTransactions = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBillTransactions]" & vbNewLine & ex.Message,
                                                       My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dcs = Nothing
            splitstring = Nothing
            ' Disposing copydt also releases the schema rows that dcs pointed to.
            copydt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Inserts one Insert_bill_add_less_trans row for each add/less grid line that has a charge id,
    ''' after clearing the bill's earlier add/less rows, and returns False with a message on any
    ''' error.
    ''' </summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer, Optional copycocd As Integer = 0) As Boolean
        SaveBillAddLessTransactions = True

        Try
            Cursor = Cursors.WaitCursor

            ' The same removal service is used here with AddLessDescriptions and this bill id,
            ' before any row is inserted.
            _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _COMPANYID, _CONN, 0)

            Using _Comm_InsertAddLessTrans As New MySql.Data.MySqlClient.MySqlCommand("Insert_bill_add_less_trans", _CONN)
                With _Comm_InsertAddLessTrans
                    .CommandTimeout = _CONN.ConnectionTimeout
                    .CommandType = CommandType.StoredProcedure

                    '// Param Set Values
                    For AddLsTr As Integer = 1 To flx_AddLess.Rows.Count - 1
                        ' Lines whose TransID is blank or 0 are treated as empty and skipped.
                        If (Val(flx_AddLess(AddLsTr, flxALCols.TransID)) > 0) Then
                            ' Each line gets its own TrnasID from GetMaxNo on bill_add_less_trans,
                            ' called just before its insert.
                            .Parameters.AddWithValue("pTrnasID", _Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", _CONN))
                            .Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                            .Parameters.AddWithValue("pSrNo", flx_AddLess(AddLsTr, flxALCols.SrNo))
                            ' Description is cut to 35 characters and Remark to 30; a DBNull
                            ' remark is sent as an empty string.
                            .Parameters.AddWithValue("pDescription", Mid(flx_AddLess(AddLsTr, flxALCols.Description), 1, 35))
                            .Parameters.AddWithValue("pRateAmount", flx_AddLess(AddLsTr, flxALCols.RateAmount))
                            .Parameters.AddWithValue("pOnAmount", flx_AddLess(AddLsTr, flxALCols.OnAmount))
                            .Parameters.AddWithValue("pAmount", flx_AddLess(AddLsTr, flxALCols.ALAmount))
                            .Parameters.AddWithValue("pRemark", If(IsDBNull(flx_AddLess(AddLsTr, flxALCols.Remarks)), "", Mid(flx_AddLess(AddLsTr, flxALCols.Remarks), 1, 30)))
                            .Parameters.AddWithValue("pOutPutAmount", flx_AddLess(AddLsTr, flxALCols.OutPut))
                            .Parameters.AddWithValue("pALTransID", flx_AddLess(AddLsTr, flxALCols.TransID))
                            .Parameters.AddWithValue("pACTransID", flx_AddLess(AddLsTr, flxALCols.ACTransID))
                            .Parameters.AddWithValue("pExpression", flx_AddLess(AddLsTr, flxALCols.Expression))
                            .Parameters.AddWithValue("pBehavior", flx_AddLess(AddLsTr, flxALCols.Behavior))
                            .Parameters.AddWithValue("pCalWithBill", flx_AddLess(AddLsTr, flxALCols.CalWithBill))
                            .Parameters.AddWithValue("pSourceValue", flx_AddLess(AddLsTr, flxALCols.SourceVal))
                            .Parameters.AddWithValue("pALOutPut", flx_AddLess(AddLsTr, flxALCols.Kind))
                            ' A nonzero copycocd replaces the current company id, so the rows can
                            ' be written under another company.
                            .Parameters.AddWithValue("pCompanyID", IIf(copycocd = 0, _COMPANYID, copycocd))
                            ' The PostInAC check state is stored as "1" when checked, "0" when
                            ' unchecked and "-1" for any other state, such as a cell with no
                            ' checkbox.
                            Select Case flx_AddLess.GetCellCheck(AddLsTr, flxALCols.PostInAC)
                                Case C1.Win.C1FlexGrid.CheckEnum.Checked
                                    .Parameters.AddWithValue("pPostInAccount", "1")
                                Case C1.Win.C1FlexGrid.CheckEnum.Unchecked
                                    .Parameters.AddWithValue("pPostInAccount", "0")
                                Case Else
                                    .Parameters.AddWithValue("pPostInAccount", "-1")
                            End Select
                            .Parameters.AddWithValue("pTTYPE", "BILL")
                            ' recpay_id is read through Val, so a blank cell is saved as 0.
                            .Parameters.AddWithValue("precpay_id", Val(flx_AddLess.GetDataDisplay(AddLsTr, flxALCols.recpay_id)))
                            .ExecuteNonQuery()
                            .Parameters.Clear()

                        End If
                    Next
                End With
            End Using
            ' True is returned even when no line qualified, so an empty add/less grid still counts
            ' as a successful save.
            SaveBillAddLessTransactions = True
        Catch ex As Exception
            SaveBillAddLessTransactions = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBillAddLessTransactions]" & vbNewLine & ex.Message,
                                                       My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

End Class
