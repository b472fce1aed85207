' Saves one row of the sale-bill grid in three stages: a bill header in billmaster, the row's
' detail record in BTRANS, and the account postings for the bill. SaveInBillMaster updates an
' existing header when the row already carries a bill id, and otherwise inserts one with new ids.
' SaveTransactions builds its INSERT only from grid columns that also appear in the BTRANS column
' list that GetSchema loads, so that list must be loaded first. SaveGARRETRATranssaction removes
' any earlier postings for the bill and then writes new ones only when ACCOUNT_POST is on. Each
' stage uses the shared CONN and reports errors through Exceptions, returning 0 or False.
Imports System.Math
Imports GARRETRA.Common.CommonFunctions
Imports GARRETRA.Validator.Interface

Imports GARRETRA.Options.Interface

Partial Public Class msform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    '''     This function inserts record in billmaster
    ''' </summary>
    '''
    ''' <param name="mrow">Row from which voucher no to taken</param>
    Private Function SaveInBillMaster(ByVal mrow As Integer, ByRef voucher As Integer) As Integer
        ' Val turns an empty or non-numeric cell into 0. A value of 0 sends the row to the insert
        ' branch, and any positive id selects the update branch.
        Dim mBILLTRANSID As Integer = Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID"))
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim tr As MySql.Data.MySqlClient.MySqlTransaction = Nothing
        ' The ByRef voucher lets the caller see the voucher number. The update branch leaves it as
        ' the grid value, and the insert branch replaces it with a new number.
        voucher = flx_entry.GetDataDisplay(mrow, "VOUCHER")
        Try

            If mBILLTRANSID > 0 Then
                cmd = CONN.CreateCommand
                ' The transaction belongs to the shared connection. It is committed once after
                ' either branch, or rolled back in the Catch block.
                tr = CONN.BeginTransaction
                cmd.CommandTimeout = CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "Update_Bill_Master"
                cmd.Transaction = tr
                With cmd
                    .Parameters.AddWithValue("pTrnasID", mBILLTRANSID)
                    .Parameters.AddWithValue("pVoucherNo", Val(flx_entry.GetDataDisplay(mrow, "VOUCHER")))
                    .Parameters.AddWithValue("pAcTrnasID", Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")))
                    ' The first 20 characters of DESIGN_IMG are sent as both bill and challan
                    ' number. Shorter text is passed unchanged.
                    .Parameters.AddWithValue("pBill", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    .Parameters.AddWithValue("pChalln", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    ' Date.Parse uses the current culture, so an unparseable BILLDT throws here.
                    ' The transaction is then rolled back and 0 is returned. The same bill date is
                    ' also used for the LR date, due date and both check dates.
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", Val(flx_entry.GetDataDisplay(mrow, "BCD")))
                    .Parameters.AddWithValue("pTranportrCode", 0)
                    .Parameters.AddWithValue("pHasteCode", 0)
                    .Parameters.AddWithValue("pLRNumber", "")
                    .Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", "")
                    .Parameters.AddWithValue("pNoOfCases", 0)
                    .Parameters.AddWithValue("pWeight", 0)
                    .Parameters.AddWithValue("pFreight", 0)
                    .Parameters.AddWithValue("pDhara", 0)
                    .Parameters.AddWithValue("pPayDays", 0)

                    ' FindColumn gives a negative result when the grid has no REMARK column, and
                    ' the remark is then sent empty. Otherwise it is cut to 30 characters.
                    If Not FindColumn("REMARK") < 0 Then
                        .Parameters.AddWithValue("pRemarks", Mid(flx_entry.GetDataDisplay(mrow, "REMARK"), 1, 30))
                    Else
                        .Parameters.AddWithValue("pRemarks", "")
                    End If

                    ' The single AMOUNT cell feeds net, actual net, gross and received amount
                    ' alike.
                    .Parameters.AddWithValue("pNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pActualNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pOrderNo", 0)
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUserID", USER_ID)
                    .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                    .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pmnuAcTransID", Val(txt_account.Tag))
                    ' The party group id is looked up from the row's account on every save, using
                    ' the same open connection.
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")), CONN))
                    .Parameters.AddWithValue("pEPTID", EPT_ID)
                    .Parameters.AddWithValue("pGAmt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pDelivery", 0)
                    .Parameters.AddWithValue("pDestination", "")
                    .Parameters.AddWithValue("pduedate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo(Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20)))

                    ' In the update branch a cash sale only changes pchecker. The pUpd and
                    ' received-amount parameters are sent only on insert.
                    If CASH_SALE Then
                        .Parameters.AddWithValue("pchecker", "CASH")
                    Else
                        .Parameters.AddWithValue("pchecker", "")
                    End If

                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", "")
                    .Parameters.AddWithValue("pterms", "")

                    If SearchColumns("PCS") Then
                        ' The PCS and QTY cells are passed as displayed text, without Val. When
                        ' the grid lacks the column, 0 is sent instead.
                        .Parameters.AddWithValue("ptot_pcs", flx_entry.GetDataDisplay(mrow, "PCS"))
                    Else
                        .Parameters.AddWithValue("ptot_pcs", 0)
                    End If


                    If SearchColumns("QTY") Then
                        .Parameters.AddWithValue("ptot_qty", flx_entry.GetDataDisplay(mrow, "QTY"))
                    Else
                        .Parameters.AddWithValue("ptot_qty", 0)
                    End If

                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")

                    .Parameters.AddWithValue("pact_recamt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))

                    .ExecuteNonQuery()
                End With
            Else
                ' Both new numbers come from Services.GetMaxNo on billmaster before the insert
                ' runs. The bill id is taken over the whole table.
                mBILLTRANSID = Services.GetMaxNo("billmaster", "TrnasID", "", CONN)

                ' The voucher number is scoped by a filter string such as "CoID=3 AND
                ' MenuType=200", so each company and menu type count separately. This assignment
                ' also updates the caller's ByRef voucher.
                voucher = Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString, CONN)

                cmd = CONN.CreateCommand
                tr = CONN.BeginTransaction
                cmd.CommandTimeout = CONN.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "Insert_Bill_Master"
                cmd.Transaction = tr
                With cmd
                    .Parameters.AddWithValue("pTrnasID", mBILLTRANSID)
                    .Parameters.AddWithValue("pVoucherNo", voucher)
                    .Parameters.AddWithValue("pCoID", COMPANY_ID)
                    .Parameters.AddWithValue("pMenuType", MENU_TYPE)
                    .Parameters.AddWithValue("pAcTrnasID", Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")))
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")), CONN))
                    .Parameters.AddWithValue("pmnuAcTransID", Val(txt_account.Tag))
                    .Parameters.AddWithValue("pBill", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    .Parameters.AddWithValue("pChalln", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", Val(flx_entry.GetDataDisplay(mrow, "BCD")))
                    .Parameters.AddWithValue("pTranportrCode", 0)
                    .Parameters.AddWithValue("pHasteCode", 0)
                    .Parameters.AddWithValue("pLRNumber", "")
                    .Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", "")
                    .Parameters.AddWithValue("pNoOfCases", 0)
                    .Parameters.AddWithValue("pWeight", 0)
                    .Parameters.AddWithValue("pFreight", 0)
                    .Parameters.AddWithValue("pDhara", 0)
                    .Parameters.AddWithValue("pPayDays", 0)
                    If Not FindColumn("REMARK") < 0 Then
                        .Parameters.AddWithValue("pRemarks", Mid(flx_entry.GetDataDisplay(mrow, "REMARK"), 1, 30))
                    Else
                        .Parameters.AddWithValue("pRemarks", "")
                    End If
                    .Parameters.AddWithValue("pNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pActualNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pOrderNo", 0)
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUserID", USER_ID)
                    .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                    .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pSlipVoucher", 0)

                    ' A cash sale is stored as already settled, with pUpd "1" and a received
                    ' amount equal to AMOUNT. A credit sale stores "0" and 0.
                    If CASH_SALE Then
                        .Parameters.AddWithValue("pUpd", "1")
                        .Parameters.AddWithValue("pRecPayAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                        .Parameters.AddWithValue("pchecker", "CASH")
                    Else
                        .Parameters.AddWithValue("pUpd", "0")
                        .Parameters.AddWithValue("pRecPayAmount", 0)
                        .Parameters.AddWithValue("pchecker", "")
                    End If

                    .Parameters.AddWithValue("pEPTID", EPT_ID)
                    .Parameters.AddWithValue("pGAmt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pDelivery", 0)
                    .Parameters.AddWithValue("pDestination", "")
                    .Parameters.AddWithValue("pduedate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo(Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20)))
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))

                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", "")
                    .Parameters.AddWithValue("pterms", "")

                    If SearchColumns("PCS") Then
                        .Parameters.AddWithValue("ptot_pcs", flx_entry.GetDataDisplay(mrow, "PCS"))
                    Else
                        .Parameters.AddWithValue("ptot_pcs", 0)
                    End If


                    If SearchColumns("QTY") Then
                        .Parameters.AddWithValue("ptot_qty", flx_entry.GetDataDisplay(mrow, "QTY"))
                    Else
                        .Parameters.AddWithValue("ptot_qty", 0)
                    End If

                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")
                    .Parameters.AddWithValue("pact_recamt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))

                    .ExecuteNonQuery()

                End With
            End If
            ' Commits whichever stored procedure ran. Nothing is kept if an earlier step threw.
            tr.Commit()
        Catch ex As Exception
            ' Returning 0 is the only failure signal to the caller. In the insert branch it also
            ' discards the id that GetMaxNo supplied.
            mBILLTRANSID = 0
            If tr IsNot Nothing Then tr.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            cmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        ' Returns the existing id on update, the new id on insert, or 0 after any error.
        Return mBILLTRANSID


    End Function

    ''' <summary>
    '''     This function inserts record in btrans
    ''' </summary>
    '''
    ''' <param name="mrow">Row from which voucher no to taken</param>
    Private Function SaveTransactions(ByVal mrow As Integer) As Boolean
        Dim tres As Boolean = False
        ' An empty TRNASID marks a row never written to BTRANS. A filled one makes the method
        ' delete the bill's earlier rows before inserting.
        Dim mtrnasid As String = flx_entry.GetDataDisplay(mrow, "TRNASID")
        Dim mbilltransid As Integer = Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID"))
        Dim mSrNo As Integer = Val(flx_entry.GetDataDisplay(mrow, "SRNO"))

        Dim tTrnasID As String = ""
        Dim tfields As String = ""
        Dim tvalues As String = ""
        Dim szQuery As String = ""
        Dim mPCS As Integer = 0
        Dim mQTY As Double = 0.0
        Dim tr As MySql.Data.MySqlClient.MySqlTransaction = Nothing
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand = Nothing

        Try

            If mtrnasid.Trim.Length = 0 Then

                ' The id is the bill id padded to 12 digits, a dot, then the serial padded to 3
                ' digits. For bill 45 and serial 2 this gives "000000000045.002".
                tTrnasID = Format(mbilltransid, Replace(Space(12), " ", "0")) & "." & Format(mSrNo, Replace(Space(3), " ", "0"))
                ' The id is written back into the grid so the column loop below can pick it up,
                ' provided BTRANS has a column of that name.
                flx_entry(mrow, "TRNASID") = tTrnasID

            End If

            With flx_entry

                ' Only grid columns whose names CheckField finds in the BTRANS column list are
                ' saved. Each value is formatted by GetValue according to that column's type.
                For mFields As Integer = 0 To .Cols.Count - 1
                    If CheckField(.Cols(mFields).Name) Then
                        tfields &= .Cols(mFields).Name & ","
                        tvalues &= GetValue(mrow, .Cols(mFields).Name) & ","
                    End If
                Next

                ' Mid drops the trailing comma. If no column matched, the length passed is -1, Mid
                ' throws, and the method reports the error and returns False.
                tfields = Mid(tfields, 1, tfields.Length - 1) & ",SPCS,SQTY,MENU_TYPE"

                If SearchColumns("pcs") Then
                    ' GetValue returns text, which is converted here to fill SPCS and SQTY. Both
                    ' stay 0 when the grid has no such column.
                    mPCS = GetValue(mrow, "pcs")
                End If

                If SearchColumns("qty") Then
                    mQTY = GetValue(mrow, "qty")
                End If

                ' The values must follow the same order as the field list, ending with the piece
                ' count, quantity and menu type.
                tvalues = Mid(tvalues, 1, tvalues.Length - 1) & "," & mPCS & "," & mQTY & "," & MENU_TYPE

                ' A finished statement looks like INSERT INTO BTRANS
                ' (TRNASID,AMOUNT,SPCS,SQTY,MENU_TYPE) VALUES ('000000000045.002',1500,10,2.5,0).
                szQuery = "INSERT INTO BTRANS (" & tfields & ") VALUES (" & tvalues & ")"
            End With

            ' The old rows of a saved bill are deleted in the same transaction as the insert.
            cmd = CONN.CreateCommand
            tr = CONN.BeginTransaction
            cmd.CommandTimeout = CONN.ConnectionTimeout
            cmd.Transaction = tr
            ' The delete removes every BTRANS row with this bill id, not only the row with this
            ' serial number.
            If mtrnasid.Trim.Length > 0 Then
                cmd.CommandText = "DELETE FROM BTRANS WHERE BILLTRANSID=" & mbilltransid
                cmd.ExecuteNonQuery()
            End If
            cmd.CommandText = szQuery
            cmd.ExecuteNonQuery()
            ' The delete and the insert are committed together. A failure in either rolls back
            ' both, so the old rows stay.
            tr.Commit()
            tres = True

        Catch ex As Exception
            tres = False
            If tr IsNot Nothing Then tr.Rollback()
            ' The error is reported under the name "SaveData".
            Exceptions(ex.Message, "SaveData")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        Return tres
    End Function

    ''' <summary>
    '''     This function saves pass book entries for sunaccount transactions
    ''' </summary>
    '''
    '''<param name="mrow">Row no of the transaction</param>
    Private Function SaveGARRETRATranssaction(ByVal mrow As Integer, ByVal billid As Integer, ByVal billvhno As Integer) As Boolean

        Dim tres As Boolean = False
        Dim CLEARINGGL() As String

        Try
            ' The clearing data is split on semicolons and its third part is used below. IIf
            ' evaluates both of its arguments, so that part must exist even for a cash sale. With
            ' fewer parts, indexing throws and the method returns False.
            CLEARINGGL = Services.GetGARRETRAClearingData(billid, COMPANY_ID, CONN, MENU_TYPE).Split(";"c)

            ' Earlier postings for this bill are removed before the ACCOUNT_POST check. With
            ' posting disabled, the bill is left with no postings.
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleBill, billid, MENU_TYPE, COMPANY_ID, 0, 0, CONN)


            If ACCOUNT_POST Then

                Dim Conv_trans As Double

                ' With POST set to 1 and a GROSSAMT column, the gross figure is posted; otherwise
                ' AMOUNT is posted. For POST 1, GROSSAMT 1180 and AMOUNT 1000, the main entry
                ' posts 1180.
                If Val(flx_entry.GetDataDisplay(mrow, "POST")) = 1 Then
                    If SearchColumns("GROSSAMT") Then
                        Conv_trans = Val(flx_entry.GetDataDisplay(mrow, "GROSSAMT"))
                    Else
                        Conv_trans = Val(flx_entry.GetDataDisplay(mrow, "AMOUNT"))
                    End If
                Else
                    Conv_trans = Val(flx_entry.GetDataDisplay(mrow, "AMOUNT"))
                End If

                With flx_entry

                    ' The main entry links the row's account with the master account held in
                    ' txt_account.Tag. Only this call's result becomes the method's return value.
                    tres = Services.SaveGARRETRATransaction(billvhno, billid, .GetDataDisplay(mrow, "DESIGN_IMG"), Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")),
                                                       Val(txt_account.Tag), COMPANY_ID, MENU_TYPE, Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")),
                                                       Conv_trans, 0, "", Date.Parse("26/05/1979"), GetTotalPCS(mrow), GetTotalQTY(mrow), 0, GetRemarks(mrow), IIf(CASH_SALE, "1", CLEARINGGL(2)),
                                                       USER_ID, "", Date.Parse("26/05/1979"), "0", 0, 0, 0, Val(.GetDataDisplay(mrow, "BCD")), EPT_ID, AC_YEAR, True, CONN,
                                                       0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0)

                    ' The extra entry needs both an AL_DESC grid column and POST 1. It posts
                    ' VATAMT against PARTY_ID instead of the master account, with broker code 0,
                    ' and its result is ignored.
                    If SearchColumns("AL_DESC") Then

                        If Val(.GetDataDisplay(mrow, "POST")) = 1 Then

                            ' ToUpper lets "less" or "Less" match too. The two calls differ only
                            ' in the flag after AC_YEAR, which is False for LESS and True for
                            ' every other kind.
                            Select Case .GetDataDisplay(mrow, "KIND").ToUpper
                                Case "LESS"

                                    Services.SaveGARRETRATransaction(billvhno, billid, .GetDataDisplay(mrow, "DESIGN_IMG"), Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")),
                                    Val(flx_entry.GetDataDisplay(mrow, "PARTY_ID")), COMPANY_ID, MENU_TYPE, Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")),
                                    Val(flx_entry.GetDataDisplay(mrow, "VATAMT")), 0, "", Date.Parse("26/05/1979"), GetTotalPCS(mrow), GetTotalQTY(mrow), 0, GetRemarks(mrow), IIf(CASH_SALE, "1", CLEARINGGL(2)),
                                                        USER_ID, "", Date.Parse("26/05/1979"), "0", 0, 0, 0, 0, EPT_ID, AC_YEAR, False, CONN,
                                                        0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0)
                                Case Else

                                    Services.SaveGARRETRATransaction(billvhno, billid, .GetDataDisplay(mrow, "DESIGN_IMG"), Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")),
                                    Val(flx_entry.GetDataDisplay(mrow, "PARTY_ID")), COMPANY_ID, MENU_TYPE, Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")),
                                    Val(flx_entry.GetDataDisplay(mrow, "VATAMT")), 0, "", Date.Parse("26/05/1979"), GetTotalPCS(mrow), GetTotalQTY(mrow), 0, GetRemarks(mrow), IIf(CASH_SALE, "1", CLEARINGGL(2)),
                                                        USER_ID, "", Date.Parse("26/05/1979"), "0", 0, 0, 0, 0, EPT_ID, AC_YEAR, True, CONN,
                                                        0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0)
                            End Select

                        End If

                    End If

                End With

            Else
                ' With posting off, the method reports success once the old postings are removed.
                tres = True
            End If

        Catch ex As Exception
            tres = False
            Exceptions(ex.Message, "SaveGARRETRATranssaction")
        Finally
            CLEARINGGL = Nothing
        End Try
        Return tres

    End Function


    ''' <summary>
    ''' Val yields a Double, and assigning it to an Integer rounds to the nearest even value, so
    ''' "12.7" gives 13 and "12.5" gives 12. A missing column or an empty cell gives 0.
    ''' </summary>
    Private Function GetTotalPCS(ByVal mrow As Integer) As Integer
        Dim mpcs As Integer

        mpcs = 0
        Try
            If FindColumn("PCS") >= 0 Then

                mpcs = Val(flx_entry.GetDataDisplay(mrow, "PCS"))

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalPCS")
        End Try
        Return mpcs
    End Function

    ''' <summary>
    ''' Unlike the piece count, the quantity keeps its fraction, so "2.5" gives 2.5. A missing
    ''' column or empty cell gives 0.
    ''' </summary>
    Private Function GetTotalQTY(ByVal mrow As Integer) As Double
        Dim mQty As Double

        mQty = 0.0
        Try
            If FindColumn("QTY") >= 0 Then
                mQty = Val(flx_entry.GetDataDisplay(mrow, "QTY"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalQTY")
        End Try
        Return mQty
    End Function

End Class
