' Saves a purchase bill for this form and posts it to the GARRETRA account ledger.
' SaveInBillMaster inserts the bill header through a stored procedure and returns the new TrnasID,
' or 0 on failure. The two posting methods take a bill master ID: the first posts the bill's net
' amount and the second posts each checked add/less grid row. Shared form state carries values
' between them: _BrokerCode is set while saving the header and passed to every posting, and conn,
' _CompanyID, _mnuType, AC_POSTING and the misc grids are read throughout. Voucher validation and
' broker lookup are the helpers that feed the save.
Imports RaldaDor
Imports GARRETRA.Printing

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True without touching the ledger for write-off entries and False on any exception;
    ''' otherwise the result comes from SaveGARRETRATransaction.
    ''' </summary>
    Private Function SaveGARRETRABillTransactions(ByVal mBillMasterID As Integer) As Boolean
        Dim rtnBoolean As Boolean = False
        Try
            ' This return comes before the removal below, so earlier ledger rows for a write-off
            ' bill stay in place.
            If MILL_WRITE_OFF_ENTRY Then Return True
            'Start with Removing Entries of Bill from Accout Ledger
            Call Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill, mBillMasterID, _mnuType, _CompanyID, , , conn)

            ' The removal has already run, so with posting off, re-saving a bill clears its old
            ' ledger rows and writes no new ones.
            If AC_POSTING = "NO" Then
                Return True
            End If

            ' Clearing data comes back as one semicolon-joined string: part 0 is parsed as a date
            ' and parts 1 and 2 are passed as text. Fewer than three parts raises an index error,
            ' which the Catch turns into False.
            Dim Dates As String = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType)
            Dim ary_dates() As String = Dates.Split(";")

            ' Set only after the early returns; the Finally block restores the default cursor on
            ' every path.
            Me.Cursor = Cursors.WaitCursor

            Dim mNarration As String

            ' The narration comes from row 5, column 1 of the default grid. DBNull, Nothing or
            ' blank give an empty string; otherwise Mid (1-based) keeps at most 30 characters, so
            ' a 45-character remark loses its last 15.
            If IsDBNull(flx_Misc_Defalt.Item(5, 1)) OrElse IsNothing(flx_Misc_Defalt.Item(5, 1)) OrElse flx_Misc_Defalt.Item(5, 1).ToString.Trim.Length = 0 Then
                mNarration = ""
            Else
                mNarration = Mid(flx_Misc_Defalt.Item(5, 1).ToString, 1, 30)
            End If

            ' The amount posted is ACTUAL_NET_AMOUNT and pay days go through Val, so a blank cell
            ' gives 0. The last argument is NET_AMOUNT only under SINGLE_ACCOUNT_POSTING,
            ' otherwise 0. A non-numeric voucher number or bill date raises in CInt or Date.Parse
            ' and ends in the Catch.
            rtnBoolean = Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), _
                                                mBillMasterID, txt_Bill.Text, txt_Account.Tag, _
                                                _mnuMasterAcID, _
                                                _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), _
                                                ACTUAL_NET_AMOUNT, CInt(Val(flx_Misc_Defalt.Item(3, 1))), "", Date.Parse("26/05/1979"), GetTotalPcs, _
                                                 GetTotalQty, 0, mNarration, ary_dates(2), _
                                                _UserID, ary_dates(1), Date.Parse(ary_dates(0)), "0", _
                                                  0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, False, conn, , , , , IIf(SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0))
        Catch ex As Exception
            rtnBoolean = False
            ' Failures are reported through Exceptions and reach the caller only as False.
            Exceptions(ex.Message, "SaveGARRETRABillTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return rtnBoolean
    End Function
    ''' <summary>
    ''' Starts as True, so a grid with no postable rows, or posting turned off, counts as success.
    ''' A failed posting leaves the result False while later rows are still posted.
    ''' </summary>
    Private Function SaveGARRETRAAddLessTransactions(ByVal mBillMasterID As Integer) As Boolean
        Dim rtnBoolean As Boolean = True
        Try
            ' Returns before the wait cursor is set, so the cursor is never changed in this case.
            If AC_POSTING = "NO" Then
                Return True
            End If

            Me.Cursor = Cursors.WaitCursor

            With flx_AddLess
                ' The loop starts at 1 because row 0 is the grid header. A row is posted only when
                ' its TransID is above 0 and its PostInAC cell is checked.
                For I As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(I, flxALCols.TransID)) > 0 Then
                        If .GetCellCheck(I, flxALCols.PostInAC) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            ' Behavior is compared in upper case, so "Add", "ADD" and "add" match
                            ' alike. Any value other than add, less or tds skips the row. A null
                            ' Behavior throws, and the Catch then stops the rest of the rows.
                            Select Case .Item(I, flxALCols.Behavior).ToString.ToUpper
                                Case "add".ToUpper
                                    ' A CalWithBill display of "0" posts the row on its own. Any
                                    ' other value also passes SINGLE_ACCOUNT_POSTING and a 1/0
                                    ' flag derived from it.
                                    If .GetDataDisplay(I, flxALCols.CalWithBill) = "0" Then

                                        ' VB's And does not short-circuit, so
                                        ' SaveGARRETRATransaction runs for every row even after an
                                        ' earlier one fails. Example: results True, False, True
                                        ' give False, with all three rows posted.
                                        rtnBoolean = rtnBoolean And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                            mBillMasterID, txt_Bill.Text,
                                                                            CInt(txt_Account.Tag),
                                                                            .Item(I, flxALCols.ACTransID),
                                                                           _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text),
                                                                            .Item(I, flxALCols.ALAmount),
                                                                            CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), 0,
                                                                             0, 0, "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                            "0", _UserID, "", Date.Parse("26/05/1979"), "0",
                                                                              .Item(I, flxALCols.TransID), .Item(I, flxALCols.RateAmount), .Item(I, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, False, conn)

                                    Else
                                        rtnBoolean = rtnBoolean And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                            mBillMasterID, txt_Bill.Text,
                                                                            CInt(txt_Account.Tag),
                                                                            .Item(I, flxALCols.ACTransID),
                                                                           _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text),
                                                                            .Item(I, flxALCols.ALAmount),
                                                                            CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), 0,
                                                                             0, 0, "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                            "0", _UserID, "", Date.Parse("26/05/1979"), "0",
                                                                              .Item(I, flxALCols.TransID), .Item(I, flxALCols.RateAmount), .Item(I, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, False, conn, , SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0))
                                    End If
                                ' Less and TDS rows share one branch. Their calls differ from the
                                ' add calls only in passing True instead of False just before
                                ' conn.
                                Case "less".ToUpper, "tds".ToUpper
                                    If .GetDataDisplay(I, flxALCols.CalWithBill) = "0" Then
                                        rtnBoolean = rtnBoolean And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                        mBillMasterID, txt_Bill.Text,
                                                                        CInt(txt_Account.Tag),
                                                                        .Item(I, flxALCols.ACTransID),
                                                                       _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text),
                                                                        .Item(I, flxALCols.ALAmount),
                                                                        CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), 0,
                                                                         0, 0, "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                        "0", _UserID, "", Date.Parse("26/05/1979"), "0",
                                                                          .Item(I, flxALCols.TransID), .Item(I, flxALCols.RateAmount), .Item(I, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, True, conn)
                                    Else
                                        rtnBoolean = rtnBoolean And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                        mBillMasterID, txt_Bill.Text,
                                                                        CInt(txt_Account.Tag),
                                                                        .Item(I, flxALCols.ACTransID),
                                                                       _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text),
                                                                        .Item(I, flxALCols.ALAmount),
                                                                        CInt(flx_Misc_Defalt.Item(3, 1)), "", Date.Parse("26/05/1979"), 0,
                                                                         0, 0, "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                        "0", _UserID, "", Date.Parse("26/05/1979"), "0",
                                                                          .Item(I, flxALCols.TransID), .Item(I, flxALCols.RateAmount), .Item(I, flxALCols.OnAmount), _BrokerCode, _EPTemplateID, _AcYear, True, conn, , SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0))
                                    End If
                            End Select
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' Rows posted before the exception stay posted; only the rows after it are skipped.
            rtnBoolean = False
            Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions")
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return rtnBoolean
    End Function

    ''' <summary>
    ''' Runs when the voucher box loses focus. A blank entry or one whose value is zero gets an
    ''' error. So does a number that another bill in the same company and menu type already uses,
    ''' unless the user chooses to load that bill.
    ''' </summary>
    Private Sub txt_VucherNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        Dim Chk As Integer
        ' The TrnasID<>Val(txt_Bill.Tag) term leaves the bill being edited out of the check. For a
        ' new bill the Tag is empty, Val gives 0, and every stored bill counts. Val reads leading
        ' digits, so "12abc" checks voucher 12.
        Chk = Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn)
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be a valid numeral Greater than Zero.")
        ElseIf Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag)) Then
            If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' The reservations held under this form's Tag are released before the form
                ' switches to the existing bill.
                Call Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                Call Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
                ' Chk, from the first EntryExist call, becomes the bill Tag that
                ' PrepareToLoadExistedBill works from.
                txt_Bill.Tag = Chk
                ' LOADING is held True only around the load and set back to False right after it.
                LOADING = True
                Call PrepareToLoadExistedBill()
                LOADING = False
            Else
                ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & vbNewLine & "A Voucher, with this number already exist.")
            End If
        Else
            ' A valid, unused voucher number clears any earlier error on the box.
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub

    ''' <summary>
    ''' Returns the integer part of the first semicolon-separated field from the broker lookup for
    ''' the current account; "17;x" gives 17. A non-numeric first field is caught and gives 0, but
    ''' an exception from the lookup call itself is outside the Try.
    ''' </summary>
    Private Function GetBrokerID(ByVal BrokerName As String) As Integer
        Dim rtnValue As Integer = 0
        Dim aryValues() As String = Services.GetBrokerTransactionID(BrokerName, txt_Account.Tag, conn).Split(";")
        Try
            rtnValue = Int(aryValues(0))
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerID")
        End Try

        Return rtnValue
    End Function

    ''' <summary>
    ''' A linear scan that returns True on the first item equal to value; an empty list returns
    ''' False without looping. Items are compared through late binding, so stored numbers and
    ''' numeric strings both compare by value.
    ''' </summary>
    Private Function SearchTakaIDinAryList(ByVal value As Integer, ByVal AryList As ArrayList) As Boolean
        Dim rtnBoolean As Boolean = False
        If AryList.Count = 0 Then
            Return False
        End If

        For I As Integer = 0 To AryList.Count - 1
            If AryList.Item(I) = value Then
                Return True
            End If
        Next
        Return rtnBoolean
    End Function

    ''' <summary>
    ''' Inserts the bill header and returns its new TrnasID, or 0 if any step throws. As a side
    ''' effect it sets _BrokerCode, which the posting methods then pass to the ledger.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Integer, ByVal mnuTypeAcID As Integer) As Integer
        Dim rtnValue As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            Call ShowProcess(True, "Saving Master...")
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("Insert_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                ' The command gets the same timeout in seconds as the connection, so a slow
                ' procedure fails no sooner than a slow connect.
                cmd.CommandTimeout = conn.ConnectionTimeout
                ' _BrokerCode must be set here, before pBrokerCode is added below.
                _BrokerCode = GetBrokerID(flx_Misc_Defalt.Item(0, 1))

                ' The new TrnasID comes from GetMaxNo on the billmaster table, and this same value
                ' is what the method returns.
                rtnValue = Services.GetMaxNo("billmaster", "TrnasID", "", conn)

                cmd.Parameters.AddWithValue("pTrnasID", rtnValue)
                cmd.Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                cmd.Parameters.AddWithValue("pCoID", _CompanyID)
                cmd.Parameters.AddWithValue("pMenuType", _mnuType)
                cmd.Parameters.AddWithValue("pAcTrnasID", mAccountID)
                cmd.Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                cmd.Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                cmd.Parameters.AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                ' Bill and challan both get the trimmed, upper-cased bill text.
                cmd.Parameters.AddWithValue("pChalln", txt_Bill.Text.Trim.ToUpper)
                ' Dates are parsed with the current culture and sent as yyyy/MM/dd strings. An
                ' unparsable date throws and the method returns 0.
                cmd.Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                cmd.Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc.Item(0, 7), conn))
                cmd.Parameters.AddWithValue("pHasteCode", Services.GetHasteID(flx_Misc_Defalt.Item(1, 1), conn))
                ' The Mid calls cap the free-text grid cells, here and below, at 20, 20, 10, 10,
                ' 10 and 10 characters before they are sent.
                cmd.Parameters.AddWithValue("pLRNumber", Mid(flx_Misc.Item(0, 1), 1, 20))
                ' A blank LR date cell cannot be parsed, so the header is not saved and the method
                ' returns 0.
                cmd.Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_Misc.Item(0, 3)), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pCaseNo", Mid(flx_Misc.Item(0, 5), 1, 20))
                cmd.Parameters.AddWithValue("pNoOfCases", Mid(flx_Misc.Item(1, 5), 1, 10))
                cmd.Parameters.AddWithValue("pWeight", Mid(flx_Misc.Item(1, 1), 1, 10))
                cmd.Parameters.AddWithValue("pFreight", Mid(flx_Misc.Item(1, 3), 1, 10))
                cmd.Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt.Item(2, 1), 1, 10))
                cmd.Parameters.AddWithValue("pPayDays", (flx_Misc_Defalt.Item(3, 1)))
                cmd.Parameters.AddWithValue("pRemarks", txt_remarks.Text.Trim.ToUpper)
                cmd.Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                cmd.Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                cmd.Parameters.AddWithValue("pOrderNo", 0)
                cmd.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pRecPayAmount", 0)
                cmd.Parameters.AddWithValue("pUserID", _UserID)
                cmd.Parameters.AddWithValue("pUpdatedUser", _UserID)
                cmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pSlipVoucher", 0)
                cmd.Parameters.AddWithValue("pUpd", "0")
                cmd.Parameters.AddWithValue("pEPTID", _EPTemplateID)
                cmd.Parameters.AddWithValue("pGAmt", GetGrossAmt)
                cmd.Parameters.AddWithValue("pDelivery", Val(txt_delivery.Tag))
                ' A DBNull destination becomes "", and the text is cut to 50 characters before it
                ' is trimmed and upper-cased.
                cmd.Parameters.AddWithValue("pDestination", Mid(CStr(IIf(IsDBNull(flx_Misc.Item(1, 7)), "", flx_Misc.Item(1, 7))), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus the pay-days value in days. For example, pay
                ' days 30 gives a date 30 days after the bill date, and a blank cell gives the
                ' bill date itself.
                cmd.Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt.Item(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo)
                cmd.Parameters.AddWithValue("pchecker", "")
                cmd.Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pcheckdt", Format(Date.Parse("29/05/1979"), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pgodown", "")
                cmd.Parameters.AddWithValue("plotno", "")
                cmd.Parameters.AddWithValue("pterms", "")
                cmd.Parameters.AddWithValue("ptot_pcs", GetTotalPcs)
                cmd.Parameters.AddWithValue("ptot_qty", GetTotalQty)
                cmd.Parameters.AddWithValue("pEXCNG_AMT", 0)
                cmd.Parameters.AddWithValue("pEXCNG_RATE", 0)
                cmd.Parameters.AddWithValue("pTAX_TYPE", "")
                cmd.Parameters.AddWithValue("pINV_TYPE", "")
                ' pact_recamt receives NET_AMOUNT, the same value as pNetAmount.
                cmd.Parameters.AddWithValue("pact_recamt", NET_AMOUNT)

                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Resets the result even after GetMaxNo has run, so callers see 0 for any failure.
            rtnValue = 0
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            ' Runs on every path so the progress display and cursor are always restored.
            Call ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try

        Return rtnValue
    End Function

End Class
