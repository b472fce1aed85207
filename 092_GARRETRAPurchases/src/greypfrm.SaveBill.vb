' Saves a grey purchase bill and its takas, and checks the voucher number the user types.
' SaveInBillMaster writes the header row with the stored procedure Insert_Bill_Master inside a
' transaction. It returns the new TrnasID, or 0 on failure. SaveTakas writes one row per taka with
' insert_takas for a given bill id. It takes the rows either from TAKA_TABLE or from the flx_Entry
' grid, and in edit mode it first clears the bill's existing items. Every method shares the form's
' open conn, and rate and amount lookups read flx_Entry.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts one takas row per taka for bill pbillid. There is no transaction here, so if a row
    ''' fails, the rows already inserted stay and the error is only reported through Exceptions.
    ''' </summary>
    Private Sub SaveTakas(ByVal pTakawiseEnabled As Boolean, ByVal pbillid As Int32)
        ' Counts only the rows actually saved, so taka row numbers stay contiguous even when grid
        ' rows are skipped.
        Dim mRow As Int32 = 0
        Dim mTrnasID As Int32
        Dim cmd As MySqlCommand = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Taka..")
            Application.DoEvents()

            ' In edit mode, every item already stored for the bill is removed first, so re-saving
            ' does not duplicate takas.
            If EditMode = True Then
                Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.All, pbillid, 0, conn, 0)
            End If

            ' One command is reused for every row; its parameters are cleared after each
            ' execution.
            cmd = conn.CreateCommand
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "insert_takas"

            ' The takawise path reads TAKA_TABLE. The other path reads the visible grid rows
            ' directly.
            If pTakawiseEnabled = True Then
                For Each itm As DataRow In TAKA_TABLE.Rows
                    mRow = mRow + 1
                    ' Each taka gets its own trnasid from Services.GetMaxNo. The same id is used
                    ' afterwards to update WTSHRT for this row.
                    mTrnasID = Services.GetMaxNo("takas", "trnasid", "", conn)
                    cmd.Parameters.AddWithValue("ptrnasid", mTrnasID)
                    ' Builds the row key as the bill id padded to 15 digits, a dot, then the row
                    ' number padded to 3 digits; bill 42, row 3 gives "000000000000042.003". puid
                    ' gets the same value.
                    cmd.Parameters.AddWithValue("ptakarow", Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(mRow, Replace(Space(3), " ", "0")))
                    cmd.Parameters.AddWithValue("puid", Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(mRow, Replace(Space(3), " ", "0")))
                    cmd.Parameters.AddWithValue("ptrtype", "GPUR")
                    cmd.Parameters.AddWithValue("pbillid", pbillid)
                    cmd.Parameters.AddWithValue("plotno", "")
                    ' On this path the pcs and qty values fill the d, p and final columns alike.
                    cmd.Parameters.AddWithValue("pdpcs", itm("pcs"))
                    cmd.Parameters.AddWithValue("pdqty", itm("qty"))
                    cmd.Parameters.AddWithValue("pcpcs", 0)
                    cmd.Parameters.AddWithValue("pcqty", 0)
                    cmd.Parameters.AddWithValue("pppcs", itm("pcs"))
                    cmd.Parameters.AddWithValue("ppqty", itm("qty"))
                    cmd.Parameters.AddWithValue("pspcs", 0)
                    cmd.Parameters.AddWithValue("psqty", 0)
                    cmd.Parameters.AddWithValue("ppcs", itm("pcs"))
                    cmd.Parameters.AddWithValue("pqty", itm("qty"))
                    cmd.Parameters.AddWithValue("pSHORT", 0)
                    cmd.Parameters.AddWithValue("pSHRT_PER", 0)
                    cmd.Parameters.AddWithValue("pcontakarow", "")
                    cmd.Parameters.AddWithValue("ptaka", itm("taka"))
                    cmd.Parameters.AddWithValue("pitemcode", itm("itemcode"))
                    ' TAKA_TABLE has no rate or amount, so both are looked up from the flx_Entry
                    ' row whose TAKA cell matches this taka. They become 0 when no row matches.
                    cmd.Parameters.AddWithValue("prate", GetTakaRate(itm("taka")))
                    cmd.Parameters.AddWithValue("pamount", GetTakaAmount(itm("taka")))
                    cmd.Parameters.AddWithValue("ptp", 0)
                    ' Optional grid columns are checked with FindColumn; a missing column sends 0
                    ' instead of reading a field that may not exist.
                    If FindColumn("WEIGHT") > -1 Then
                        cmd.Parameters.AddWithValue("pWEIGHT", itm("WEIGHT"))
                    Else
                        cmd.Parameters.AddWithValue("pWEIGHT", 0)
                    End If
                    If Not (FindColumn("CHKMTRS") < 0) Then
                        cmd.Parameters.AddWithValue("pCHKMTRS", itm("CHKMTRS"))
                    Else
                        ' Without a CHKMTRS column, the checked metres default to the row's qty
                        ' rather than 0.
                        cmd.Parameters.AddWithValue("pCHKMTRS", itm("qty"))
                    End If
                    If Not (FindColumn("CHKKG") < 0) Then
                        cmd.Parameters.AddWithValue("pCHKKG", itm("CHKKG"))
                    Else
                        cmd.Parameters.AddWithValue("pCHKKG", 0)
                    End If
                    If Not (FindColumn("MTRSDIFF") < 0) Then
                        cmd.Parameters.AddWithValue("pMTRSDIFF", itm("MTRSDIFF"))
                    Else
                        cmd.Parameters.AddWithValue("pMTRSDIFF", 0)
                    End If
                    If Not (FindColumn("KGDIFF") < 0) Then
                        cmd.Parameters.AddWithValue("pKGDIFF", itm("KGDIFF"))
                    Else
                        cmd.Parameters.AddWithValue("pKGDIFF", 0)
                    End If
                    If Not (FindColumn("WASTE") < 0) Then
                        cmd.Parameters.AddWithValue("pWASTE", itm("WASTE"))
                    Else
                        cmd.Parameters.AddWithValue("pWASTE", 0)
                    End If
                    If Not (FindColumn("TAKANO") < 0) Then
                        cmd.Parameters.AddWithValue("pTAKANO", itm("TAKANO"))
                    Else
                        cmd.Parameters.AddWithValue("pTAKANO", 0)
                    End If
                    cmd.Parameters.AddWithValue("pubillid", pbillid)
                    cmd.Parameters.AddWithValue("pTP_DESC", "")
                    cmd.Parameters.AddWithValue("pPCHALN", "")
                    cmd.Parameters.AddWithValue("pBSRNO", 0)
                    cmd.ExecuteNonQuery()

                    ' AddWithValue appends, so without clearing, the next row would carry a second
                    ' set of the same parameter names.
                    cmd.Parameters.Clear()

                    ' insert_takas is given no WTSHRT value, so it is written afterwards by a
                    ' separate update keyed on this row's trnasid.
                    Services.ExecuteQuery("UPDATE takas SET WTSHRT=" & Val(itm("WTSHRT")) & " WHERE trnasid=" & mTrnasID & ";", True, conn)
                Next

            Else
                With flx_Entry
                    ' Starts at 1 because row 0 of the grid is its header row.
                    For mRows As Int32 = 1 To .Rows.Count - 1
                        ' Only rows whose ITEMCODE evaluates to a number above 0 are saved; blank
                        ' or non-numeric item codes are skipped.
                        If Val(.GetDataDisplay(mRows, "ITEMCODE")) > 0 Then
                            mRow = mRow + 1
                            mTrnasID = Services.GetMaxNo("takas", "trnasid", "", conn)
                            cmd.Parameters.AddWithValue("ptrnasid", mTrnasID)
                            cmd.Parameters.AddWithValue("ptakarow", Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(mRow, Replace(Space(3), " ", "0")))
                            cmd.Parameters.AddWithValue("puid", Format(pbillid, Replace(Space(15), " ", "0")) & "." & Format(mRow, Replace(Space(3), " ", "0")))
                            cmd.Parameters.AddWithValue("ptrtype", "GPUR")
                            cmd.Parameters.AddWithValue("pbillid", pbillid)
                            cmd.Parameters.AddWithValue("plotno", "")
                            ' Unlike the takawise path, the d columns are 0 here and only the p
                            ' and final pcs/qty columns are filled.
                            cmd.Parameters.AddWithValue("pdpcs", 0)
                            cmd.Parameters.AddWithValue("pdqty", 0)
                            cmd.Parameters.AddWithValue("pcpcs", 0)
                            cmd.Parameters.AddWithValue("pcqty", 0)
                            cmd.Parameters.AddWithValue("pppcs", Val(.GetDataDisplay(mRows, "pcs")))
                            cmd.Parameters.AddWithValue("ppqty", Val(.GetDataDisplay(mRows, "qty")))
                            cmd.Parameters.AddWithValue("pspcs", 0)
                            cmd.Parameters.AddWithValue("psqty", 0)
                            cmd.Parameters.AddWithValue("ppcs", Val(.GetDataDisplay(mRows, "pcs")))
                            cmd.Parameters.AddWithValue("pqty", Val(.GetDataDisplay(mRows, "qty")))
                            cmd.Parameters.AddWithValue("pSHORT", 0)
                            cmd.Parameters.AddWithValue("pSHRT_PER", 0)
                            cmd.Parameters.AddWithValue("pcontakarow", "")
                            ' TAKA, ITEMCODE and TAKANO are passed as displayed text, while
                            ' numeric cells go through Val, which turns blanks into 0.
                            cmd.Parameters.AddWithValue("ptaka", .GetDataDisplay(mRows, "TAKA"))
                            cmd.Parameters.AddWithValue("pitemcode", .GetDataDisplay(mRows, "ITEMCODE"))
                            cmd.Parameters.AddWithValue("prate", Val(.GetDataDisplay(mRows, "rate")))
                            cmd.Parameters.AddWithValue("pamount", Val(.GetDataDisplay(mRows, "Amount")))
                            cmd.Parameters.AddWithValue("ptp", 0)
                            If FindColumn("WEIGHT") > -1 Then
                                cmd.Parameters.AddWithValue("pWEIGHT", Val(.GetDataDisplay(mRows, "WEIGHT")))
                            Else
                                cmd.Parameters.AddWithValue("pWEIGHT", 0)
                            End If
                            If Not (FindColumn("CHKMTRS") < 0) Then
                                cmd.Parameters.AddWithValue("pCHKMTRS", Val(.GetDataDisplay(mRows, "CHKMTRS")))
                            Else
                                ' Same fallback as the takawise path: the row's QTY stands in for
                                ' checked metres when the CHKMTRS column is absent.
                                cmd.Parameters.AddWithValue("pCHKMTRS", Val(.GetDataDisplay(mRows, "QTY")))
                            End If
                            If Not (FindColumn("CHKKG") < 0) Then
                                cmd.Parameters.AddWithValue("pCHKKG", Val(.GetDataDisplay(mRows, "CHKKG")))
                            Else
                                cmd.Parameters.AddWithValue("pCHKKG", 0)
                            End If
                            If Not (FindColumn("MTRSDIFF") < 0) Then
                                cmd.Parameters.AddWithValue("pMTRSDIFF", Val(.GetDataDisplay(mRows, "MTRSDIFF")))
                            Else
                                cmd.Parameters.AddWithValue("pMTRSDIFF", 0)
                            End If
                            If Not (FindColumn("KGDIFF") < 0) Then
                                cmd.Parameters.AddWithValue("pKGDIFF", Val(.GetDataDisplay(mRows, "KGDIFF")))
                            Else
                                cmd.Parameters.AddWithValue("pKGDIFF", 0)
                            End If
                            If Not (FindColumn("WASTE") < 0) Then
                                cmd.Parameters.AddWithValue("pWASTE", Val(.GetDataDisplay(mRows, "WASTE")))
                            Else
                                cmd.Parameters.AddWithValue("pWASTE", 0)
                            End If
                            If Not (FindColumn("TAKANO") < 0) Then
                                cmd.Parameters.AddWithValue("pTAKANO", .GetDataDisplay(mRows, "TAKANO"))
                            Else
                                cmd.Parameters.AddWithValue("pTAKANO", 0)
                            End If
                            cmd.Parameters.AddWithValue("pubillid", pbillid)
                            cmd.Parameters.AddWithValue("pTP_DESC", "")
                            cmd.Parameters.AddWithValue("pPCHALN", "")
                            cmd.Parameters.AddWithValue("pBSRNO", 0)
                            cmd.ExecuteNonQuery()

                            cmd.Parameters.Clear()

                            ' Same follow-up WTSHRT update as in the takawise path, using the
                            ' grid's WTSHRT cell.
                            Services.ExecuteQuery("UPDATE takas SET WTSHRT=" & Val(.GetDataDisplay(mRows, "WTSHRT")) & " WHERE trnasid=" & mTrnasID & ";", True, conn)
                        End If
                    Next
                End With
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SaveTakas")
        Finally
            cmd.Dispose()
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first grid row from row 1 on whose TAKA cell fully matches pTakarow, ignoring
    ''' case, without wrapping, and returns that row's rate. Returns 0 when nothing matches or the
    ''' search fails.
    ''' </summary>
    Private Function GetTakaRate(ByVal pTakarow As Integer) As Double
        Dim mReturn As Double = 0
        Try
            Dim mFoundRow As Int32 = flx_Entry.FindRow(pTakarow.ToString, 1, flx_Entry.Cols.Item("TAKA").Index, False, True, False)
            If Not (mFoundRow < 0) Then
                mReturn = Val(flx_Entry.GetDataDisplay(mFoundRow, "rate"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaRate")
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Same lookup as GetTakaRate, but returns the matched row's Amount.
    ''' </summary>
    Private Function GetTakaAmount(ByVal pTakarow As Integer) As Double
        Dim mReturn As Double = 0
        Try
            Dim mFoundRow As Int32 = flx_Entry.FindRow(pTakarow.ToString, 1, flx_Entry.Cols.Item("TAKA").Index, False, True, False)
            If Not (mFoundRow < 0) Then
                mReturn = Val(flx_Entry.GetDataDisplay(mFoundRow, "Amount"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaAmount")
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Checks the voucher number when the field loses focus. It looks for another bill of this
    ''' company and menu type with the same voucher, and excludes the bill currently loaded (TrnasID
    ''' held in txt_Bill.Tag).
    ''' </summary>
    Private Sub txt_VucherNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        Dim Indx As Int32
        ' The lookup runs before the empty check. An empty or non-numeric entry is looked up as
        ' voucher 0, but that result is only used when the number is valid.
        Indx = Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn, False)
        If txt_VucherNo.Text.Length = 0 Then
            Me.ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + vbCrLf + _
                                "Voucher Number should be provided.")
        Else
            If Val(txt_VucherNo.Text) = 0 Then
                Me.ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." + vbCrLf + _
                                "Voucher Number should be a valid numeral Greater than Zero.")
            Else
                ' A positive result is the TrnasID of the clashing bill; it is used below as the
                ' bill to load.
                If Indx > 0 Then
                    If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        'release the reservations of the actual voucher/bill
                        Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                        ' Both the voucher reservation and the edit-mode reservations held for the
                        ' current form are released before the other bill is taken over.
                        Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
                        ' Points the form at the existing bill. LOADING is set only for the
                        ' duration of the load.
                        txt_Bill.Tag = Indx
                        LOADING = True
                        PrepareToLoadExistedBill()
                        LOADING = False
                    Else
                        ' When the user declines, the error stays on the field.
                        Me.ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." + vbCrLf + _
                             "A Voucher, with this number already exist.")
                    End If
                Else
                    Me.ErrProvdr.SetError(txt_VucherNo, "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first ";"-separated part of the broker lookup for this name and account,
    ''' converted to an integer. Returns 0 if that part cannot be converted.
    ''' </summary>
    Private Function GetBrokerID(ByVal BrokerName As String) As Int32
        Dim mReturn As Int32 = 0
        Dim mBrokerTransactionID() = Services.GetBrokerTransactionID(BrokerName, txt_Account.Tag, conn).Split(";")
        Try
            mReturn = Int(mBrokerTransactionID(0))
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerID")
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Writes the bill header and returns its new TrnasID. On any failure the transaction is rolled
    ''' back and 0 is returned, so 0 means nothing was saved.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Int32, ByVal mnuTypeAcID As Int32, ByVal billclear As String) As Int32
        Dim mReturn As Int32 = 0
        Dim cmd As MySqlCommand = Nothing
        Dim trnx As MySqlTransaction = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")

            cmd = conn.CreateCommand
            trnx = conn.BeginTransaction
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Insert_Bill_Master"
            cmd.Transaction = trnx

            With cmd
                ' Also updates the form's _BrokerCode from the default grid's first row as a side
                ' effect, before it is sent as pBrokerCode.
                _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                ' The id is taken before the insert and both passed in and returned, so the caller
                ' gets the same TrnasID that was stored.
                mReturn = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                .Parameters.AddWithValue("pTrnasID", mReturn)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pCoID", _CompanyID)
                .Parameters.AddWithValue("pMenuType", _mnuType)
                .Parameters.AddWithValue("pAcTrnasID", mAccountID)
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID) 'the greypurchase ID 
                .Parameters.AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pChalln", txt_Challan.Text.Trim.ToUpper)
                ' The typed date is parsed and rewritten as yyyy/MM/dd. An unparsable date throws,
                ' and the whole master save rolls back.
                .Parameters.AddWithValue("pBillDate", Format(DateTime.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))  'Always Stored As Invoice date
                .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(CStr(flx_Misc.Item(0, 7)), conn))
                .Parameters.AddWithValue("pHasteCode", Services.GetHasteID(CStr(flx_Misc_Defalt(1, 1)), conn))
                ' Free-text fields are cut with Mid to fixed lengths (20, 10, 50, 40 characters),
                ' so longer input is stored truncated rather than rejected.
                .Parameters.AddWithValue("pLRNumber", Mid(CStr(flx_Misc.Item(0, 1)), 1, 20))
                .Parameters.AddWithValue("pLRDate", Format(flx_Misc.Item(0, 3), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pCaseNo", Mid(CStr(flx_Misc.Item(0, 5)), 1, 20))
                .Parameters.AddWithValue("pNoOfCases", Mid(CStr(flx_Misc.Item(1, 5)), 1, 10))
                .Parameters.AddWithValue("pWeight", Mid(CStr(flx_Misc.Item(1, 1)), 1, 10))
                .Parameters.AddWithValue("pFreight", Mid(CStr(flx_Misc.Item(1, 3)), 1, 10))
                .Parameters.AddWithValue("pDhara", Mid(CStr(flx_Misc_Defalt(2, 1)), 1, 10))
                .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                .Parameters.AddWithValue("pRemarks", Mid(CStr(flx_Misc_Defalt(5, 1)), 1, 50).Trim)
                ' NET_AMOUNT is sent both as pNetAmount and as pact_recamt.
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                .Parameters.AddWithValue("pOrderNo", nedit_porder.Text)
                .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pRecPayAmount", 0)
                .Parameters.AddWithValue("pUserID", _UserID)
                .Parameters.AddWithValue("pUpdatedUser", _UserID)
                ' Created and updated dates are both today's date; the update date is not kept
                ' from an earlier save.
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pSlipVoucher", CInt(0))
                .Parameters.AddWithValue("pUpd", billclear)
                .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                .Parameters.AddWithValue("pDelivery", Val(txt_delivery.Tag))
                ' A null destination cell becomes an empty string before trimming and
                ' upper-casing.
                .Parameters.AddWithValue("pDestination", Mid(CStr(IIf(IsDBNull(flx_Misc.Item(1, 7)), "", flx_Misc.Item(1, 7))), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus the pay days entered in the default grid; 30
                ' pay days gives a date 30 days after the bill date, and blank pay days gives the
                ' bill date itself.
                .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), DateTime.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", 0)
                .Parameters.AddWithValue("pchecker", Mid(cmb_Checker.Text, 1, 40).ToUpper)
                .Parameters.AddWithValue("pchdt", Format(DateTime.Parse(txtmsk_ChlnDate.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(DateTime.Parse(txtmsk_ChkrDate.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", Mid(cmb_Godwn.Text, 1, 10).ToUpper)
                .Parameters.AddWithValue("plotno", "")
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", "")
                .Parameters.AddWithValue("pINV_TYPE", "")
                .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)

                .ExecuteNonQuery()
            End With
            ' Commit happens only after the procedure ran without error; any exception before it
            ' leads to the rollback below.
            trnx.Commit()

        Catch ex As Exception
            mReturn = 0
            If trnx IsNot Nothing Then trnx.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            cmd.Dispose()
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return mReturn
    End Function

End Class
