' Saves the commission and bill-clearance side of a payment entry on this form. PostCommission
' decides whether a commission challan is needed and picks its voucher and bill numbers, either
' reused or newly allocated. It then writes a short bill header and one challan line through
' DataSaver and links the challan to the receipt row through brkchlnid. Helper functions scan the
' entry grid flx_entry, where rows with typeid 0 are bill rows, to total purchase amounts and to
' check whether a bill is still listed. ClearDeletedBillStatus resets bills dropped from the grid,
' and Setbillclearence marks the remaining bills cleared and sets LEDGER_TALLIED. Each method
' catches its own exceptions and shows them in a message box tagged with its name instead of
' passing them on.
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Commission Processing"

    ''' <summary>
    ''' Compares the rate typed in TXT_BROK_PERC with the rate stored for the account that bears the
    ''' commission and, after a Yes answer, writes the typed rate into accountmaster. Nothing
    ''' happens unless _COMMISSIONPOST is set and the typed rate is above zero.
    ''' </summary>
    Private Sub UpdateCommissionPercInMaster()
        Dim commrate As Double = Val(TXT_BROK_PERC.Text)
        Dim currentcommrate As Double = 0
        Dim acid As Integer = 0

        Dim qry As String = ""
        Dim dt As New DataTable

        Dim scope As String = ""

        Try
            If _COMMISSIONPOST = True Then
                If commrate > 0 Then
                    ' When commission is not charged to the customer, the supplier account, whose
                    ' id is held in TXT_SUPPLIER.Tag, holds the rate.
                    If CHK_COMM_CUST.Checked = False Then
                        acid = Val(TXT_SUPPLIER.Tag)
                    Else
                        acid = Val(TXT_CUSTOMER.Tag)
                    End If

                    ' customerType 1 reads exp_comm_rate and every other value reads percentage;
                    ' the update below repeats the same choice, so the column that was compared is
                    ' the column that gets written.
                    Select Case customerType
                        Case 1 'export
                            scope = "export"
                            qry = "select exp_comm_rate as commrate from accountmaster where (trnasid=" & acid & ");"
                        Case Else
                            scope = "local"
                            qry = "select percentage as commrate from accountmaster where (trnasid=" & acid & ");"
                    End Select
                    dt = _SERVICES.ExecuteQuery(qry, _CONN).Tables(0)
                    ' If no account row is found, currentcommrate stays 0, so any positive typed
                    ' rate counts as changed and the prompt still appears. Example: typed 2.5
                    ' against a stored 2 gives a prompt, while typed 2 against a stored 2 gives
                    ' none.
                    If dt.Rows.Count > 0 Then
                        currentcommrate = Val(dt.Rows(0)("commrate"))
                    End If
                    If currentcommrate <> commrate Then
                        ' The default button is No (Button2), so pressing Enter leaves the master
                        ' rate unchanged.
                        If DevExpress.XtraEditors.XtraMessageBox.Show("Do you want to update " & scope & " commission rate % in account master? ", My.Application.Info.Title & " - Update Master", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Select Case customerType
                                Case 1 'export
                                    qry = "update accountmaster set exp_comm_rate=" & commrate & " where (trnasid=" & acid & "); commit;"
                                Case Else
                                    qry = "update accountmaster set percentage=" & commrate & " where (trnasid=" & acid & "); commit;"
                            End Select
                            _SERVICES.ExecuteQuery(qry, True, _CONN)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateCommissionPercInMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' dt is created at declaration, so this Dispose call has an object to act on even when
            ' the method exits before any query runs.
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' For each id in _DELETED_BILL_IDS that no longer appears as a bill row in flx_entry, sets
    ''' billmaster.upd back to '0' and clears Tallied and Slips on the garretra_agency rows with
    ''' MenuType 10001. The BillSelected check keeps a bill that was removed and then added back
    ''' from being reset.
    ''' </summary>
    Private Sub ClearDeletedBillStatus()
        Dim qry As String = ""
        Try
            For i As Integer = 0 To _DELETED_BILL_IDS.Count - 1
                If BillSelected(_DELETED_BILL_IDS(i)) = False Then
                    qry = "update billmaster set upd='0' where (TrnasID=" & _DELETED_BILL_IDS(i) & "); commit;"
                    qry = qry & "update garretra_agency set Tallied='0',Slips='0' where (BillID=" & _DELETED_BILL_IDS(i) & ") and (MenuType=10001); commit;"
                    ' Both statements go out in one call. An exception here ends the loop, so ids
                    ' after the failing one are not processed.
                    _SERVICES.ExecuteQuery(qry, True, _CONN)
                End If
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearDeletedBillStatus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Scans flx_entry from row 0 for a row with typeid 0 whose billid equals the argument. Returns
    ''' False when no row matches, and also when reading the grid throws.
    ''' </summary>
    Private Function BillSelected(ByVal billid As Integer) As Boolean
        BillSelected = False
        Try
            With flx_entry
                For i As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, Me.fcolent.typeid)) = 0 Then
                        If Val(.GetDataDisplay(i, Me.fcolent.billid)) = billid Then
                            BillSelected = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[BillSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when no challan is required, when posting is switched off, or when the challan
    ''' was saved and linked. Returns False when the auto-update flag is set, when the header or
    ''' line save fails, or on an exception. When posting does happen, the result of the final
    ''' brkchlnid update is returned.
    ''' </summary>
    Private Function PostCommission(ByVal recdid As Integer) As Boolean
        PostCommission = False

        Dim datasaver As New GARRETRA.Common.DataSaver
        Dim blid As Integer = 0
        Dim billn As Integer = 0
        Dim vono As Integer = 0
        Dim qry As String = ""
        ' Every billmaster row this method numbers, reads or deletes is scoped to menutype 2201.
        ' ID comes from GetEPTID for that same menutype and is passed to SaveShortBillMaster.
        Dim menutype As Integer = 2201
        Dim ProductNames As String = ""
        Dim dt As New DataTable
        Dim CoID As Integer = Val(CMB_BROK_COMPANY.Tag)
        Dim AcName As String, AcCity As String
        ' The ST_RATE config value is read once here and passed on to the challan line.
        Dim ST_RATE As Double = _READER.GetTagValue(ConfigTags.ST_RATE, _CONN, 0)
        Dim BASIC_COMM As Double = 0
        Dim BASIC_COMM_ST As Double = 0
        Dim ID As Integer = _COMNFUNC.GetEPTID(menutype, _CONN)
        Dim TOTAL_PURCHASE_AMT As Double = 0
        Dim COMM_RATE_PERC As Double = 0
        Dim Chln As Integer = Val(VoucherNumberEdit.Text)

        Try
            ' Returns while PostCommission is still False, so a caller testing the result sees no
            ' posting during auto-update.
            If _autoUpdateStarted = True Then
                Exit Function
            End If

            ' Unless the AUTOGENERATE_COMMISSION_INPAYMENT config tag equals 1, the whole posting
            ' is skipped and the method reports success.
            If Val(_READER.GetTagValue(ConfigTags.AUTOGENERATE_COMMISSION_INPAYMENT, _CONN, 0)) = 1 Then
                If GetCommissionOnAmount(True) = 0 Then
                    PostCommission = True
                    Exit Function
                End If

                ' When the commission is already settled on the DD return bill, no separate
                ' challan is posted.
                If IsCommissionPaidOnDDR() = True Then
                    PostCommission = True
                    Exit Function
                End If

                If Val(TXT_BROK.Text) > 0 Then
                    ' The word "Bills" is removed from GetSelectedBills' text before that text is
                    ' stored as the product names on the challan line.
                    ProductNames = GetSelectedBills().Replace("Bills", "")
                    TOTAL_PURCHASE_AMT = GetTotalPurchaseAmount()
                    COMM_RATE_PERC = Val(TXT_BROK_PERC.Text)

                    If _COMMISSIONPOST = True Then
                        ' The name and city written on the challan line belong to the supplier
                        ' when CHK_COMM_CUST is checked and to the customer otherwise.
                        If CHK_COMM_CUST.Checked = True Then
                            AcName = _SERVICES.GetAccountName(Val(TXT_SUPPLIER.Tag), _CONN, False)
                            AcCity = _SERVICES.GetAccountCityName(Val(TXT_SUPPLIER.Tag), _CONN)
                        Else
                            AcName = _SERVICES.GetAccountName(Val(TXT_CUSTOMER.Tag), _CONN, False)
                            AcCity = _SERVICES.GetAccountCityName(Val(TXT_CUSTOMER.Tag), _CONN)
                        End If

                        ' In edit mode the receipt's stored challan id (BRKCHLNID) is reused when
                        ' present. Its voucher number and bill text are kept, and its billmaster
                        ' row is deleted before the save below. With no stored challan, or when
                        ' not editing, the next numbers come from GetMaxNo scoped to menutype and
                        ' CoID.
                        If _EDITMODE = True Then
                            qry = "select ifnull(BRKCHLNID,0) as BRKCHLNID from recdtrn_ag where (TrnasID=" & recdid & ");"
                            dt = _SERVICES.ExecuteQuery(qry, _CONN).Tables(0)
                            If dt.Rows.Count > 0 Then
                                blid = Val(dt.Rows(0)("BRKCHLNID"))
                                If blid > 0 Then
                                    qry = "select * from billmaster where (TrnasID=" & blid & ") and (menutype=" & menutype & ");"
                                    dt.Clear()
                                    dt = _SERVICES.ExecuteQuery(qry, _CONN).Tables(0)

                                    If dt.Rows.Count > 0 Then
                                        billn = dt.Rows(0)("VoucherNo")
                                        ' From here on qry holds the bill number text rather than
                                        ' SQL, and SaveShortBillMaster receives it twice.
                                        qry = dt.Rows(0)("Bill")
                                        ' The old header row is removed, and blid, still holding
                                        ' the old id, is then passed to SaveShortBillMaster
                                        ' together with the old numbers.
                                        _SERVICES.ExecuteQuery("delete from billmaster where (TrnasID=" & blid & ") and (menutype=" & menutype & "); commit;", True, _CONN)
                                    Else
                                        billn = _SERVICES.GetMaxNo("billmaster", "VoucherNo", "MenuType=" & menutype & " and CoID=" & CoID, _CONN)
                                        qry = _SERVICES.GetMaxNo("billmaster", "billno", "MenuType=" & menutype & " and CoID=" & CoID, _CONN)
                                    End If
                                Else
                                    billn = _SERVICES.GetMaxNo("billmaster", "VoucherNo", "MenuType=" & menutype & " and CoID=" & CoID, _CONN)
                                    qry = _SERVICES.GetMaxNo("billmaster", "billno", "MenuType=" & menutype & " and CoID=" & CoID, _CONN)
                                End If
                            End If
                        Else
                            billn = _SERVICES.GetMaxNo("billmaster", "VoucherNo", "MenuType=" & menutype & " and CoID=" & CoID, _CONN)
                            qry = _SERVICES.GetMaxNo("billmaster", "billno", "MenuType=" & menutype & " and CoID=" & CoID, _CONN)
                        End If

                        Dim Amt As Double = Val(TXT_BROK.Text)
                        Dim acnam As Integer = 0
                        If CHK_COMM_CUST.Checked = True Then
                            acnam = Val(TXT_CUSTOMER.Tag)
                        Else
                            acnam = Val(TXT_SUPPLIER.Tag)
                        End If

                        ' These two text values go, with ST_RATE, to SaveChallanTransactions
                        ' alongside Amt.
                        BASIC_COMM = Val(TXT_BROK_ON_AMT.Text)
                        BASIC_COMM_ST = Val(TXT_PAYMENT.Text)


                        ' The two calls differ only in the order of the party ids: checked passes
                        ' the supplier first and the customer second, and unchecked swaps them.
                        ' Both pass Amt as all three amounts, recdid as the receipt link, and
                        ' dates from TXT_BROK_RECD_DT and TXT_DATE.
                        If CHK_COMM_CUST.Checked = True Then
                            blid = datasaver.SaveShortBillMaster(blid, billn, CoID, menutype,
                                                              Val(TXT_SUPPLIER.Tag),
                                                              Val(TXT_CUSTOMER.Tag),
                                                              qry, Date.Parse(TXT_BROK_RECD_DT.Text), "", "", Date.Parse(TXT_BROK_RECD_DT.Text), "", "Commission",
                                                              Amt, USER_ID, Date.Parse(TXT_DATE.Text), "", "", New Integer, 0, "",
                                                              Amt, Amt, CStr(0), New Integer,
                                                              Date.Parse(TXT_BROK_RECD_DT.Text), recdid, qry, Date.Parse(TXT_BROK_RECD_DT.Text), New Integer,
                                                              CStr(0), "0", 0, "1979/05/26", ID, _CONN)
                        Else
                            blid = datasaver.SaveShortBillMaster(blid, billn, CoID, menutype,
                                                              Val(TXT_CUSTOMER.Tag),
                                                              Val(TXT_SUPPLIER.Tag),
                                                              qry, Date.Parse(TXT_BROK_RECD_DT.Text), "", "", Date.Parse(TXT_BROK_RECD_DT.Text), "", "Commission",
                                                              Amt, USER_ID, Date.Parse(TXT_DATE.Text), "", "", New Integer, 0, "",
                                                              Amt, Amt, CStr(0), New Integer,
                                                              Date.Parse(TXT_BROK_RECD_DT.Text), recdid, qry, Date.Parse(TXT_BROK_RECD_DT.Text), New Integer,
                                                              CStr(0), "0", 0, "1979/05/26", ID, _CONN)
                        End If
                        ' A zero blid means the header was not saved, and the method returns
                        ' False. The challan line is written with quantity 1.0 and Amt as both
                        ' rate and amount. The receipt is linked through brkchlnid only after the
                        ' line saves.
                        If blid > 0 Then
                            If datasaver.SaveChallanTransactions(blid, "COMMISSION", New Integer, 1.0, Amt, Amt, CoID, menutype, Date.Parse(TXT_BROK_RECD_DT.Text), ProductManageMode.Selected, _CONN, AcName, ProductNames, Date.Parse(TXT_DATE.Text), AcCity, BASIC_COMM, ST_RATE, BASIC_COMM_ST, TOTAL_PURCHASE_AMT, COMM_RATE_PERC, Chln) = True Then
                                qry = "update recdtrn_ag set brkchlnid=" & blid & " where (trnasid=" & recdid & "); commit;"
                                PostCommission = _SERVICES.ExecuteQuery(qry, True, _CONN)
                            End If
                        End If
                    Else
                        ' With _COMMISSIONPOST off, the method reports success without writing
                        ' anything.
                        PostCommission = True
                    End If
                Else
                    ' When the commission amount is zero or less, the challan whose id is held in
                    ' TXT_BROK.Tag is deleted along with its ctrans lines. This way a commission
                    ' posted earlier does not remain after the amount is cleared.
                    If Val(TXT_BROK.Tag) > 0 Then
                        qry = "delete from billmaster where (TrnasID=" & Val(TXT_BROK.Tag) & "); commit; "
                        qry = qry & "delete from ctrans where (BILLTRANSID=" & Val(TXT_BROK.Tag) & "); commit;"
                        _SERVICES.ExecuteQuery(qry, True, _CONN)
                    End If
                    PostCommission = True
                End If
            Else
                PostCommission = True
            End If
        Catch ex As Exception
            ' The flag is set again explicitly, because an earlier branch may already have set it
            ' to True before the exception.
            PostCommission = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[PostCommission]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            datasaver = Nothing
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Looks up the bill held in flx_entry.Tag under menutype 10001. Returns True only when that
    ''' bill exists, its catid is 1, and commission-on-amount minus total excess minus commission
    ''' already paid comes to exactly zero.
    ''' </summary>
    Private Function IsCommissionPaidOnDDR() As Boolean
        IsCommissionPaidOnDDR = False

        Dim qry As String = ""
        Dim dt As New DataTable
        Dim TOTAL_EXCESSBILL_AMT As Double = 0
        Try
            qry = "select catid from billmaster where (trnasid=" & Val(flx_entry.Tag) & ") and (menutype=10001);"
            dt = _SERVICES.ExecuteQuery(qry, _CONN).Tables(0)

            If dt.Rows.Count > 0 Then
                ' Example: 500 - 100 - 400 = 0 passes this check, while a remainder of 50 or of
                ' -50 returns False, so PostCommission goes on to post a challan.
                If Math.Abs(GetCommissionOnAmount(True) - GetTotalExcessAmt(True) - GetCommissionPaidAmount()) > 0 Then
                    Return False
                End If
                If Val(dt.Rows(0)("CATID")) = 1 Then
                    IsCommissionPaidOnDDR = True
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsCommissionPaidOnDDR]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Adds the amt column over bill rows (typeid 0) whose trid is 0, starting at row 1. Example:
    ''' two such rows with 1000 and 2500 give 3500. If reading the grid throws, the partial sum
    ''' built so far is returned.
    ''' </summary>
    Private Function GetTotalPurchaseAmount() As Double
        GetTotalPurchaseAmount = 0
        Try
            With flx_entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                            GetTotalPurchaseAmount = GetTotalPurchaseAmount + Val(.GetDataDisplay(i, fcolent.amt))
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalPurchaseAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Does nothing while AdvanceToggle is on. Each bill row other than the bill in flx_entry.Tag
    ''' is marked upd '1' with RECD_DT set to the entry date, and its DD return entries are cleared
    ''' without asking. For the Tag bill, either the user decides or, during auto-update, the
    ''' default button alone decides.
    ''' </summary>
    Private Sub Setbillclearence()
        Dim qry As String = ""
        Dim Rondate As String

        ' Reset first so the value is '0' when the advance toggle is on or the Tag bill is not in
        ' the grid.
        LEDGER_TALLIED = "0"

        ' This runs outside the Try, so an unparseable TXT_DATE throws to the caller instead of
        ' showing the message box. The yyyy/MM/dd string is put directly into the update.
        Rondate = Date.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd")

        Try
            If AdvanceToggle.IsOn = False Then
                With flx_entry
                    For i As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, Me.fcolent.typeid)) = 0 Then
                            If Val(.GetDataDisplay(i, Me.fcolent.billid)) <> Val(flx_entry.Tag) Then
                                qry = "UPDATE billmaster SET Upd='1',RECD_DT='" & Rondate & "' WHERE TrnasID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                _SERVICES.ExecuteQuery(qry, True, _CONN)

                                qry = "UPDATE ddretmst_ag SET CLEAR ='1' WHERE BILID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                _SERVICES.ExecuteQuery(qry, True, _CONN)
                            Else
                                If _autoUpdateStarted = False Then
                                    ' GetBillClearanceCapability supplies the default button, so
                                    ' the answer offered by default is the same one auto-update
                                    ' mode would take.
                                    If DevExpress.XtraEditors.XtraMessageBox.Show("Do you want to clear the bill?", My.Application.Info.Title & " - Confirm Bill Clear", MessageBoxButtons.YesNo, MessageBoxIcon.Question, GetBillClearanceCapability) = Windows.Forms.DialogResult.Yes Then
                                        LEDGER_TALLIED = "1"
                                        qry = "UPDATE billmaster SET Upd='1' WHERE TrnasID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                        _SERVICES.ExecuteQuery(qry, True, _CONN)

                                        qry = "UPDATE ddretmst_ag SET CLEAR ='1' WHERE BILID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                        _SERVICES.ExecuteQuery(qry, True, _CONN)
                                    Else
                                        ' A No answer sets upd back to '0' and leaves ddretmst_ag
                                        ' as it is. RECD_DT is not written for the Tag bill in
                                        ' either branch.
                                        LEDGER_TALLIED = "0"
                                        qry = "UPDATE billmaster SET Upd='0' WHERE TrnasID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                        _SERVICES.ExecuteQuery(qry, True, _CONN)
                                    End If
                                Else
                                    ' During auto-update there is no prompt: a Button1 default
                                    ' means clear, and any other default leaves the bill
                                    ' uncleared.
                                    If GetBillClearanceCapability() = MessageBoxDefaultButton.Button1 Then
                                        LEDGER_TALLIED = "1"
                                        qry = "UPDATE billmaster SET Upd='1' WHERE TrnasID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                        _SERVICES.ExecuteQuery(qry, True, _CONN)

                                        qry = "UPDATE ddretmst_ag SET CLEAR ='1' WHERE BILID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                        _SERVICES.ExecuteQuery(qry, True, _CONN)
                                    Else
                                        LEDGER_TALLIED = "0"
                                        qry = "UPDATE billmaster SET Upd='0' WHERE TrnasID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                        _SERVICES.ExecuteQuery(qry, True, _CONN)
                                    End If
                                End If

                                ' After the bill decision, any DD return entry of the Tag bill
                                ' that is still uncleared gets its own separate decision. If the
                                ' bill was just cleared, its entries already have CLEAR='1', so
                                ' EntryExist finds none and no second prompt appears.
                                If _autoUpdateStarted = False Then
                                    If _SERVICES.EntryExist("ddretmst_ag", "BILID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & " and CLEAR='0'", _CONN) Then
                                        If DevExpress.XtraEditors.XtraMessageBox.Show("Do you want to clear the DD Return Entry of this bill?", My.Application.Info.Title & " - Confirm DDR Clear", MessageBoxButtons.YesNo, MessageBoxIcon.Question, GetDDRClearanceCapability) = Windows.Forms.DialogResult.Yes Then
                                            qry = "UPDATE ddretmst_ag SET CLEAR ='1' WHERE BILID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                            _SERVICES.ExecuteQuery(qry, True, _CONN)
                                        End If
                                    End If
                                Else
                                    ' In auto-update mode a Button1 result from
                                    ' GetDDRClearanceCapability clears the entries; any other
                                    ' result leaves them open.
                                    If _SERVICES.EntryExist("ddretmst_ag", "BILID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & " and CLEAR='0'", _CONN) Then
                                        If GetDDRClearanceCapability() = MessageBoxDefaultButton.Button1 Then
                                            qry = "UPDATE ddretmst_ag SET CLEAR ='1' WHERE BILID=" & Val(.GetDataDisplay(i, Me.fcolent.billid)) & "; commit;"
                                            _SERVICES.ExecuteQuery(qry, True, _CONN)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Setbillclearence]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
