' Validates the sale return's voucher number, writes its bill header row through a stored
' procedure, and resolves the lookup IDs that header needs. SaveInBillMaster reads the form's text
' boxes and the flx_Misc, flx_Misc_Defalt and flx_ETotals grids. While it builds its parameters it
' calls GetTransporterCode, GetHateCode, GetNumeralBillNo and GetGrossAmt, then runs the insert
' inside a transaction on the shared connection conn. The transporter, haste and item helpers
' first ask Services for an existing ID and insert a new master row only when that lookup gives
' zero. Most helpers catch their own errors, report them through Exceptions and return 0, so
' callers read 0 as "no ID".
Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the lowest MenuType in the 601–699 band that is linked to REFERENCE_ACCOUNT_ID; it
    ''' returns 0 when no row matches or the query fails.
    ''' </summary>
    Private Function GetPurchaseReturnMenuType() As Integer
        GetPurchaseReturnMenuType = 0
        Dim dsetManuals As New DataTable
        Dim SqlStr As String = "select MenuType from menumaster where (AcTrnasID=" & REFERENCE_ACCOUNT_ID & ") and (MenuType between 601 and 699) order by MenuType limit 1;"
        Try
            dsetManuals = Services.ExecuteQuery(SqlStr, conn).Tables(0)
            If dsetManuals.Rows.Count > 0 Then
                ' The ORDER BY with LIMIT 1 picks the smallest code, so matching rows 605 and 612
                ' give 605.
                GetPurchaseReturnMenuType = dsetManuals.Rows(0).Item("MenuType")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetPurchaseReturnMenuType")
        End Try
    End Function
    ''' <summary>
    ''' The checks run in a fixed order: empty text, then a zero value, then a clash with another
    ''' bill of the same company and menu type. Only when all three pass is the error cleared.
    ''' </summary>
    Private Sub txt_VucherNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        ' Mono raises Validating again for the box that keeps the focus whenever the main window is activated
        ' (a closed message box activates it); Windows raises it only when the focus leaves the box. The save's
        ' own call (e Nothing) still checks.
        If e IsNot Nothing AndAlso Me.ActiveControl Is txt_VucherNo Then Exit Sub
        ' This holds the ID of the other bill with the same number, so it can be loaded if the
        ' user agrees. The TrnasID<> filter leaves out the bill being edited, which means
        ' re-saving a bill under its own number is not a clash.
        Dim billExistingId As Integer = Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn, False)
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be a valid numeral Greater than Zero.")
        ElseIf Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn, False) Then
            If MessageBox.Show("Referred Voucher already existed. Do you want to load it?",
                               My.Application.Info.Title,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Releases the voucher and edit-mode reservations held under this form's Tag and
                ' _DSerial before the form switches to the existing bill.
                Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
                txt_Bill.Tag = billExistingId
                ' LOADING is true only while PrepareToLoadExistedBill runs, which marks that span
                ' as a load done by code rather than by the user.
                LOADING = True
                PrepareToLoadExistedBill()
                LOADING = False
            Else
                ' Declining leaves the error set on the box, so the number stays flagged until it
                ' is changed.
                ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & vbNewLine & _
                                                 "A Voucher, with this number already exist.")
            End If
        Else
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub
    ''' <summary>
    ''' Services returns a semicolon-separated string, and only its first field is used. For
    ''' example, "17;..." gives 17. A first field that is not numeric makes Int throw, which is
    ''' reported, and the result stays 0.
    ''' </summary>
    Private Function GetBrokerID(ByVal BrokerName As String) As Integer
        GetBrokerID = 0
        Dim ResultString() As String = Services.GetBrokerTransactionID(BrokerName, txt_Account.Tag, conn).Split(";")

        Try
            GetBrokerID = Int(ResultString(0))
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerID")
        End Try
    End Function
    ''' <summary>
    ''' Returns the TrnasID of the new bill header, or 0 when any step fails.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Integer,
                                      ByVal mnuTypeAcID As Integer) As Integer
        SaveInBillMaster = 0
        Dim insertCmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim trans As MySql.Data.MySqlClient.MySqlTransaction = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            insertCmd = conn.CreateCommand()
            ' The command joins this transaction below. The commit happens only after
            ' ExecuteNonQuery succeeds, and any exception rolls back and resets the result to 0.
            trans = conn.BeginTransaction
            insertCmd.CommandTimeout = conn.ConnectionTimeout
            insertCmd.CommandType = CommandType.StoredProcedure
            insertCmd.CommandText = "Insert_Bill_Master"
            insertCmd.Transaction = trans
            With insertCmd
                ' The broker code comes from the UserData of row 0 of flx_Misc_Defalt, and Val
                ' turns a missing value into 0.
                _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                ' The value from GetMaxNo becomes both pTrnasID and the function's return value,
                ' so the caller receives the ID of the inserted row.
                SaveInBillMaster = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                .Parameters.AddWithValue("pTrnasID", SaveInBillMaster)
                .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                .Parameters.AddWithValue("pCoID", _CompanyID)
                .Parameters.AddWithValue("pMenuType", _mnuType)
                .Parameters.AddWithValue("pAcTrnasID", mAccountID)
                .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(mAccountID, conn))
                .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                .Parameters.AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                .Parameters.AddWithValue("pChalln", txt_Challan.Text.Trim.ToUpper)
                ' Date.Parse reads the text with the current culture, and the result is sent as a
                ' yyyy/MM/dd string. Text that is not a valid date throws and takes the rollback
                ' path.
                .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                ' These two lookups turn the typed names into IDs and may insert new transporter
                ' or haste rows when a name is new.
                .Parameters.AddWithValue("pTranportrCode", GetTransporterCode(flx_Misc.Item(0, 7)))
                .Parameters.AddWithValue("pHasteCode", GetHateCode(flx_Misc_Defalt.Item(1, 1)))
                ' Mid caps the text at its first 20 characters, so a 25-character LR number is cut
                ' to 20. The caps below work the same way.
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
                ' The order fields, received/paid amount and slip voucher are always sent as fixed
                ' zeros, with today's date as the order date.
                .Parameters.AddWithValue("pOrderNo", 0)
                .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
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
                ' The IsDBNull guard turns a null destination cell into an empty string before it
                ' is cut to 50 characters, trimmed and uppercased.
                .Parameters.AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc.Item(1, 7)), "", flx_Misc.Item(1, 7)), 1, 50).Trim.ToUpper)
                ' The due date is the bill date plus the pay days cell, so 30 pay days gives a
                ' date 30 days after the bill date. A blank cell gives 0 days through Val, which
                ' makes the due date the bill date.
                .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt.Item(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                .Parameters.AddWithValue("pchecker", "")
                ' pchdt uses TXT_REFDT when it holds a valid date and otherwise falls back to the
                ' bill date.
                If Not IsDate(Me.TXT_REFDT.Text) Then
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                Else
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(TXT_REFDT.Text), "yyyy/MM/dd"))
                End If
                .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                .Parameters.AddWithValue("pgodown", "")
                .Parameters.AddWithValue("plotno", "")
                .Parameters.AddWithValue("pterms", "")
                .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                .Parameters.AddWithValue("pEXCNG_AMT", 0)
                .Parameters.AddWithValue("pEXCNG_RATE", 0)
                .Parameters.AddWithValue("pTAX_TYPE", "")
                ' The invoice type is sent only while the combo box is visible; otherwise it is an
                ' empty string.
                .Parameters.AddWithValue("pINV_TYPE", IIf(cmb_invtype.Visible, cmb_invtype.Text, ""))
                .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                .ExecuteNonQuery()
            End With
            trans.Commit()
        Catch ex As Exception
            SaveInBillMaster = 0
            ' trans is still Nothing if the failure came before BeginTransaction returned, so a
            ' rollback is attempted only when a transaction exists.
            If trans IsNot Nothing Then trans.Rollback()
            Exceptions(ex.Message, "SaveInBillMaster")

        Finally
            ' The Finally block hides the progress display and restores the cursor whether the
            ' save succeeded or failed.
            insertCmd.Dispose()
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' A blank or whitespace-only name gives 0, and a known name gives its existing ID. An unknown
    ''' name is inserted as a new transporter, uppercased and cut to 50 characters with phone "0",
    ''' and the new ID is returned.
    ''' </summary>
    Private Function GetTransporterCode(ByVal pTransporter As String) As Integer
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
            ' The reset is needed because the function may already hold the new ID from GetMaxNo
            ' when the insert throws.
            GetTransporterCode = 0
            Exceptions(ex.Message, "GetTransporterCode")
        End Try
    End Function
    ''' <summary>
    ''' Works like GetTransporterCode for haste entries. A blank name gives 0, and a new description
    ''' is uppercased and cut to 30 characters before it is inserted.
    ''' </summary>
    Private Function GetHateCode(ByVal pHate As String) As Integer
        GetHateCode = 0
        Try
            If Not pHate.Trim.Length = 0 Then
                GetHateCode = Services.GetHasteID(pHate, conn)
                If GetHateCode = 0 Then
                    Using insertCmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand("Insert_Haste", conn)
                        insertCmd.CommandType = CommandType.StoredProcedure
                        GetHateCode = Services.GetMaxNo("hastemaster", "TrnasID", "", conn)
                        insertCmd.Parameters.AddWithValue("pTrnasID", GetHateCode)
                        insertCmd.Parameters.AddWithValue("pHasteDesc", Mid(pHate.Trim.ToUpper, 1, 30).ToUpper)
                        insertCmd.ExecuteNonQuery()
                    End Using
                End If
            End If
        Catch ex As Exception
            GetHateCode = 0
            Exceptions(ex.Message, "GetHateCode")
        End Try
    End Function
    ''' <summary>
    ''' Keeps the digits of the trimmed bill text in their order and parses them. For example,
    ''' "INV-12/A3" gives "0123", which becomes 123.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        ' Starting with "0" means that text with no digits, or an empty bill, parses to 0 instead
        ' of an empty string.
        Dim TempNumber As String = "0"
        Dim TempChar As Object
        Try
            Dim char_length As Integer = txt_Bill.Text.Trim.Length
            For i As Integer = 1 To char_length
                TempChar = Mid(txt_Bill.Text.Trim, i, 1)
                If IsNumeric(TempChar) Then TempNumber += CStr(TempChar)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            TempChar = Nothing
        End Try
        Return Int32.Parse(TempNumber)
    End Function
    ''' <summary>
    ''' Finds the flx_ETotals column named "amount", ignoring case, and returns row 0 rounded to two
    ''' decimals, so 1234.567 gives 1234.57. It returns 0 if there is no such column.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        GetGrossAmt = 0
        For pCol As Integer = 0 To flx_ETotals.Cols.Count - 1
            If (flx_ETotals.Cols(pCol).Name.ToUpper = "amount".ToUpper) Then
                GetGrossAmt = Format(Val(flx_ETotals.Item(0, pCol)), "#0.00")
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Acts only when CO_ADD_NW_ITM_SALE_ENT is "1" and otherwise returns 0. It finds the row's
    ''' item by its desc1 name, creates it when missing, and writes the resulting ID into the row's
    ''' itemcode cell.
    ''' </summary>
    Private Function AddItem(ByVal mrow As Integer) As Integer
        AddItem = 0
        Dim SqlText As String = ""
        Dim PER As String = ""
        Try
            If APP_OPTIONS.CO_ADD_NW_ITM_SALE_ENT = "1" Then
                If SearchColumns("PER") Then
                    PER = flx_Entry.GetDataDisplay(mrow, "per").ToUpper
                    ' A unit of "M" maps to "MTRS" and any other value to "PCS". Without a PER
                    ' column, PER stays an empty string.
                    Select Case PER
                        Case "M"
                            PER = "MTRS"
                        Case Else
                            PER = "PCS"
                    End Select
                End If
                AddItem = Services.EntryExist("itemmaster", "ITEMNAME", flx_Entry.GetDataDisplay(mrow, "desc1"), conn, False)
                ' EntryExist gives the existing item's ID here, so a result of zero or less means
                ' the name was not found and a new row is needed.
                If AddItem <= 0 Then
                    AddItem = Services.GetMaxNo("itemmaster", "TRNASID")
                    ' The rate is written with the invariant culture, so 12.5 goes into the SQL as
                    ' "12.5" even under a locale that uses a decimal comma.
                    SqlText = "INSERT INTO itemmaster (TRNASID,ITEMNAME,ITEMSALERATE,PER) VALUES (" & AddItem.ToString & ",'" & (validator.GetStringToSave(flx_Entry.GetDataDisplay(mrow, "desc1"), 40, True)) & "'," & Val(flx_Entry.GetDataDisplay(mrow, "rate")).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & PER & "');"
                    Services.ExecuteQuery(SqlText, True, conn)
                End If
                ' The itemcode cell is written whether the item was found or just created.
                flx_Entry.Item(mrow, "itemcode") = Val(AddItem)
            End If
        Catch ex As Exception
            AddItem = 0
            Exceptions(ex.Message, "AddItem")
        End Try
    End Function

End Class
