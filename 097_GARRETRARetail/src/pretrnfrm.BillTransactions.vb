' Saves a bill's header, its item lines and its add/less adjustment rows to MySQL through stored
' procedures on the shared connection `_CONN`. The values come from the form's editors, from the
' `flx_Entry` and `flx_AddLess` grids and from form-level totals. `UpdateBillMaster` sends one
' header call. The two save methods first ask `_Services.RemoveItemsFromBill` to delete the bill's
' existing rows of their kind, then insert one row per qualifying grid line. Each method shows a
' wait cursor, turns any exception into a message box and a False result, and restores the default
' cursor in `Finally`.
#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports RaldaDor

#End Region

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Transaction Operations"
    ''' <summary>
    ''' Builds a single `Update_Bill_Master` call keyed by `BillMasterTransID`. Fields this form
    ''' does not edit (broker, transporter, LR details, order, exchange and similar) are sent as
    ''' fixed zeros or empty strings. Totals come from `NET_AMOUNT`, `ACTUAL_NET_AMOUNT` and the
    ''' `GetGrossAmt`, `GetTotalPcs` and `GetTotalQty` helpers.
    ''' </summary>
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        Dim mret As Boolean = False

        Try
            Me.Cursor = Cursors.WaitCursor

            Using Cmd As New MySqlCommand("Update_Bill_Master", _CONN)
                ' The command timeout reuses the connection's timeout value.
                Cmd.CommandTimeout = _CONN.ConnectionTimeout
                Cmd.CommandType = CommandType.StoredProcedure

                Cmd.Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                Cmd.Parameters.AddWithValue("pVoucherNo", VoucherNoEdit.Text)
                Cmd.Parameters.AddWithValue("pmnuAcTransID", lueAccount.EditValue)
                Cmd.Parameters.AddWithValue("pAcTrnasID", lueParty.EditValue)
                ' The party group code is looked up on the same connection from the selected
                ' party's ID.
                Cmd.Parameters.AddWithValue("pGCODE", _Services.GetAccountPartyGroupID(CInt(lueParty.EditValue), _CONN))

                ' `pBill` and `pChalln` both receive the raw bill number text, while `pbillno`
                ' below gets the value returned by `GetNumeralBillNo`.
                Cmd.Parameters.AddWithValue("pBill", BillNoEdit.Text)
                Cmd.Parameters.AddWithValue("pChalln", BillNoEdit.Text)
                ' Dates are sent as "yyyy/MM/dd" strings; the bill date box text is parsed first,
                ' so unparsable text raises and ends in the `Catch`.
                Cmd.Parameters.AddWithValue("pBillDate", Date.Parse(BillDateBox.Text).ToString("yyyy/MM/dd"))

                Cmd.Parameters.AddWithValue("pBrokerCode", 0)
                Cmd.Parameters.AddWithValue("pTranportrCode", 0)
                Cmd.Parameters.AddWithValue("pHasteCode", 0)

                Cmd.Parameters.AddWithValue("pLRNumber", "")
                ' The LR, order, updated-on, due and check dates below are all today's date, not
                ' the bill date.
                Cmd.Parameters.AddWithValue("pLRDate", Date.Parse(Now.Date).ToString("yyyy/MM/dd"))
                Cmd.Parameters.AddWithValue("pCaseNo", "")
                Cmd.Parameters.AddWithValue("pNoOfCases", "")
                Cmd.Parameters.AddWithValue("pWeight", "")
                Cmd.Parameters.AddWithValue("pFreight", "")
                Cmd.Parameters.AddWithValue("pDhara", "")

                Cmd.Parameters.AddWithValue("pPayDays", 0)
                ' Remarks are trimmed, upper-cased and cut to 100 characters, then trimmed again
                ' so a cut that ends on a space leaves no trailing blank.
                Cmd.Parameters.AddWithValue("pRemarks", Mid(txtRemarks.Text.Trim.ToUpper, 1, 100).Trim)
                Cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                Cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                Cmd.Parameters.AddWithValue("pOrderNo", 0)

                Cmd.Parameters.AddWithValue("pOrderDate", Now.Date.ToString("yyyy/MM/dd"))

                Cmd.Parameters.AddWithValue("pUpdatedUser", _USERID)
                Cmd.Parameters.AddWithValue("pUpdatedOn", Now.Date.ToString("yyyy/MM/dd"))
                Cmd.Parameters.AddWithValue("pEPTID", _EPTID)
                Cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt())
                Cmd.Parameters.AddWithValue("pDelivery", 0)
                Cmd.Parameters.AddWithValue("pDestination", "")

                Cmd.Parameters.AddWithValue("pduedate", Now.Date.ToString("yyyy/MM/dd"))
                Cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                Cmd.Parameters.AddWithValue("pchecker", "")
                Cmd.Parameters.AddWithValue("pchdt", Date.Parse(BillDateBox.Text).ToString("yyyy/MM/dd"))
                Cmd.Parameters.AddWithValue("pcheckdt", Now.Date.ToString("yyyy/MM/dd"))
                Cmd.Parameters.AddWithValue("pgodown", "")
                Cmd.Parameters.AddWithValue("plotno", "")
                Cmd.Parameters.AddWithValue("pterms", "")
                Cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                Cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty())
                Cmd.Parameters.AddWithValue("pEXCNG_AMT", 0)
                Cmd.Parameters.AddWithValue("pEXCNG_RATE", 0)
                Cmd.Parameters.AddWithValue("pTAX_TYPE", "")
                Cmd.Parameters.AddWithValue("pINV_TYPE", "")

                ' `NET_AMOUNT` is sent twice, here and as `pNetAmount`.
                Cmd.Parameters.AddWithValue("pact_recamt", NET_AMOUNT)

                Cmd.ExecuteNonQuery()
                ' True is set only once the procedure returns without raising.
                mret = True
            End Using
        Catch ex As Exception
            mret = False
            ' The method name is prefixed to the message so the user can tell which save step
            ' failed.
            XtraMessageBox.Show("[UpdateBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return mret
    End Function
    ''' <summary>
    ''' Replaces the bill's item rows with one `Insert_BillTransaction` call per `flx_Entry` line
    ''' whose `desc1` is not blank. Parameters come from the grid's columns, and any remaining
    ''' `btrans` schema columns are filled from the form or with type defaults. The copy parameters
    ''' are not read in this method.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer, Optional ByVal copycocd As Integer = 0, Optional ByVal copymenutype As Integer = 0, Optional ByVal copypadtyid As Integer = 0) As Boolean
        Dim mRet As Boolean = True
        Dim i As Integer = 0
        Dim bPruned As Boolean = False
        Dim oDR As DataRowCollection
        Dim sCols() As String
        Dim sTrnasNo As String = ""
        Dim sCol As String
        Dim stmpColumn As String
        Dim oDT As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Existing item rows for this bill are deleted first, so re-saving an edited bill does
            ' not duplicate lines.
            _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, NewBillMasterTransID, _COMPANYID, _CONN, 0)

            ' The `btrans` schema rows (`ColName`, `DataType`) list every column the procedure may
            ' need; they are pruned below.
            oDT = _Services.GetSchema("btrans", _Services.GetConnectedDatabaseName, _CONN).Tables(0)
            oDR = oDT.Rows

            Using Cmd As New MySqlCommand("Insert_BillTransaction", _CONN)
                With Cmd
                    .CommandType = CommandType.StoredProcedure
                    .CommandTimeout = _CONN.ConnectionTimeout
                    ' The loop starts at row 1, so row 0 of the grid is never saved.
                    For mBRow As Integer = 1 To flx_Entry.Rows.Count - 1
                        ' Blank-description rows are skipped but keep their row number, so saving
                        ' rows 1 and 3 gives line suffixes .001 and .003.
                        If flx_Entry.GetDataDisplay(mBRow, "desc1").Trim.Length > 0 Then

                            For mBCol As Integer = 0 To flx_Entry.Cols.Count - 1
                                sCol = flx_Entry.Cols(mBCol).Name.Trim.ToUpper

                                If sCol.ToUpper = "TRNASID".ToUpper Then
                                    ' The line ID is the master ID padded to 12 digits, a dot,
                                    ' then the grid row padded to 3 digits: master 123, row 5
                                    ' gives "000000000123.005".
                                    sTrnasNo = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) & "." & Format(mBRow, Replace(Space(3), " ", "0"))
                                    Cmd.Parameters.AddWithValue("p" & "TrnasID", sTrnasNo)
                                ElseIf IsDBNull(flx_Entry(mBRow, sCol)) Or IsNothing(flx_Entry(mBRow, sCol)) Then
                                    sCols = _Services.GetSchemaInfo("btrans", sCol, _CONN).Split(";")
                                    Select Case Mid(sCols(1), 1, 3).ToUpper
                                        Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                            Cmd.Parameters.AddWithValue("p" & sCol, 0)
                                        Case "var".ToUpper, "cha".ToUpper
                                            Cmd.Parameters.AddWithValue("p" & sCol, "")
                                        Case "dat".ToUpper
                                            Cmd.Parameters.AddWithValue("p" & sCol, Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End Select
                                Else
                                    If sCol.ToUpper = "Desc1".ToUpper Then
                                        ' `Desc1` is capped at 30 characters and `Desc2` at 90;
                                        ' shorter text passes through unchanged.
                                        Cmd.Parameters.AddWithValue("p" & sCol, Mid(CStr(flx_Entry(mBRow, sCol)), 1, 30))
                                    ElseIf sCol.ToUpper = "Desc2".ToUpper Then
                                        Cmd.Parameters.AddWithValue("p" & sCol, Mid(CStr(flx_Entry(mBRow, sCol)), 1, 90))
                                    Else
                                        ' Parameter names are "p" plus the upper-cased grid column
                                        ' name.
                                        Cmd.Parameters.AddWithValue("p" & sCol, flx_Entry(mBRow, sCol))
                                    End If

                                End If
                            Next

                            ' Runs on the first saved row. Every schema column that
                            ' the grid already supplied is removed from oDR, so the loop below
                            ' adds only the columns the grid lacks and no parameter name is added
                            ' twice.
                            If Not bPruned Then
                                bPruned = True
                                For prRow As Integer = 0 To Cmd.Parameters.Count - 1
                                    ' Dropping the first character strips the "p" prefix, so
                                    ' "pDESC1" is compared as "DESC1".
                                    stmpColumn = Mid(Cmd.Parameters(prRow).ParameterName, 2, Cmd.Parameters(prRow).ParameterName.Length).Trim.ToUpper

                                    i = 0
                                    Do
                                        ' The index advances only when nothing is removed, because
                                        ' a removal shifts the next schema row into position i.
                                        If oDR.Count - 1 < i Then Exit Do
                                        If oDR(i)("ColName").ToString.Trim.ToUpper = stmpColumn Then
                                            oDR.Remove(oDR(i))
                                        Else
                                            i = i + 1
                                        End If
                                    Loop
                                Next
                            End If

                            ' Only schema columns the grid does not supply reach this loop; known
                            ' ones get values from the form, and the rest get a type default.
                            For i = 0 To oDR.Count - 1
                                Select Case oDR(i)("ColName").ToString.Trim.ToUpper
                                    Case "TrnasID".ToUpper
                                        sTrnasNo = Format(NewBillMasterTransID, Replace(Space(12), " ", "0")) & "." & Format(mBRow, Replace(Space(3), " ", "0"))
                                        Cmd.Parameters.AddWithValue("p" & "TrnasID", sTrnasNo)

                                    Case "BillTransID".ToUpper
                                        Cmd.Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID)

                                    Case "CompanyID".ToUpper
                                        Cmd.Parameters.AddWithValue("p" & "CompanyID", _COMPANYID)

                                    Case "MENU_TYPE".ToUpper
                                        Cmd.Parameters.AddWithValue("p" & "MENU_TYPE", _MENU_TYPE)

                                    Case "SQty".ToUpper
                                        ' `SQty` copies the displayed Qty text through `Val`, so
                                        ' "12.5" gives 12.5 and a blank cell gives 0.
                                        Cmd.Parameters.AddWithValue("p" & "SQty", Val(flx_Entry.GetDataDisplay(mBRow, "Qty")))

                                    Case "DESIGN_IMG"
                                        Cmd.Parameters.AddWithValue("p" & "DESIGN_IMG", BillNoEdit.Text)

                                    Case "PARTY"
                                        Cmd.Parameters.AddWithValue("p" & "PARTY", lueParty.Text)

                                    Case "VOUCHER"
                                        Cmd.Parameters.AddWithValue("p" & "VOUCHER", VoucherNoEdit.Text)

                                    Case "SPcs".ToUpper
                                        ' Pieces are read only when `FindColumn` returns a
                                        ' non-negative result for a "pcs" column; otherwise 0 is
                                        ' sent.
                                        If FindColumn("pcs") >= 0 Then
                                            Cmd.Parameters.AddWithValue("p" & "SPcs", Val(flx_Entry.GetDataDisplay(mBRow, "pcs")))
                                        Else
                                            Cmd.Parameters.AddWithValue("p" & "SPcs", 0)
                                        End If

                                    Case "BILLDT"
                                        Cmd.Parameters.AddWithValue("p" & "billDt", Format(Date.Parse(BillDateBox.Text), "yyyy/MM/dd"))

                                    Case Else
                                        ' Same prefix rule as for empty grid cells, but read from
                                        ' the schema row's `DataType`.
                                        Select Case Mid(oDR(i)("DataType"), 1, 3).ToString.ToUpper
                                            Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                                Cmd.Parameters.AddWithValue("p" & oDR(i)("ColName"), 0)
                                            Case "var".ToUpper, "cha".ToUpper
                                                Cmd.Parameters.AddWithValue("p" & oDR(i)("ColName"), "")
                                            Case "dat".ToUpper
                                                Cmd.Parameters.AddWithValue("p" & oDR(i)("ColName"), Format(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                        End Select
                                End Select
                            Next

                            ' After each execute, the parameters are cleared so the next row
                            ' starts empty and no name is added twice.
                            Cmd.ExecuteNonQuery()
                            Cmd.Parameters.Clear()

                            mRet = True
                        End If
                    Next
                End With
            End Using

        Catch ex As Exception
            ' A failure stops at the current row; rows inserted before it stay, since no
            ' transaction is opened here.
            mRet = False
            XtraMessageBox.Show("[SaveBillTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            oDR = Nothing
            sCols = Nothing
            ' The schema table is disposed in every case, including after an error.
            oDT.Dispose()

            Me.Cursor = Cursors.Default

        End Try
        Return mRet
    End Function
    ''' <summary>
    ''' Replaces the bill's add/less rows with one `Insert_bill_add_less_trans` call per
    ''' `flx_AddLess` row that has a positive `TransID`. Each row's cells, its post-in-account check
    ''' state and its company ID are sent.
    ''' </summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer, Optional ByVal copycocd As Integer = 0) As Boolean
        Dim mRet As Boolean = True
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The bill's existing add/less rows are deleted before reinsertion, mirroring the item
            ' save.
            _Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _COMPANYID, _CONN, 0)

            Using Cmd As New MySqlCommand("Insert_bill_add_less_trans", _CONN)
                Cmd.CommandTimeout = _CONN.ConnectionTimeout
                Cmd.CommandType = CommandType.StoredProcedure

                For mBRow As Integer = 1 To (flx_AddLess.Rows.Count - 1)
                    ' `Val` turns a blank or non-numeric `TransID` into 0, so such rows are
                    ' skipped.
                    If Val(flx_AddLess(mBRow, flxALCols.TransID)) > 0 Then
                        ' Each inserted row's `TrnasID` is fetched from `_Services.GetMaxNo` on
                        ' `bill_add_less_trans.TrnasID`, queried once per row.
                        Cmd.Parameters.AddWithValue("pTrnasID", _Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", _CONN))
                        Cmd.Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                        Cmd.Parameters.AddWithValue("pSrNo", flx_AddLess(mBRow, flxALCols.SrNo))
                        ' The description is capped at 35 characters.
                        Cmd.Parameters.AddWithValue("pDescription", Mid(CStr(flx_AddLess(mBRow, flxALCols.Description)), 1, 35))
                        Cmd.Parameters.AddWithValue("pRateAmount", flx_AddLess(mBRow, flxALCols.RateAmount))
                        Cmd.Parameters.AddWithValue("pOnAmount", flx_AddLess(mBRow, flxALCols.OnAmount))
                        Cmd.Parameters.AddWithValue("pAmount", flx_AddLess(mBRow, flxALCols.ALAmount))
                        Cmd.Parameters.AddWithValue("pRemark", IIf(IsDBNull(flx_AddLess(mBRow, flxALCols.Remarks)), "", Mid(CStr(flx_AddLess(mBRow, flxALCols.Remarks)), 1, 30)))
                        Cmd.Parameters.AddWithValue("pOutPutAmount", flx_AddLess(mBRow, flxALCols.OutPut))
                        Cmd.Parameters.AddWithValue("pALTransID", flx_AddLess(mBRow, flxALCols.TransID))
                        Cmd.Parameters.AddWithValue("pACTransID", flx_AddLess(mBRow, flxALCols.ACTransID))

                        Cmd.Parameters.AddWithValue("pExpression", flx_AddLess(mBRow, flxALCols.Expression))
                        Cmd.Parameters.AddWithValue("pBehavior", flx_AddLess(mBRow, flxALCols.Behavior))
                        Cmd.Parameters.AddWithValue("pCalWithBill", flx_AddLess(mBRow, flxALCols.CalWithBill))

                        Cmd.Parameters.AddWithValue("pSourceValue", flx_AddLess(mBRow, flxALCols.SourceVal))
                        Cmd.Parameters.AddWithValue("pALOutPut", flx_AddLess(mBRow, flxALCols.Kind))

                        ' A non-zero `copycocd` replaces the current company ID, which lets the
                        ' rows be written under another company.
                        Cmd.Parameters.AddWithValue("pCompanyID", IIf(copycocd = 0, _COMPANYID, copycocd))

                        ' The check state maps to the string "1" when checked and "0" when
                        ' unchecked; any other state, such as no checkbox, sends "-1".
                        Select Case flx_AddLess.GetCellCheck(mBRow, flxALCols.PostInAC)
                            Case CheckEnum.Checked
                                Cmd.Parameters.AddWithValue("pPostInAccount", "1")
                            Case CheckEnum.Unchecked
                                Cmd.Parameters.AddWithValue("pPostInAccount", "0")
                            Case Else
                                Cmd.Parameters.AddWithValue("pPostInAccount", "-1")
                        End Select

                        ' The transaction type is always "BILL" here.
                        Cmd.Parameters.AddWithValue("pTTYPE", "BILL")

                        ' The id is read from the displayed text through `Val`, so a blank cell
                        ' sends 0.
                        Cmd.Parameters.AddWithValue("precpay_id", Val(flx_AddLess.GetDataDisplay(mBRow, flxALCols.recpay_id)))

                        Cmd.ExecuteNonQuery()
                        Cmd.Parameters.Clear()

                    End If
                Next
            End Using

            ' True is returned even when no row qualified and nothing was inserted.
            mRet = True
        Catch ex As Exception
            mRet = False
            XtraMessageBox.Show("[SaveBillAddLessTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally

            Me.Cursor = Cursors.Default

        End Try
        Return mRet

    End Function
#End Region

End Class
