' Saves a new sale bill or updates an existing one from the entry form, then writes its dependent
' records in a fixed order. btn_Save_Click first runs ValidateEntries, which fires the field
' validators and reads back the errors they leave on ErrProvdr. It then picks insert or update
' from the Save button's caption. On insert, SaveInBillMaster runs the Insert_Bill_Master stored
' procedure and returns the bill id, and the later steps key their rows on that id. On update,
' they use the id held in txt_Bill.Tag instead. Each transaction-saving step runs only after the
' one before it returns True, and the first failure reports the step and closes the form.
Imports C1.Win.C1FlexGrid
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calls the Validating handlers directly with a Nothing event argument, so each handler must
    ''' not touch e. Their only lasting effect is the error text they set on ErrProvdr, which the
    ''' ElseIf chain below reads back.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ' Starts as True. The first failing check in the chain sets False, and later checks are
        ' then skipped.
        ValidateEntries = True
        Try
            txt_MainAc_Validating(txt_MainAc, Nothing)
            txt_MainAc_Validating(txt_Account, Nothing)
            txt_Bill_Validating(txt_Bill, Nothing)
            txtmsk_Date_Validating(txtmsk_Date, Nothing)
            txt_VucherNo_Validating(txt_VucherNo, Nothing)
            ' The four field checks show no message box. The user sees only the ErrProvdr icons
            ' that the handlers above set.
            If ErrProvdr.GetError(txt_Account) <> "" Then
                ValidateEntries = False

            ElseIf ErrProvdr.GetError(txt_Bill) <> "" Then
                ValidateEntries = False

            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                ValidateEntries = False

            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                ValidateEntries = False

            ElseIf flx_Entry.Rows.Count <= 1 Then
                ValidateEntries = False

            ElseIf NET_AMOUNT = 0 Then
                ValidateEntries = False
                MessageBox.Show("Incompleted Bill information found. Provide correct information before Saving/Updating.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ElseIf Val(flx_ETotals(0, "Qty")) = 0 And ACTUAL_NET_AMOUNT = 0 Then
                ValidateEntries = False
                MessageBox.Show("Invalid Item/Quality Data Row(s).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ValidateEntries = True
            End If
        Catch ex As Exception
            ' Any exception during validation blocks the save, and the message is passed to
            ' Exceptions under this method's name.
            ValidateEntries = False
            Exceptions(ex.Message, "ValidateEntries")
        End Try
    End Function

    ''' <summary>
    ''' Exit Sub inside the Try still runs the Finally block. So every early exit re-enables both
    ''' buttons and restores the cursor.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            '
            If ValidateEntries() = False Then Exit Sub

            btn_Save.Enabled = False
            btn_Close.Enabled = False
            '
            Dim vRow As Integer = CheckALRates()
            If vRow > 0 Then
                flx_AddLess.Row = vRow
                flx_AddLess.Col = flxALCols.RateAmount
                Exit Sub
            End If

            ' When SchemaDataTable already holds a table, it is replaced with the first table of
            ' the schema fetched for btrans on the current database.
            If IsNothing(SchemaDataTable) = False Then
                Dim ds As New DataSet
                ds = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn)
                SchemaDataTable = ds.Tables(0)
            End If

            If MsgBox("Are you sure you want to Save/Update this Sale Bill of " & _mnuName & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title & " - Confirm Save/Update") = MsgBoxResult.Yes Then
                ' Runs only after the user confirms, and before either the insert branch or the
                ' update branch.
                SetSummeryColumns()
                VATSummery()
                '
                If btn_Save.Text = "&Save" Then
                    ShowProcess(True, "Saving. Please wait..")
                    ' A return of 0 means the master insert failed. The mnuTypeAcID argument is
                    ' not read inside SaveInBillMaster.
                    Dim pBillId As Integer = SaveInBillMaster(txt_Account.Tag, Me.Tag)
                    If pBillId > 0 Then
                        ' Rewrites the piece and quantity totals on the new master row. Its
                        ' outcome does not gate the steps that follow, because errors are reported
                        ' inside it.
                        UpdatePCSQTY(pBillId)
                        If SaveBillTransactions(pBillId) = True Then
                            If SaveBillAddLessTransactions(pBillId) = True Then
                                If SaveGARRETRABillTransactions(pBillId) = True Then
                                    If SaveGARRETRAAddLessTransactions(pBillId) = True Then
                                        ' Runs only after all four transaction saves succeed, and
                                        ' only for this bill id and company.
                                        Services.RemoveItemsFromBill(5, pBillId, _CompanyID, conn, 0)
                                        If ITEMWISE_VAT_POSTING = True Then
                                            SaveItemwise_AL(pBillId)
                                            SaveGARRETRAItemwise_AL(pBillId)
                                        End If
                                        If PARTYWISE_ITEMS = True Then
                                            ManagePartWiseItemDataSub()
                                        End If
                                        PrintCall(pBillId, True)
                                        RefreshAllData(EumRefresh.ItemList)
                                        ' Only the insert path releases the voucher reservation
                                        ' held for Me.Tag and _DSerial. The update path leaves it
                                        ' alone.
                                        Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)

                                        ' After a successful insert the form stays open for the
                                        ' next bill, with REPEAT_PARTY_ACCOUNT passed through.
                                        PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                    Else
                                        ' Each failure branch reports the step that failed and
                                        ' closes the form. Rows already written by earlier steps
                                        ' are not removed here.
                                        Exceptions("Could not Save Add/Less Transactions into GARRETRA.", "SaveGARRETRAAddLessTransactions")
                                        Me.Close()
                                    End If
                                Else
                                    Exceptions("Could not Save Bill Transactions into GARRETRA.", "SaveGARRETRABillTransactions")
                                    Me.Close()
                                End If
                            Else
                                Exceptions("Could not Save Add/Less Transactions.", "SaveAddLessTransactions")
                                Me.Close()
                            End If
                        Else
                            Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions")
                            Me.Close()
                        End If
                    Else
                        Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster")
                        Me.Close()
                    End If
                Else
                    ShowProcess(True, "Updating. Please wait..")
                    If UpdateBillMaster(txt_Bill.Tag) = True Then
                        UpdatePCSQTY(txt_Bill.Tag)
                        If SaveBillTransactions(txt_Bill.Tag) = True Then
                            If SaveBillAddLessTransactions(txt_Bill.Tag) = True Then
                                If SaveGARRETRABillTransactions(txt_Bill.Tag) = True Then
                                    If SaveGARRETRAAddLessTransactions(txt_Bill.Tag) = True Then
                                        Services.RemoveItemsFromBill(5, CInt(txt_Bill.Tag), _CompanyID, conn, 0)
                                        If ITEMWISE_VAT_POSTING = True Then
                                            SaveItemwise_AL(txt_Bill.Tag)
                                            SaveGARRETRAItemwise_AL(txt_Bill.Tag)
                                        End If
                                        If PARTYWISE_ITEMS = True Then
                                            ManagePartWiseItemDataSub()
                                        End If
                                        RefreshAllData(EumRefresh.ItemList)
                                        ' After a successful update, navigation depends on this
                                        ' setting. MOVE_NEXT and MOVE_PREVIOUS load the adjacent
                                        ' bill, and any other value closes the form.
                                        Select Case BILL_MOVE_SELECTED_ACTION
                                            Case "MOVE_NEXT"
                                                MoveNext()
                                            Case "MOVE_PREVIOUS"
                                                MovePrevious()
                                            Case Else
                                                Me.Close()
                                        End Select

                                    Else
                                        Exceptions("Could not Update Bill Add/Less Transactions.", "SaveGARRETRAAddLessTransactions")
                                        Me.Close()
                                    End If
                                Else
                                    Exceptions("Could not Update Bill Add/Less Entries.", "SaveGARRETRABillTransactions")
                                    Me.Close()
                                End If

                            Else
                                Exceptions("Could not Update Bill Add/Less Transactions.", "SaveBillAddLessTransactions")
                                Me.Close()
                            End If
                        Else
                            Exceptions("Could not Update Bill Transactions.", "SaveBillTransactions")
                            Me.Close()
                        End If
                    Else
                        Exceptions("Could not Update Bill Master.", "SaveInBillMaster")
                        Me.Close()
                    End If
                End If
            Else
                ' Shown when the user answers No at the confirmation prompt.
                MsgBox("Invalid information found. Provide correct information before Saving.", MsgBoxStyle.Critical, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            btn_Save.Enabled = True
            btn_Close.Enabled = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Writes the grid's piece and quantity totals onto the master row with the given TrnasID. The
    ''' totals are read before the Try block, so an exception while computing them reaches the
    ''' caller rather than Exceptions.
    ''' </summary>
    Private Sub UpdatePCSQTY(ByVal billid As Integer)
        Dim pTotalPcs As Integer = GetTotalPcs()
        Dim pTotalQty As Double = GetTotalQty()
        Dim Str As String = ""

        Try
            Str = "UPDATE billmaster SET tot_pcs=" & pTotalPcs & ",tot_qty=" & pTotalQty & " WHERE TrnasID=" & billid & ";"
            Services.ExecuteQuery(Str, True, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "UpdatePCSQTY")
        End Try
    End Sub
    ''' <summary>
    ''' Also called directly from ValidateEntries with Nothing for e, which is harmless here because
    ''' e is never used. Val reads the leading number, so "12a" passes as 12, while "abc" and "0"
    ''' both give 0 and fail.
    ''' </summary>
    Private Sub txt_VucherNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbCrLf & "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbCrLf & "Voucher Number should be a valid numeral Greater than Zero.")
        ElseIf Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn, False) <> 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & vbCrLf & "A Voucher, with this number already exist.")
        Else
            ' An empty string clears the error icon, and ValidateEntries treats that as valid.
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub
    ''' <summary>
    ''' Takes the first ';'-separated field of the broker lookup result as the id. If that field
    ''' cannot be converted, the error is reported and 0 is returned. The lookup call sits outside
    ''' the Try block, so its own exceptions reach the caller.
    ''' </summary>
    Private Function GetBrokerID(ByVal BrokerName As String) As Integer
        GetBrokerID = 0
        Dim ab() As String = Services.GetBrokerTransactionID(BrokerName, txt_Account.Tag, conn).Split(";"c)
        Try
            GetBrokerID = Int(ab(0))
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerID")
        End Try

    End Function
    ''' <summary>
    ''' The id passed as pTrnasID is the value Services.GetMaxNo returns for billmaster.TrnasID, and
    ''' the same value is the function's result. Any exception resets the result to 0, which
    ''' btn_Save_Click treats as failure. The method also sets the form field _BrokerCode as a side
    ''' effect.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mAccountID As Integer, ByVal mnuTypeAcID As Integer) As Integer
        SaveInBillMaster = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            Using cmdMaster As New MySqlCommand("Insert_Bill_Master", conn)
                With cmdMaster
                    .CommandType = CommandType.StoredProcedure
                    _BrokerCode = GetBrokerID(flx_Misc_Defalt(0, 1))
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
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                    .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc(0, 7), conn))
                    .Parameters.AddWithValue("pHasteCode", Services.GetHasteID(flx_Misc_Defalt(1, 1), conn))
                    ' Mid cuts text fields to fixed widths before sending them: 20 characters here
                    ' and for the case number, 10 for the counts, weight, freight and dhara, and
                    ' 50 for remarks and destination.
                    .Parameters.AddWithValue("pLRNumber", Mid(flx_Misc(0, 1), 1, 20))
                    .Parameters.AddWithValue("pLRDate", Format(flx_Misc(0, 3), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", Mid(flx_Misc(0, 5), 1, 20))
                    .Parameters.AddWithValue("pNoOfCases", Mid(flx_Misc(1, 5), 1, 10))
                    .Parameters.AddWithValue("pWeight", Mid(flx_Misc(1, 1), 1, 10))
                    .Parameters.AddWithValue("pFreight", Mid(flx_Misc(1, 3), 1, 10))
                    .Parameters.AddWithValue("pDhara", Mid(flx_Misc_Defalt(2, 1), 1, 10))
                    .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                    .Parameters.AddWithValue("pRemarks", Mid(flx_Misc_Defalt(5, 1), 1, 50).Trim)
                    .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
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
                    .Parameters.AddWithValue("pDelivery", Val(txt_delivery.Tag))
                    ' A DBNull cell becomes "" before Mid, Trim and ToUpper are applied to it.
                    .Parameters.AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc(1, 7)) = True, "", flx_Misc(1, 7)), 1, 50).Trim.ToUpper)
                    ' The due date is the bill date plus the pay days read with Val. For example,
                    ' pay days "30" moves the date 30 calendar days forward, rolling into the next
                    ' month when needed. Non-numeric pay days give 0, so the due date equals the
                    ' bill date.
                    .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                    ' Sends the digits of the bill text as an integer, built by GetNumeralBillNo.
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                    .Parameters.AddWithValue("pchecker", "")
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_chDate.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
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
            End Using
        Catch ex As Exception
            SaveInBillMaster = 0
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Keeps only the digit characters of the trimmed bill text, appended after a leading "0" so
    ''' that text with no digits parses to 0. For example, "A-12/B3" becomes "0123", which parses to
    ''' 123. Integer.Parse is outside the Try block, so a digit string too long for an Integer
    ''' throws to the caller.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim pBillNo As String = "0"
        Dim ChkAbc As Object
        Try
            For i As Integer = 1 To txt_Bill.Text.Trim.Length
                ChkAbc = Mid(txt_Bill.Text.Trim, i, 1)
                If IsNumeric(ChkAbc) = True Then
                    pBillNo = pBillNo & ChkAbc
                End If
            Next i
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            ChkAbc = Nothing
        End Try
        GetNumeralBillNo = Integer.Parse(pBillNo)
    End Function
    ''' <summary>
    ''' Finds the totals grid column named "amount", ignoring case, and reads row 0. It returns 0 if
    ''' no such column exists.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        GetGrossAmt = 0
        For i As Integer = 0 To flx_ETotals.Cols.Count - 1
            If flx_ETotals.Cols(i).Name.ToUpper = "amount".ToUpper Then
                ' Format rounds to two decimals as text, which is converted back to Double. For
                ' example, 1234.567 gives "1234.57", which becomes 1234.57.
                GetGrossAmt = Format(Val(flx_ETotals(0, i)), "#0.00")
                Exit For
            End If
        Next
    End Function
End Class
