' Saves a sale order's header as one bill-master row through the Insert_Bill_Master stored
' procedure, gathering values from the form's text boxes, combo boxes and the flx_Misc,
' flx_Misc_Defalt and flx_ETotals grids. The insert runs inside a transaction on the form's shared
' conn connection. The new ID comes from Services.GetMaxNo and is returned, or 0 after a rollback
' if anything fails. Helper functions look up or create a haste code, reduce the bill text to its
' digits, and read the gross amount from the totals grid.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the TrnasID that was passed to the procedure, not one read back from the database.
    ''' Any exception while parameters are built or the insert runs makes it return 0.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Integer, ByVal mnuTypeAcID As Integer) As Integer
        Dim pTrnasID As Integer = 0
        Dim mCmd As MySqlCommand = Nothing
        Dim mTrans As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            mCmd = conn.CreateCommand

            ' The transaction is opened before the parameters are built, so helper lookups and the
            ' haste insert run while it is open. They use conn directly rather than this
            ' transaction.
            mTrans = conn.BeginTransaction
            mCmd.CommandTimeout = conn.ConnectionTimeout
            mCmd.CommandType = CommandType.StoredProcedure
            mCmd.CommandText = "Insert_Bill_Master"
            mCmd.Transaction = mTrans
            With mCmd
                ' Val turns empty or non-numeric UserData into 0. The result is also kept in the
                ' form-level _BrokerCode field.
                _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                pTrnasID = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                .Parameters.AddWithValue("pTrnasID", pTrnasID)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pCoID", Val(cmb_co.Tag))
                .Parameters.AddWithValue("pMenuType", _mnuType)
                .Parameters.AddWithValue("pAcTrnasID", mAccountID)
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                .Parameters.AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pChalln", "SORDER")
                ' Date.Parse throws on an unparseable masked date, which sends control to the
                ' Catch, so the save returns 0.
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pBrokerCode", _BrokerCode)

                .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc(0, 7), conn))
                .Parameters.AddWithValue("pHasteCode", GetHateCode(flx_Misc_Defalt.GetDataDisplay(1, 1)))
                ' Mid(…, 1, 20) truncates rather than rejects, so a 25-character LR number is
                ' stored as its first 20 characters.
                .Parameters.AddWithValue("pLRNumber", Mid(flx_Misc(0, 1), 1, 20))
                .Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_Misc(0, 3)), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pCaseNo", Mid(flx_Misc(0, 5), 1, 20))
                .Parameters.AddWithValue("pNoOfCases", Mid(flx_Misc(1, 5), 1, 10))
                .Parameters.AddWithValue("pWeight", Mid(flx_Misc(1, 1), 1, 10))
                .Parameters.AddWithValue("pFreight", Mid(flx_Misc(1, 3), 1, 10))
                .Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt(2, 1), 1, 10))
                .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                .Parameters.AddWithValue("pRemarks", Mid(flx_Misc_Defalt(5, 1), 1, 250).Trim)
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)

                .Parameters.AddWithValue("pOrderNo", txt_pslipno.Text.ToUpper.Trim)
                .Parameters.AddWithValue("pOrderDate", ORDER_DT.ToString("yyyy/MM/dd"))
                .Parameters.AddWithValue("pRecPayAmount", 0)

                .Parameters.AddWithValue("pUserID", _UserID)
                .Parameters.AddWithValue("pUpdatedUser", _UserID)
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pSlipVoucher", 0)
                .Parameters.AddWithValue("pUpd", "0")
                .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                .Parameters.AddWithValue("pGAmt", GetGrossAmt)
                .Parameters.AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))
                ' A DBNull destination cell becomes an empty string; otherwise the text is cut to
                ' 50 characters, trimmed and upper-cased.
                .Parameters.AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc(1, 7)), "", flx_Misc(1, 7)), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus the pay-days cell. A value of 30 gives a date
                ' 30 days later, and a blank cell gives Val 0, so the due date equals the bill
                ' date.
                .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo())

                .Parameters.AddWithValue("pchecker", txt_pslipno.Text.Trim)
                .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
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
            mTrans.Commit()
        Catch ex As Exception
            pTrnasID = 0
            ' mTrans is Nothing only if the failure came before BeginTransaction, in which case
            ' there is nothing to roll back.
            If mTrans IsNot Nothing Then mTrans.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            mCmd.Dispose()
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return pTrnasID
    End Function
    ''' <summary>
    ''' Blank text returns 0 without a lookup. Otherwise it returns the existing haste ID, or
    ''' inserts a new haste row under the next max ID and returns that ID. It returns 0 on any
    ''' error.
    ''' </summary>
    Private Function GetHateCode(ByVal pHate As String) As Integer
        Dim lCode As Integer = 0
        Try
            If pHate.Trim.Length = 0 Then Return 0
            lCode = Services.GetHasteID(pHate, conn)
            If lCode = 0 Then
                Using mCmd As New MySqlCommand("Insert_Haste", conn)
                    mCmd.CommandType = CommandType.StoredProcedure
                    lCode = Services.GetMaxNo("hastemaster", "TrnasID", "", conn)
                    mCmd.Parameters.AddWithValue("pTrnasID", lCode)
                    ' The stored description is trimmed, upper-cased and limited to 30 characters.
                    mCmd.Parameters.AddWithValue("pHasteDesc", Mid(pHate.Trim.ToUpper, 1, 30).ToUpper)
                    mCmd.ExecuteNonQuery()
                End Using

            End If

        Catch ex As Exception
            lCode = 0
            Exceptions(ex.Message, "GetHateCode")
        End Try
        Return lCode
    End Function

    ''' <summary>
    ''' Keeps only the characters IsNumeric accepts, appended to a leading "0". For example,
    ''' "SO-12A3" becomes "0123", which gives 123, and text with no digits gives 0.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim mBILL As String = "0"
        Dim ch As Object
        Try
            For mPos As Integer = 1 To txt_Bill.Text.Trim.Length
                ch = Mid(txt_Bill.Text.Trim, mPos, 1)
                If IsNumeric(ch) = True Then
                    mBILL = mBILL & CStr(ch)
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            ch = Nothing
        End Try

        ' Int32.Parse sits outside the Try, so a digit string too large for Int32 throws to the
        ' caller. In SaveInBillMaster that means a rollback.
        Return Int32.Parse(mBILL)
    End Function
    ''' <summary>
    ''' Scans the columns for one named "amount", ignoring case, and reads its value in row 0. If no
    ''' such column exists, it returns 0.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        Dim mCol As Integer
        Dim mAmount As Double = 0.0
        For mCol = 0 To flx_ETotals.Cols.Count - 1
            If flx_ETotals.Cols(mCol).Name.ToUpper = "amount".ToUpper Then
                ' Format rounds to two decimals and the string is converted back to Double, so
                ' 1234.567 becomes 1234.57.
                mAmount = Format(Val(flx_ETotals(0, mCol)), "#0.00")
                Exit For
            End If
        Next
        Return mAmount
    End Function

End Class
