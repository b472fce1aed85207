' Saves a sale challan's header into the billmaster table through the insert_bill_master stored
' procedure and returns the new record's TrnasID, or 0 if the save fails. SaveInBillMaster first
' settles the voucher and bill numbers. It then gathers values from the form's text boxes and
' grids and calls the three helpers below for the haste code, the numeric bill number and the
' gross amount. All of this runs on the shared connection conn while one transaction is open. That
' transaction is committed after the procedure runs, or rolled back on any exception.
Imports GARRETRA
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers.clsFletching


Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The returned value is the TrnasID passed to the procedure, so callers can link detail rows
    ''' to this header. A return of 0 means nothing was committed.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Integer, ByVal mnuTypeAcID As Integer) As Integer
        Dim iNo As Integer = 0
        Dim Cmd As MySqlCommand = Nothing
        Dim tran As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            Cmd = conn.CreateCommand()
            ' The transaction is opened before any numbering work, so a failure anywhere below,
            ' including a bad date or grid value, leads to the rollback in the Catch block.
            tran = conn.BeginTransaction
            Cmd.CommandTimeout = conn.ConnectionTimeout
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "insert_bill_master"
            Cmd.Transaction = tran
            ' When there is a parent menu, numbers are regenerated only if the current menu type
            ' differs from it. Otherwise reservations are released, and fresh voucher and bill
            ' numbers are taken only when IsEntryExist returns Nothing for this company and menu
            ' type.
            If _parantMenu > 0 Then
                If _mnuType <> _parantMenu Then
                    AutoGenerations()
                End If
            Else
                Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
                If IsNothing(_ComnFunc.IsEntryExist("billmaster", "voucherno", "(coid=" & _CompanyID & " and menutype=" & _mnuType & ")", conn)) Then
                    txt_VucherNo.Text = _ComnFunc.GetMaxNo("billmaster", "voucherno", conn, "coid=" & _CompanyID & " and menutype=" & _mnuType & "")
                    txt_Bill.Text = _ComnFunc.GetNewChallanNumber(txt_VucherNo.Text, _mnuType, _CompanyID, conn)
                End If
            End If
            With Cmd
                ' Val turns non-numeric or empty UserData into 0, so a missing broker is stored as
                ' code 0 rather than failing.
                _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                ' This TrnasID is both the key sent to the procedure and the function's return
                ' value.
                iNo = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                .Parameters.AddWithValue("pTrnasID", iNo)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pCoID", _CompanyID)
                .Parameters.AddWithValue("pMenuType", _mnuType)
                .Parameters.AddWithValue("pAcTrnasID", mAccountID)
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                .Parameters.AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pChalln", "SORDER")
                ' Date.Parse throws on text that is not a valid date. That exception is caught
                ' below and aborts the whole save.
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc.Item(0, 7), conn))
                .Parameters.AddWithValue("pHasteCode", GetHateCode(flx_Misc_Defalt.GetDataDisplay(1, 1)))
                ' Mid caps each grid text at its column width, for example 20 characters for the
                ' LR number. Shorter values pass through unchanged.
                .Parameters.AddWithValue("pLRNumber", Mid(flx_Misc.Item(0, 1), 1, 20))
                .Parameters.AddWithValue("pLRDate", Format(flx_Misc.Item(0, 3), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pCaseNo", Mid(flx_Misc.Item(0, 5), 1, 20))
                .Parameters.AddWithValue("pNoOfCases", Mid(flx_Misc.Item(1, 5), 1, 10))
                .Parameters.AddWithValue("pWeight", Mid(flx_Misc.Item(1, 1), 1, 10))
                .Parameters.AddWithValue("pFreight", Mid(flx_Misc.Item(1, 3), 1, 10))
                .Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt.Item(2, 1), 1, 10))
                .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt.Item(3, 1))
                .Parameters.AddWithValue("pRemarks", Mid(flx_Misc_Defalt.Item(5, 1), 1, 499).Trim)
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                .Parameters.AddWithValue("pOrderNo", Val(txt_pslipno.Text))
                .Parameters.AddWithValue("pOrderDate", ORDER_DT.ToString("yyyy/MM/dd"))
                .Parameters.AddWithValue("pRecPayAmount", 0)
                .Parameters.AddWithValue("pUserID", _UserID)
                .Parameters.AddWithValue("pUpdatedUser", _UserID)
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pSlipVoucher", 0)
                .Parameters.AddWithValue("pUpd", "0")
                .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                .Parameters.AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))
                ' A DBNull destination becomes an empty string first, so the truncation to 50
                ' characters and the upper-casing cannot fail on a null cell.
                .Parameters.AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc(1, 7)), "", flx_Misc(1, 7)), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus the pay days in row 3 of the defaults grid.
                ' If that cell holds 30, the due date is 30 days after the bill date. If it is
                ' blank, Val yields 0 and the due date equals the bill date.
                .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                .Parameters.AddWithValue("pchecker", txt_pslipno.Text.Trim)
                .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                ' The same combo text is stored as both godown and lot number.
                .Parameters.AddWithValue("pgodown", cmb_team.Text.ToUpper)
                .Parameters.AddWithValue("plotno", cmb_team.Text.ToUpper)
                .Parameters.AddWithValue("pterms", "ND")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", pTAX_TYPE)
                .Parameters.AddWithValue("pINV_TYPE", pINV_TYPE)
                .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)

                .ExecuteNonQuery()
            End With
            tran.Commit()
        Catch ex As Exception
            ' The result is reset so that a failure after the TrnasID was fetched still returns 0.
            iNo = 0
            If tran IsNot Nothing Then tran.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            Cmd.Dispose()
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
        Return iNo
    End Function

    ''' <summary>
    ''' Blank input returns 0 without touching the database. An unknown description is inserted into
    ''' hastemaster under a new TrnasID, upper-cased and cut to 30 characters, and that new ID is
    ''' returned. Any error returns 0.
    ''' </summary>
    Private Function GetHateCode(ByVal pHate As String) As Integer
        Dim iNo As Integer = 0
        Try
            If pHate.Trim.Length = 0 Then Exit Function
            iNo = Services.GetHasteID(pHate, conn)
            If iNo = 0 Then
                Using Cmd = New MySqlCommand("Insert_Haste", conn)
                    Cmd.CommandType = CommandType.StoredProcedure
                    iNo = Services.GetMaxNo("hastemaster", "TrnasID", "", conn)
                    Cmd.Parameters.AddWithValue("pTrnasID", iNo)
                    Cmd.Parameters.AddWithValue("pHasteDesc", Mid(pHate.Trim.ToUpper, 1, 30).ToUpper)
                    Cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            iNo = 0
            Exceptions(ex.Message, "GetHateCode")
        End Try
        Return iNo
    End Function
    ''' <summary>
    ''' Keeps only the characters of the trimmed bill text that IsNumeric accepts, in order. For
    ''' example, "SC-0123/A" builds "00123", which parses to 123.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        ' The seed "0" keeps Integer.Parse valid when the bill text has no digits, giving 0.
        Dim mBillNumber As String = "0"
        Dim mChar
        Try
            For iLen As Integer = 1 To txt_Bill.Text.Trim.Length
                mChar = Mid(txt_Bill.Text.Trim, iLen, 1)
                If IsNumeric(mChar) = True Then
                    mBillNumber = mBillNumber & mChar
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            mChar = Nothing
        End Try
        Return Integer.Parse(mBillNumber)
    End Function
    ''' <summary>
    ''' Scans flx_ETotals for a column named amount, ignoring case, and reads row 0 of it. If no
    ''' such column exists, 0 is returned.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        Dim iAmount As Double = 0
        For ix As Integer = 0 To flx_ETotals.Cols.Count - 1
            If flx_ETotals.Cols(ix).Name.ToUpper = "amount".ToUpper Then
                ' Format rounds to two decimals as text, which is converted back to Double. For
                ' example, 1234.567 becomes 1234.57.
                iAmount = Format(Val(flx_ETotals(0, ix)), "#0.00")
                Exit For
            End If
        Next
        Return iAmount
    End Function
End Class
