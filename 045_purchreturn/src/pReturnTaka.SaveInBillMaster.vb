' Saves a purchase-return bill held in the form's grids and text boxes into the database through
' MySQL stored procedures. SaveInBillMaster inserts the bill header and returns its new TrnasID,
' or 0 on failure. SaveBillAddLessTransactions takes that ID and writes the add/less rows that
' belong to the bill, so the master must be saved first. GetNumeralBillNo and GetGrossAmt derive
' header values from the bill text box and the totals grid. Every save method shows a wait cursor
' and reports any exception through Exceptions together with its own name.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Listers
Imports GARRETRA.Printing

Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

#Region "Saving Bill"

    ''' <summary>
    ''' Returns the TrnasID it assigned to the new billmaster row, or 0 if any step throws. The ID
    ''' is fetched from Services.GetMaxNo before the insert runs, so a failure after that point
    ''' still yields 0. The broker ID lookup also sets the _BrokerCode field as a side effect.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Integer, ByVal mnuTypeAcID As Integer) As Integer
        Dim NewMasterTransID As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            Using Savecmd As New MySqlCommand("Insert_Bill_Master", conn)
                With Savecmd
                    .CommandTimeout = conn.ConnectionTimeout
                    .CommandType = CommandType.StoredProcedure
                    With Savecmd.Parameters
                        _BrokerCode = GetBrokerID(flx_Misc_Defalt(0, 1))
                        NewMasterTransID = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                        .AddWithValue("pTrnasID", NewMasterTransID)
                        .AddWithValue("pVoucherNo", txt_VucherNo.Text)
                        .AddWithValue("pCoID", _CompanyID)
                        .AddWithValue("pMenuType", _mnuType)
                        .AddWithValue("pAcTrnasID", mAccountID)
                        .AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                        .AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                        .AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                        ' The challan parameter gets the same trimmed, upper-cased bill text as
                        ' pBill.
                        .AddWithValue("pChalln", txt_Bill.Text.Trim.ToUpper)
                        .AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                        .AddWithValue("pBrokerCode", _BrokerCode)
                        .AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc(0, 7), conn))
                        .AddWithValue("pHasteCode", Services.GetHasteID(flx_Misc_Defalt(1, 1), conn))
                        ' Mid cuts the grid text to its first 20 characters, and the following Mid
                        ' calls cut to 10 in the same way.
                        .AddWithValue("pLRNumber", Mid(flx_Misc(0, 1), 1, 20))
                        .AddWithValue("pLRDate", Format(flx_Misc(0, 3), "yyyy/MM/dd"))
                        .AddWithValue("pCaseNo", Mid(flx_Misc(0, 5), 1, 20))
                        .AddWithValue("pNoOfCases", Mid(flx_Misc(1, 5), 1, 10))
                        .AddWithValue("pWeight", Mid(flx_Misc(1, 1), 1, 10))
                        .AddWithValue("pFreight", Mid(flx_Misc(1, 3), 1, 10))
                        .AddWithValue("pDhara", Mid(flx_Misc_Defalt(2, 1), 1, 10))
                        .AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                        .AddWithValue("pRemarks", txt_remarks.Text.Trim.ToUpper)
                        .AddWithValue("pNetAmount", NET_AMOUNT)
                        .AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                        .AddWithValue("pOrderNo", 0)
                        .AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                        .AddWithValue("pRecPayAmount", 0)
                        .AddWithValue("pUserID", _UserID)
                        .AddWithValue("pUpdatedUser", _UserID)
                        .AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                        .AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                        .AddWithValue("pSlipVoucher", 0)
                        .AddWithValue("pUpd", "0")
                        .AddWithValue("pEPTID", _EPTemplateID)
                        .AddWithValue("pGAmt", GetGrossAmt())
                        .AddWithValue("pDelivery", Val(txt_delivery.Tag))
                        ' A DBNull destination cell becomes an empty string before it is cut to 50
                        ' characters and upper-cased.
                        .AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc(1, 7)), "", flx_Misc(1, 7)), 1, 50).Trim.ToUpper)
                        ' Due date is the bill date plus the pay days in flx_Misc_Defalt(3, 1).
                        ' For example, a bill dated 10/01 with 15 pay days gives 25/01. Text that
                        ' Val cannot read counts as 0 days, so the due date equals the bill date.
                        .AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                        .AddWithValue("pbillno", GetNumeralBillNo)
                        .AddWithValue("pchecker", "")
                        .AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                        ' pcheckdt is sent as a fixed date rather than as any value from the form.
                        .AddWithValue("pcheckdt", Format(Date.Parse("29/05/1979"), "yyyy/MM/dd"))
                        .AddWithValue("pgodown", "")
                        .AddWithValue("plotno", txt_LotNo.Text.Trim.ToUpper)
                        .AddWithValue("pterms", "")
                        .AddWithValue("ptot_pcs", GetTotalPcs)
                        .AddWithValue("ptot_qty", GetTotalQty)
                        .AddWithValue("pEXCNG_AMT", 0)
                        .AddWithValue("pEXCNG_RATE", 0)
                        .AddWithValue("pTAX_TYPE", "")
                        .AddWithValue("pINV_TYPE", "")
                        .AddWithValue("pact_recamt", NET_AMOUNT)
                        Savecmd.ExecuteNonQuery()
                    End With
                End With
            End Using
        Catch ex As Exception
            ' Resetting to 0 lets the return value signal failure even though an ID was already
            ' fetched.
            NewMasterTransID = 0
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            ' Runs on both success and failure, so the progress display is always hidden and the
            ' cursor restored.
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return NewMasterTransID
    End Function

    ''' <summary>
    ''' Replaces all add/less rows of the given bill with the rows in flx_AddLess. A non-zero
    ''' copycocd replaces _CompanyID as the company stored on each inserted row. Returns True when
    ''' nothing fails, including when no grid row qualifies.
    ''' </summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer, Optional ByVal copycocd As Integer = 0) As Boolean
        Dim saved As Boolean = True
        Dim Addcmd As MySqlCommand = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Existing add/less descriptions for the bill are removed first, so saving the same
            ' bill again does not leave duplicate rows.
            Services.RemoveItemsFromBill(Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _CompanyID, conn, 0)
            Addcmd = conn.CreateCommand
            With Addcmd
                .CommandTimeout = conn.ConnectionTimeout
                .CommandType = CommandType.StoredProcedure
                .CommandText = "Insert_bill_add_less_trans"
                With Addcmd.Parameters
                    ' Starts at 1 to skip the grid's header row.
                    For n As Integer = 1 To flx_AddLess.Rows.Count - 1
                        ' Only rows linked to an add/less entry, with a TransID above zero, are
                        ' saved; blank rows are skipped.
                        If Val(flx_AddLess(n, flxALCols.TransID)) > 0 Then
                            ' Each inserted row gets its own ID from GetMaxNo, taken just before
                            ' its insert.
                            .AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                            .AddWithValue("pBillTransID", NewBillMasterTransID)
                            .AddWithValue("pSrNo", flx_AddLess(n, flxALCols.SrNo))
                            .AddWithValue("pDescription", Mid(flx_AddLess(n, flxALCols.Description), 1, 35))
                            .AddWithValue("pRateAmount", flx_AddLess(n, flxALCols.RateAmount))
                            .AddWithValue("pOnAmount", flx_AddLess(n, flxALCols.OnAmount))
                            .AddWithValue("pAmount", flx_AddLess(n, flxALCols.ALAmount))
                            .AddWithValue("pRemark", If(IsDBNull(flx_AddLess(n, flxALCols.Remarks)), "", Mid(flx_AddLess(n, flxALCols.Remarks), 1, 30)))
                            .AddWithValue("pOutPutAmount", flx_AddLess(n, flxALCols.OutPut))
                            .AddWithValue("pALTransID", flx_AddLess(n, flxALCols.TransID))
                            .AddWithValue("pACTransID", flx_AddLess(n, flxALCols.ACTransID))
                            .AddWithValue("pExpression", flx_AddLess(n, flxALCols.Expression))
                            .AddWithValue("pBehavior", flx_AddLess(n, flxALCols.Behavior))
                            .AddWithValue("pCalWithBill", flx_AddLess(n, flxALCols.CalWithBill))
                            .AddWithValue("pSourceValue", flx_AddLess(n, flxALCols.SourceVal))
                            .AddWithValue("pALOutPut", flx_AddLess(n, flxALCols.Kind))
                            .AddWithValue("pCompanyID", IIf(copycocd = 0, _CompanyID, copycocd))
                            ' Maps the tri-state check box to a flag: Checked gives "1", Unchecked
                            ' gives "0", and any other state, such as no check box, gives "-1".
                            Select Case flx_AddLess.GetCellCheck(n, flxALCols.PostInAC)
                                Case C1.Win.C1FlexGrid.CheckEnum.Checked
                                    .AddWithValue("pPostInAccount", "1")
                                Case C1.Win.C1FlexGrid.CheckEnum.Unchecked
                                    .AddWithValue("pPostInAccount", "0")
                                Case Else
                                    .AddWithValue("pPostInAccount", "-1")
                            End Select
                            .AddWithValue("pTTYPE", "BILL")
                            .AddWithValue("precpay_id", 0)
                            Addcmd.ExecuteNonQuery()
                            ' One command object is reused for every row, so its parameters must
                            ' be cleared after each execute. Otherwise the next row would add
                            ' duplicate parameter names.
                            .Clear()
                            saved = True
                        End If
                    Next
                End With
            End With
        Catch ex As Exception
            saved = False
            Exceptions(ex.Message, "SaveBillAddLessTransactions")
        Finally
            If Addcmd IsNot Nothing Then Addcmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return saved
    End Function

    ''' <summary>
    ''' Keeps only the digits of the trimmed bill text, in order, and parses them as an integer. For
    ''' example, "R-12/3" gives "0123", which is 123. The leading "0" means text without digits
    ''' gives 0. Integer.Parse runs outside the Try, so a digit string too large for Integer throws
    ''' to the caller.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim bno As String = "0"
        Dim digs As Object
        Try
            For n As Integer = 1 To txt_Bill.Text.Trim.Length
                digs = Mid(txt_Bill.Text.Trim, n, 1)
                If IsNumeric(digs) Then
                    bno &= CStr(digs)
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            digs = Nothing
        End Try
        Return Integer.Parse(bno)
    End Function

    ''' <summary>
    ''' Finds the totals-grid column named "amount" in any letter case and reads its first row.
    ''' Format rounds the value to two decimals before it is turned back into a Double, so 1234.567
    ''' becomes 1234.57. If no such column exists, it returns 0.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        Dim GAmt As Double = 0.0
        For n As Integer = 0 To flx_ETotals.Cols.Count - 1
            If flx_ETotals.Cols(n).Name.ToUpper = "amount".ToUpper Then
                GAmt = Format(Val(flx_ETotals(0, n)), "#0.00")
                Exit For
            End If
        Next
        Return GAmt
    End Function

#End Region
End Class
