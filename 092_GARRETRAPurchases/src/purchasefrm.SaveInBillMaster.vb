' Saves a purchase bill header through the Insert_Bill_Master stored procedure inside a
' transaction, and returns the new transaction id, or 0 after a rollback when any step throws. Its
' values come from the form's text boxes, the flx_Misc and flx_Misc_Defalt grids and form-level
' totals. The optional copy arguments replace the form values when they are non-zero or non-empty.
' Helper methods sum the gross amount over the flx_Entry rows, pull the digits out of a bill
' number, and, when APP_OPTIONS flags allow it, add a missing item to itemmaster or update an
' item's sale rate with SQL that ends in commit.
#Region " Imports "
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options
Imports GARRETRA.Validators
Imports GARRETRA.CommonCode.CommonLib
Imports GARRETRA.Users.Manager
#End Region

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form


#Region " SaveInBillMaster Function "
    ''' <summary>
    ''' Save bill master entry
    ''' </summary>
    ''' <returns>Return new transaction id, 0 on failure</returns>
    ''' <remarks></remarks>
    Private Function SaveInBillMaster(ByVal mAccountID As Int32, ByVal mnuTypeAcID As Int32, ByVal billclear As String, Optional ByVal copyvhno As Int32 = 0, _
                                      Optional ByVal copybillno As String = "", Optional ByVal copycocd As Int32 = 0, Optional ByVal copymnutype As Int32 = 0, Optional ByVal copyept As Int32 = 0, Optional ByVal copymenuac As Int32 = 0) As Integer
        ' Holds the id from GetMaxNo. The Catch block resets it to 0, so callers read 0 as
        ' failure.
        Dim mvhnoID As Int32 = 0
        Dim cmdToExecute As MySqlCommand = Nothing
        Dim mtrans As MySqlTransaction = Nothing
        Try

            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            cmdToExecute = conn.CreateCommand

            mtrans = conn.BeginTransaction
            cmdToExecute.CommandTimeout = conn.ConnectionTimeout
            cmdToExecute.CommandType = CommandType.StoredProcedure
            cmdToExecute.CommandText = "Insert_Bill_Master"
            ' Attaching the transaction lets the Commit or Rollback below decide the outcome of
            ' the procedure call.
            cmdToExecute.Transaction = mtrans
            With cmdToExecute

                ' Val turns missing or non-numeric UserData into a broker code of 0.
                _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                ' The next free TrnasID of billmaster is read before the insert and passed as
                ' pTrnasID. The same value is returned on success.
                mvhnoID = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                .Parameters.AddWithValue("pTrnasID", mvhnoID)
                ' Copy arguments use 0 or "" to mean "take the form value". For example, copyvhno
                ' = 0 sends txt_VucherNo.Text, while copyvhno = 57 sends 57.
                .Parameters.AddWithValue("pVoucherNo", IIf(copyvhno = 0, txt_VucherNo.Text, copyvhno))

                .Parameters.AddWithValue("pCoID", IIf(copycocd = 0, _CompanyID, copycocd))
                .Parameters.AddWithValue("pMenuType", IIf(copymnutype = 0, _mnuType, copymnutype))

                .Parameters.AddWithValue("pAcTrnasID", mAccountID)
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                .Parameters.AddWithValue("pmnuAcTransID", IIf(copymenuac = 0, _mnuMasterAcID, copymenuac))

                ' With a copy bill number, both bill and challan get that same upper-cased value.
                ' Otherwise each comes from its own trimmed text box.
                .Parameters.AddWithValue("pBill", IIf(copybillno = "", txt_Bill.Text.Trim.ToUpper, copybillno.ToUpper))
                .Parameters.AddWithValue("pChalln", IIf(copybillno = "", txt_Challan.Text.Trim.ToUpper, copybillno.ToUpper))

                '1 bilmaster.billdate 
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))

                .Parameters.AddWithValue("pBrokerCode", _BrokerCode)

                ' The transporter text in grid cell (0,7) is resolved to an id through Services.
                .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc(0, 7), conn))
                '1 billmaster.haste
                .Parameters.AddWithValue("pHasteCode", Services.GetHasteID(flx_Misc_Defalt(1, 1), conn))

                '1 bilmaster.lsno
                .Parameters.AddWithValue("pLRNumber", Mid(flx_Misc(0, 1), 1, 20))

                '1 bilmaster.lsdate 
                If IsDate(flx_Misc(0, 3)) Then
                    ' An LR date cell that is not a valid date falls back to today's date.
                    .Parameters.AddWithValue("pLRDate", Date.Parse(flx_Misc(0, 3)).ToString("yyyy/MM/dd"))
                Else
                    .Parameters.AddWithValue("pLRDate", Now.ToString("yyyy/MM/dd"))
                End If

                '1 bilmaster.cases
                .Parameters.AddWithValue("pCaseNo", Mid(flx_Misc(0, 5), 1, 20))
                '1 bilmaster.noofcases
                .Parameters.AddWithValue("pNoOfCases", Mid(flx_Misc(1, 5), 1, 10))
                '1 bilmaster.weight 
                .Parameters.AddWithValue("pWeight", Mid(flx_Misc(1, 1), 1, 10))
                '1 bilmaster.freight
                .Parameters.AddWithValue("pFreight", Mid(flx_Misc(1, 3), 1, 10))
                '1 bilmaster.dhara
                .Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt(2, 1), 1, 10))
                '1 bilmaster.paydays 
                .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                ' Remarks are cut to 100 characters first and then trimmed.
                .Parameters.AddWithValue("pRemarks", Mid(flx_Misc_Defalt(5, 1), 1, 100).Trim)
                .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                ' Order, receipt and slip fields are saved as fixed defaults for a new bill.
                .Parameters.AddWithValue("pOrderNo", 0)
                .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pRecPayAmount", 0)
                .Parameters.AddWithValue("pUserID", _UserID)
                .Parameters.AddWithValue("pUpdatedUser", _UserID)
                .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                .Parameters.AddWithValue("pSlipVoucher", 0)
                .Parameters.AddWithValue("pUpd", billclear)
                .Parameters.AddWithValue("pEPTID", IIf(copyept = 0, _EPTemplateID, copyept))
                ' The gross amount is recomputed from the entry grid at save time, not taken from
                ' a stored total.
                .Parameters.AddWithValue("pGAmt", GetGrossAmt())

                .Parameters.AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))
                ' A DBNull destination becomes "". The text is then cut to 50 characters and
                ' upper-cased.
                .Parameters.AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc(1, 7)), "", flx_Misc(1, 7)), 1, 50).Trim.ToUpper)
                ' Due date is the bill date plus the pay days. Pay days of 30 give 30 days later,
                ' and non-numeric pay days give Val 0, so the due date equals the bill date.
                .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))

                .Parameters.AddWithValue("pbillno", 0)
                .Parameters.AddWithValue("pchecker", "")
                .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                .Parameters.AddWithValue("plotno", "")
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                .Parameters.AddWithValue("ptot_qty", GetTotalQty())

                .Parameters.AddWithValue("pEXCNG_AMT", EXCNG_AMT)
                .Parameters.AddWithValue("pEXCNG_RATE", EXCNG_RATE)
                ' Tax and invoice types are sent only while their combo boxes are visible, and ""
                ' otherwise.
                .Parameters.AddWithValue("pTAX_TYPE", IIf(cmb_taxtype.Visible = True, cmb_taxtype.Text, ""))
                .Parameters.AddWithValue("pINV_TYPE", IIf(cmb_invtype.Visible = True, cmb_invtype.Text, ""))
                .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)

                .ExecuteNonQuery()

            End With
            ' Reached only when every parameter built and the procedure ran without throwing. An
            ' invalid txtmsk_Date, for example, makes Date.Parse throw first.
            mtrans.Commit()
        Catch ex As Exception
            mvhnoID = 0
            ' mtrans is Nothing when BeginTransaction itself failed, so there is nothing to roll
            ' back.
            If mtrans IsNot Nothing Then mtrans.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")

        Finally
            cmdToExecute.Dispose()
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
        Return mvhnoID
    End Function
#End Region

#Region " GetBillNoMain Function "
    ''' <summary>
    ''' Get numeral billNo
    ''' </summary>
    ''' <returns>numval</returns>
    ''' <remarks></remarks>
    Private Function GetNumeralBillNo(Optional ByVal copybillno As String = "") As Double
        ' Starting from "0" makes an input without digits return 0.
        Dim mnumval As String = "0"
        Dim mval As Object = Nothing
        Dim mlen As String = IIf(copybillno.Trim.Length = 0, txt_Bill.Text, copybillno)
        Try
            ' Each character of the trimmed text is tested on its own. For example, "AB-12/3"
            ' builds "0123", and Val returns 123.
            For lp As Integer = 1 To mlen.Trim.Length
                mval = Mid(mlen.Trim, lp, 1)
                If IsNumeric(mval) Then
                    mnumval = mnumval & CStr(mval)
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            mval = Nothing
        End Try
        Return Val(mnumval)
    End Function
