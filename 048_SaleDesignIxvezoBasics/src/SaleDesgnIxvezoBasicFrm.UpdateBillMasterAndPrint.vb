' Posts a saved bill's checked add/less rows as separate transactions, rewrites the bill master
' row through a stored procedure, resets the form for the next bill, and prints a bill by a format
' chosen from the settings table. UpdateBillMaster writes the form-level _BrokerCode, and
' SaveGARRETRAAddLessTransactions reads it, so the add/less rows carry the current bill's broker
' only when UpdateBillMaster has run first for that bill. Both save methods use the shared
' connection conn. Neither rethrows: each reports an error through Exceptions and returns False.
' PrintCall takes the bill id from its caller; btn_Print passes txt_Bill.Tag, which
' PrepareToNewBill resets to 0.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid

Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks flx_AddLess and sends each qualifying row to Services.SaveGARRETRATransaction. A row
    ''' qualifies when its TransID is positive, PostInAC is checked and Behavior is ADD, LESS or TDS
    ''' in any letter case. The result starts True and is And-ed with each call's result. An empty
    ''' grid, or a grid with no qualifying rows, therefore returns True. VB's And does not
    ''' short-circuit, so every later row is still posted after one call returns False.
    ''' </summary>
    Private Function SaveGARRETRAAddLessTransactions(mBillMasterID As Integer) As Boolean
        SaveGARRETRAAddLessTransactions = True
        Try
            Cursor = Cursors.WaitCursor
            Cursor = Cursors.WaitCursor
            ' The clearing data is a semicolon-separated string. Part 0 must parse as a date, and
            ' parts 1 and 2 are passed through as text. A string with fewer than three parts
            ' throws at the first qualifying row, and the method then returns False.
            Dim garretraVno As String() = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";")
            Dim flx As C1FlexGrid = flx_AddLess
            ' Row 0 is never posted. PrepareToNewBill clears this grid by cutting it back to row 0
            ' alone.
            For i As Integer = 1 To flx.Rows.Count - 1
                ' Val gives 0 for blank or non-numeric text, so rows without a saved transaction
                ' id are skipped.
                If Val(flx.Item(i, flxALCols.TransID)) > 0 Then
                    If flx.GetCellCheck(i, flxALCols.PostInAC) = CheckEnum.Checked Then
                        ' The Behavior value is upper-cased before matching, so "Add", "add" and
                        ' "ADD" all take the first case. A row whose Behavior cell is Nothing
                        ' throws here and ends the loop.
                        Select Case flx.Item(i, flxALCols.Behavior).ToString.ToUpper
                            Case "add".ToUpper
                                ' A displayed CalWithBill of "0" picks the plain posting. Any
                                ' other display text passes SINGLE_ACCOUNT_POSTING and its 1/0
                                ' flag instead of False and 0.
                                If flx.GetDataDisplay(i, flxALCols.CalWithBill) = "0" Then

                                    ' Voucher number and account tag go through CInt, and the bill
                                    ' date through Date.Parse with the current culture. Pay days
                                    ' come from flx_Misc_Defalt(3, 1). The narration for bill
                                    ' "A12" becomes "Add/Less Entry of Bill A12". The True passed
                                    ' just before conn is the only argument that differs from the
                                    ' LESS/TDS branch.
                                    SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                                             mBillMasterID,
                                                                                             txt_Bill.Text,
                                                                                             CInt(txt_Account.Tag),
                                                                                             flx.Item(i, flxALCols.ACTransID),
                                                                                             _CompanyID,
                                                                                             _mnuType,
                                                                                             Date.Parse(txtmsk_Date.Text),
                                                                                             flx.Item(i, flxALCols.ALAmount),
                                                                                             CInt(flx_Misc_Defalt(3, 1)),
                                                                                             "",
                                                                                             Date.Parse("26/05/1979"),
                                                                                             0,
                                                                                             0,
                                                                                             0,
                                                                                             "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                                             garretraVno(2),
                                                                                             _UserID, garretraVno(1),
                                                                                             Date.Parse(garretraVno(0)), "0",
                                                                                             flx.Item(i, flxALCols.TransID),
                                                                                             flx.Item(i, flxALCols.RateAmount),
                                                                                             flx.Item(i, flxALCols.OnAmount),
                                                                                             _BrokerCode,
                                                                                             _EPTemplateID, _AcYear, True, conn,
                                                                                             0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0) And SaveGARRETRAAddLessTransactions
                                Else
                                    ' Differs from the call above only in two arguments:
                                    ' SINGLE_ACCOUNT_POSTING, then 1 when it is True or 0 when it
                                    ' is False.
                                    SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                                             mBillMasterID,
                                                                                             txt_Bill.Text,
                                                                                             CInt(txt_Account.Tag),
                                                                                             flx.Item(i, flxALCols.ACTransID),
                                                                                             _CompanyID,
                                                                                             _mnuType,
                                                                                             Date.Parse(txtmsk_Date.Text),
                                                                                             flx.Item(i, flxALCols.ALAmount),
                                                                                             CInt(flx_Misc_Defalt(3, 1)),
                                                                                             "",
                                                                                             Date.Parse("26/05/1979"),
                                                                                             0,
                                                                                             0,
                                                                                             0,
                                                                                             "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                                             garretraVno(2),
                                                                                             _UserID, garretraVno(1),
                                                                                             Date.Parse(garretraVno(0)), "0",
                                                                                             flx.Item(i, flxALCols.TransID),
                                                                                             flx.Item(i, flxALCols.RateAmount),
                                                                                             flx.Item(i, flxALCols.OnAmount),
                                                                                             _BrokerCode,
                                                                                             _EPTemplateID, _AcYear, True, conn,
                                                                                             0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0) And SaveGARRETRAAddLessTransactions
                                End If

                            ' LESS and TDS rows share this path. They pass False, not True, just
                            ' before conn, and are otherwise built like ADD rows.
                            Case "less".ToUpper, "tds".ToUpper
                                If flx.GetDataDisplay(i, flxALCols.CalWithBill) = "0" Then
                                    ' Same arguments as the ADD plain posting except the False
                                    ' before conn.
                                    SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                                             mBillMasterID,
                                                                                             txt_Bill.Text,
                                                                                             CInt(txt_Account.Tag),
                                                                                             flx.Item(i, flxALCols.ACTransID),
                                                                                             _CompanyID,
                                                                                             _mnuType,
                                                                                             Date.Parse(txtmsk_Date.Text),
                                                                                             flx.Item(i, flxALCols.ALAmount),
                                                                                             CInt(flx_Misc_Defalt(3, 1)),
                                                                                             "",
                                                                                             Date.Parse("26/05/1979"),
                                                                                             0,
                                                                                             0,
                                                                                             0,
                                                                                             "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                                             garretraVno(2),
                                                                                             _UserID, garretraVno(1),
                                                                                             Date.Parse(garretraVno(0)), "0",
                                                                                             flx.Item(i, flxALCols.TransID),
                                                                                             flx.Item(i, flxALCols.RateAmount),
                                                                                             flx.Item(i, flxALCols.OnAmount),
                                                                                             _BrokerCode,
                                                                                             _EPTemplateID, _AcYear, False, conn,
                                                                                             0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0) And SaveGARRETRAAddLessTransactions
                                Else
                                    ' Combines the LESS/TDS False before conn with the
                                    ' SINGLE_ACCOUNT_POSTING arguments used in the ADD alternate
                                    ' branch.
                                    SaveGARRETRAAddLessTransactions = SaveGARRETRAAddLessTransactions And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text),
                                                                                             mBillMasterID,
                                                                                             txt_Bill.Text,
                                                                                             CInt(txt_Account.Tag),
                                                                                             flx.Item(i, flxALCols.ACTransID),
                                                                                             _CompanyID,
                                                                                             _mnuType,
                                                                                             Date.Parse(txtmsk_Date.Text),
                                                                                             flx.Item(i, flxALCols.ALAmount),
                                                                                             CInt(flx_Misc_Defalt(3, 1)),
                                                                                             "",
                                                                                             Date.Parse("26/05/1979"),
                                                                                             0,
                                                                                             0,
                                                                                             0,
                                                                                             "Add/Less Entry of Bill " & txt_Bill.Text,
                                                                                             garretraVno(2),
                                                                                             _UserID, garretraVno(1),
                                                                                             Date.Parse(garretraVno(0)), "0",
                                                                                             flx.Item(i, flxALCols.TransID),
                                                                                             flx.Item(i, flxALCols.RateAmount),
                                                                                             flx.Item(i, flxALCols.OnAmount),
                                                                                             _BrokerCode,
                                                                                             _EPTemplateID, _AcYear, False, conn,
                                                                                             0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0) And SaveGARRETRAAddLessTransactions
                                End If

                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception ends the loop at that row. Rows already sent to SaveGARRETRATransaction are
            ' not undone by this method. A non-numeric voucher number, an unparseable bill date or
            ' a non-integer account tag each raise here before the first call.
            SaveGARRETRAAddLessTransactions = False
            ' Reports the message tagged with the method name. The caller sees only the False
            ' result.
            Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions")
        Finally
            ' Runs on both success and failure, so the wait cursor never outlives the method.
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Resets the form so a new bill can be entered. When prepeatParty is True, the account text
    ''' and its Tag are kept, so the next bill starts for the same party. Amounts, bill and delivery
    ''' tags, both grids, the totals rows and the misc defaults are cleared first. Lists, numbering,
    ''' balances and images are then refreshed, and focus returns to the account box.
    ''' </summary>
    Private Sub PrepareToNewBill(prepeatParty As Boolean)
        Try
            NET_AMOUNT = 0
            ACTUAL_NET_AMOUNT = 0
            ' The label is reset directly, because setting NET_AMOUNT to 0 does not update it.
            lbl_NetAmount.Text = "Amount : 0.00"
            If Not prepeatParty Then
                txt_Account.Clear()
                txt_Account.Tag = 0
            End If
            ' btn_Print reads this Tag as the bill id, so printing right after a reset passes 0.
            txt_Bill.Tag = 0
            txt_Challan.Clear()
            ' Cutting to one row removes every data row and keeps only row 0. The count is raised
            ' to 2 again at the end so that the entry row starts blank.
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            Dim col As Integer
            For col = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals(0, col) = ""
            Next
            ' The totals grids have a single row, and every cell in it is blanked.
            For alCol As Integer = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal(0, alCol) = ""
            Next
            flx_Misc_Defalt(0, 1) = ""
            flx_Misc_Defalt(1, 1) = ""
            ' Rows 2 and 3 are set to 0 rather than "". SaveGARRETRAAddLessTransactions runs CInt
            ' on row 3, and CInt("") would throw.
            flx_Misc_Defalt(2, 1) = 0
            flx_Misc_Defalt(3, 1) = 0
            flx_Misc_Defalt(4, 1) = ""
            ' UpdateBillMaster reads this Tag through Val, so 0 is saved as the delivery id.
            txt_delivery.Tag = 0
            flx_Misc_Defalt(5, 1) = ""
            ' The misc grid is rebuilt after its defaults are cleared, and numbering is
            ' regenerated before the lists and existing bills are reloaded.
            SetMiscInfoGrd()
            AutoGenerations()
            RefreshAllData(EumRefresh.ItemList)
            RefreshExistedBills()
            ' Balances are shown for the menu's master account, not for the party account.
            ShowCurrentBalances(_mnuMasterAcID, False)
            CLEAR_ALL_IMAGES()
            ' The ampersand gives Alt+S and Alt+C as access keys. Restoring these captions
            ' together with EditMode = False puts the form back in new-bill mode.
            btn_Save.Text = "&Save"
            btn_Close.Text = "&Close"
            EditMode = False
            FirstRun_for_textChange_AccountList = False
            ' The grids were cut to one row above, so raising them to 2 adds exactly one empty
            ' data row for entry.
            flx_Entry.Rows.Count = 2
            flx_AddLess.Rows.Count = 2
            txt_Account.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        End Try
    End Sub

    ''' <summary>
    ''' Fills every parameter of the Update_Bill_Master stored procedure from the form and runs it
    ''' once. It returns True only when ExecuteNonQuery completes without an exception; the affected
    ''' row count is not checked. A parse failure, a lookup error or a database error lands in the
    ''' Catch and gives False.
    ''' </summary>
    Private Function UpdateBillMaster(BillMasterTransID As Integer) As Boolean
        UpdateBillMaster = False
        Try
            Cursor = Cursors.WaitCursor
            Using cmd As New MySqlCommand("Update_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                With cmd
                    ' This sets the form-level _BrokerCode as a side effect.
                    ' SaveGARRETRAAddLessTransactions passes the same field, so it posts with whatever
                    ' broker was last resolved here.
                    _BrokerCode = GetBrokerID(CStr(flx_Misc_Defalt(0, 1)))
                    .Parameters.AddWithValue("pTrnasID", BillMasterTransID)
                    .Parameters.AddWithValue("pVoucherNo", txt_VucherNo.Text)
                    .Parameters.AddWithValue("pAcTrnasID", txt_Account.Tag)
                    .Parameters.AddWithValue("pBill", txt_Bill.Text.ToUpper)
                    .Parameters.AddWithValue("pChalln", txt_Challan.Text.ToUpper)
                    ' Dates go to the procedure as "yyyy/MM/dd" strings. The masked text is parsed
                    ' with the current culture first.
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", _BrokerCode)
                    ' The transporter and haste names from the misc grids are turned into ids
                    ' through Services lookups on the same connection.
                    .Parameters.AddWithValue("pTranportrCode", Services.GetTransporterID(CStr(flx_Misc(0, 7)), conn))
                    .Parameters.AddWithValue("pHasteCode", Services.GetHasteID(CStr(flx_Misc_Defalt(1, 1)), conn))
                    ' Mid keeps at most the first 20 characters and returns shorter text
                    ' unchanged. A 25-character LR number is saved as its first 20 characters. The
                    ' cap is 20 for case number and 10 for cases, weight, freight and dhara.
                    .Parameters.AddWithValue("pLRNumber", Mid(CStr(flx_Misc(0, 1)), 1, 20))
                    .Parameters.AddWithValue("pLRDate", Format(flx_Misc(0, 3), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", Mid(CStr(flx_Misc(0, 5)), 1, 20))
                    .Parameters.AddWithValue("pNoOfCases", Mid(CStr(flx_Misc(1, 5)), 1, 10))
                    .Parameters.AddWithValue("pWeight", Mid(CStr(flx_Misc(1, 1)), 1, 10))
                    .Parameters.AddWithValue("pFreight", Mid(CStr(flx_Misc(1, 3)), 1, 10))
                    .Parameters.AddWithValue("pDhara", Mid(CStr(flx_Misc_Defalt(2, 1)), 1, 10))
                    .Parameters.AddWithValue("pPayDays", flx_Misc_Defalt(3, 1))
                    ' Remarks are cut to 50 characters before trimming, so trailing spaces inside
                    ' those 50 are also dropped.
                    .Parameters.AddWithValue("pRemarks", Mid(CStr(flx_Misc_Defalt(5, 1)), 1, 50).Trim)
                    ' NET_AMOUNT is also sent as pact_recamt below, so both columns get the same
                    ' value.
                    .Parameters.AddWithValue("pNetAmount", NET_AMOUNT)
                    .Parameters.AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    ' The order number is fixed at 0. Order date and updated-on use today's date,
                    ' not the bill date.
                    .Parameters.AddWithValue("pOrderNo", 0)
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedUser", _UserID)
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                    ' CInt on the account Tag throws when no account is chosen with a numeric Tag,
                    ' so the update fails.
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(txt_Account.Tag), conn))
                    .Parameters.AddWithValue("pEPTID", _EPTemplateID)
                    .Parameters.AddWithValue("pGAmt", GetGrossAmt())
                    .Parameters.AddWithValue("pDelivery", Val(txt_delivery.Tag))
                    ' A missing destination becomes empty text. Otherwise it is cut to 50
                    ' characters, trimmed and upper-cased, so " north yard " is saved as "NORTH
                    ' YARD".
                    .Parameters.AddWithValue("pDestination", Mid(CStr(IIf(IsNothing(flx_Misc(1, 7)), "", flx_Misc(1, 7))), 1, 50).Trim.ToUpper)
                    ' Due date is the bill date plus pay days. A bill dated 1 March with 30 pay
                    ' days gets 31 March. Blank pay days give 0 through Val, and then the due date
                    ' equals the bill date.
                    .Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo())
                    .Parameters.AddWithValue("pchecker", "")
                    ' Both check-date parameters take the bill date. The checker, godown, lot and
                    ' terms parameters are sent empty.
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", "")
                    .Parameters.AddWithValue("pterms", "")
                    ' Piece count, quantity and gross amount come from helper totals at the moment
                    ' of saving, so the grid must hold the final rows.
                    .Parameters.AddWithValue("ptot_pcs", GetTotalPcs())
                    .Parameters.AddWithValue("ptot_qty", GetTotalQty())
                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")
                    .Parameters.AddWithValue("pact_recamt", NET_AMOUNT)
                    ' The shared conn must already be open, because the command does not open it.
                    ' A closed connection ends in the Catch with False.
                    cmd.ExecuteNonQuery()
                    UpdateBillMaster = True
                End With
            End Using
        Catch ex As Exception
            UpdateBillMaster = False
            Exceptions(ex.Message, "UpdateBillMaster")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    Private Sub AddNewItemQualityToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddNewItemQualityToolStripMenuItem.Click
        ' Opens item creation for the grid's current row index.
        CreateNewItem(flx_Entry.Row)
    End Sub

    ''' <summary>
    ''' In the desc1 column, Enter (13) or Space (32) sends one more Enter through SendKeys. The
    ''' original key is not marked handled, so the grid still receives it too.
    ''' </summary>
    Private Sub flx_Entry_KeyPress(sender As Object, e As KeyPressEventArgs) Handles flx_Entry.KeyPress
        With flx_Entry
            If .Col = .Cols("desc1").Index Then
                If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 32 Then
                    SendKeys.Send("{ENTER}")
                End If
            End If
        End With
    End Sub

    Private Sub RefreshItemQualityListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RefreshItemQualityListToolStripMenuItem.Click
        ' Reloads only the item list, the same refresh PrepareToNewBill performs.
        RefreshAllData(EumRefresh.ItemList)
    End Sub

    Private Sub btn_Print_Click(sender As System.Object, e As System.EventArgs) Handles btn_Print.Click
        ' The bill id comes from txt_Bill.Tag, which is 0 after PrepareToNewBill.
        PrintCall(CInt(txt_Bill.Tag), False)
    End Sub

    ''' <summary>
    ''' Loads the settings rows for this menu name, upper-cased, that belong to the current company
    ''' or to company 0. A print dialog built from those rows returns a copy count and a format.
    ''' Each copy creates its own PrintSamples instance for the connected database and bill id. With
    ''' no settings rows, or with a positive copy count but an empty format, one message is shown.
    ''' </summary>
    Private Sub PrintCall(pbillid As Integer, saving As Boolean)
        Dim dtbl As New DataTable, withnodefault As Boolean = False, copies As Integer = 0, printformat As String = ""
        Try
            Using adpt_ As New MySqlDataAdapter(" select * from settings where menu_descr = @menu_descr " +
                                                " and companyId  in ( @companyId, 0 ) ", conn)
                adpt_.SelectCommand.Parameters.AddWithValue("@menu_descr", _mnuName.ToString.ToUpper)
                adpt_.SelectCommand.Parameters.AddWithValue("@companyId", _CompanyID)
                adpt_.Fill(dtbl)
            End Using
            If dtbl.Rows.Count > 0 Then
                Using printDiag As New PrintDialog.dialogfrm
                    printDiag.ShowPrintDialog(Me.MdiParent, _mnuType, _CompanyID, dtbl)
                    copies = printDiag.GetCopies
                    printformat = printDiag.GetFormat
                    ' A copy count of 0 or less skips both printing and the message.
                    If copies > 0 Then
                        If printformat <> "" Then
                            For i As Integer = 1 To copies
                                Using psmp As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                    psmp.nTransid = pbillid
                                    ' The format is read as "Name(Code)". For "Invoice(INV1)", the
                                    ' split gives "Invoice" and "INV1)", and dropping the last
                                    ' character passes "INV1" first and "Invoice" second. With
                                    ' extra parentheses only the first two parts are used, so
                                    ' "A(B)(C)" passes "B" and "A". A format with no "(" prints
                                    ' nothing and shows no message.
                                    If printformat.ToString.Split("(").Length > 1 Then
                                        psmp.ShowMe(printformat.ToString.Split("(")(1).Substring(0, printformat.ToString.Split("(")(1).Length - 1), printformat.ToString.Split("(")(0), "", 0, 1, True)
                                    End If
                                End Using
                            Next
                        Else
                            ' Reached when copies were requested but the dialog returned no
                            ' format.
                            withnodefault = True
                        End If
                    End If
                End Using
            Else
                ' No settings rows for this menu and company, so no dialog is shown.
                withnodefault = True
            End If
            If withnodefault = True Then
                MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            ' The table is disposed in Finally, so it is released even when the query or the
            ' dialog throws.
            dtbl.Dispose()
        End Try
    End Sub

End Class