#End Region

#Region " GetGrossAmount Function "
    ''' <summary>
    ''' Sums the "grossamt" column when _ITEMWISE_GST is set, and the "amount" column otherwise. The
    ''' loop starts at row 1, and Val counts non-numeric cells as 0. Rows of 100 and 250.5 give
    ''' 350.5.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        Dim mRate As Double = 0
        Dim powner As String = "amount"
        If _ITEMWISE_GST = True Then powner = "grossamt"
        With flx_Entry
            For mrow As Integer = 1 To .Rows.Count - 1
                mRate += Val(.GetDataDisplay(mrow, powner))
            Next
        End With
        Return mRate
    End Function
#End Region

#Region " Add New Item if not exist "
    ''' <summary>
    ''' Returns the item id for the row's description. If no match exists, it inserts a new
    ''' itemmaster record and writes its id into the row's itemcode cell. It returns 0 when the
    ''' option is off or an error occurs.
    ''' </summary>
    Private Function AddItem(ByVal mrow As Integer) As Integer
        Dim itmid As Integer = 0, cmdstr As String = ""
        Dim mper As String = flx_Entry.GetDataDisplay(mrow, "per").ToUpper
        Dim saleRate As Double = 0
        Try
            If APP_OPTIONS.CO_ADD_NW_ITM_PUR_ENT = "1" Then
                ' Only "M" maps to MTRS, and every other unit is stored as PCS.
                If mper = "M" Then
                    mper = "MTRS"
                Else
                    mper = "PCS"
                End If
                ' Looks up itemmaster.ITEMNAME by the row's desc1 text. A result of 0 or less
                ' means no match.
                itmid = Services.EntryExist("itemmaster", "ITEMNAME", flx_Entry.GetDataDisplay(mrow, "desc1"), conn, False)
                If itmid <= 0 Then
                    ' The sale rate is stored only when the option is on and the grid has an SRATE
                    ' column. Otherwise the new item gets a sale rate of 0.
                    If APP_OPTIONS.CO_PUR_UPD_SRATE = "1" Then If SearchColumns("SRATE") = True Then saleRate = Val(flx_Entry.GetDataDisplay(mrow, "SRATE"))
                    ' The new item's id is also written as its ITCODE in the insert below.
                    itmid = Services.GetMaxNo("itemmaster", "TRNASID", "", Nothing)
                    cmdstr = "INSERT INTO itemmaster (TRNASID,ITEMNAME,ITEMRATE,PER,ITEMSALERATE,ITCODE) VALUES " & _
                    "(" & itmid.ToString & ",'" & validator.GetStringToSave(flx_Entry.GetDataDisplay(mrow, "desc1"), 40, True).Trim.ToUpper() & "'," & _
                        Val(flx_Entry.GetDataDisplay(mrow, "rate")) & ",'" & mper & "'," & saleRate & ",'" & itmid.ToString & "'); commit;"
                    Services.ExecuteQuery(cmdstr, True, conn)
                    flx_Entry(mrow, "itemcode") = Val(itmid)
                End If
            End If
        Catch ex As Exception
            itmid = 0
            Exceptions(ex.Message, "AddItem")
        End Try
        Return itmid
    End Function

    ''' <summary>
    ''' Copies the row's SRATE value into itemmaster.itemsalerate for the item in the row's itemcode
    ''' cell.
    ''' </summary>
    Private Sub UpdateSaleRate(ByVal mrow As Integer)
        Dim mampnt As Double = 0
        Dim mItemId As Integer = Val(flx_Entry.GetDataDisplay(mrow, "itemcode"))
        Dim commad As String = ""
        Try
            If APP_OPTIONS.CO_PUR_UPD_SRATE = "1" Then
                If SearchColumns("SRATE") = True Then
                    mampnt = Val(flx_Entry.GetDataDisplay(mrow, "SRATE"))
                End If
                ' A zero, negative or missing SRATE leaves the stored sale rate unchanged.
                If mampnt > 0 Then
                    commad = "update itemmaster set itemsalerate=" & mampnt & " where (trnasid=" & mItemId & "); commit;"
                    Services.ExecuteQuery(commad, True, conn)
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateSaleRate")
        End Try
    End Sub
#End Region

End Class
