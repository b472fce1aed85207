' Saves one purchase entry from two grids, a main row in flx and its detail row in flxDetails,
' linked through their H_RowNo columns. It also handles keys and hints for the Save, Close and
' Search buttons and the entry-date box. The save click validates the row, asks for confirmation
' and removes any earlier save of the same bill. It then writes the bill master, the bill
' transaction and the account transaction in that order, each only after the one before succeeds.
' All writes go through stored procedures on the shared conn connection. Each save step catches
' its own errors, reports them through Exceptions and returns 0 or False.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Partial Public Class PurchaseShort
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the full save for the selected detail row and its matching main row. Nothing is written
    ''' unless both rows are found, ValidateRow accepts the main row, the entry date is valid and
    ''' the user confirms.
    ''' </summary>
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Dim billrow As Integer = 0
        Dim detailRow As Integer = flxDetails.Row
        Dim TranSid As Integer = 0

        ' A detail row number of 0 or less is rejected before any lookup.
        If detailRow <= 0 Then MessageBox.Show("Invalid data row.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub


        'Find out main data entries row id for flx grid
        billrow = flx.FindRow(CStr(flxDetails.Item(detailRow, grdDetals.H_RowNo)), 1, grd.H_RowNo, False, True, True)

        ' A FindRow result of 0 or less means no main row carries the detail row's H_RowNo value,
        ' so nothing is saved.
        If billrow <= 0 Then MessageBox.Show("Could not found the main data entries.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub

        ' When ValidateRow returns False the handler ends silently.
        If ValidateRow(True, billrow) = True Then
            ' An invalid entry date is reset to today and focus goes back to it. The save stops so
            ' the user sees the new date first. This text later becomes pCreatedOn.
            If validdate(msktxt_EDate.Text) = False Then
                msktxt_EDate.Text = Format(Now.Date, "dd/MM/yyyy")
                msktxt_EDate.Focus()
                Exit Sub
            End If
            ' Answering No puts the cursor back on the bill row's Purchase_AC cell instead of
            ' saving.
            If MessageBox.Show("Do you want to save the entries of Data Row Serial No." & flx.Item(billrow, grd.SrNo) & "?", My.Application.Info.Title & " - Confirm Save", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' A non-zero H_BillID means this row was saved before. For example, an H_BillID of
                ' 57 calls RemoveData(57), and then SaveInBillMaster re-inserts the master with
                ' TrnasID 57, so the bill keeps its id.
                TranSid = Val(flx.Item(billrow, grd.H_BillID))
                If TranSid > 0 Then
                    RemoveData(TranSid)
                End If

                ' Returns 0 on any failure. That skips the remaining steps and shows the empty-key
                ' message.
                TranSid = SaveInBillMaster(billrow, detailRow, TranSid)

                If TranSid > 0 Then
                    ' Runs only when Val of the form's Tag is 0, which includes an empty or
                    ' non-numeric Tag.
                    If Val(Me.Tag) = 0 Then
                        SaveVhEdimodeReservations()
                    End If
                End If

                If TranSid > 0 Then
                    ' The id is stored in the grid before the detail writes, so the row keeps it
                    ' even if a later step fails.
                    flx.Item(billrow, grd.H_BillID) = TranSid
                    ' A failed step has already reported itself through Exceptions, so no extra
                    ' message is shown here.
                    If SaveInBtrans(TranSid, billrow, detailRow) = True Then

                        If SaveGARRETRATrans(TranSid, billrow, detailRow) = True Then
                            MessageBox.Show("Entry has been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            InsertNewRowAtLast(True, False)
                            flx.Select()
                            flx.Col = grd.Purchase_AC
                        End If
                    End If
                Else
                    MessageBox.Show("Could not save the entries. Bill Master Key is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                flx.Select()
                flx.Row = billrow
                flx.Col = grd.Purchase_AC
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds an integer from only the digit characters of a bill number. The result starts as "0",
    ''' so a bill number with no digits returns 0, and leading zeros do no harm. For example,
    ''' "PB-0042/A" gives "00042", which returns 42. A Nothing value fails on Trim inside the Try,
    ''' is reported, and also returns 0. Integer.Parse runs after the Try, so too many digits for an
    ''' Integer throw to the caller.
    ''' </summary>
    Private Function GetNumeralBillNo(billno As String) As Integer
        Dim no As String = "0"
        Dim singlecar As Object = Nothing
        Try
            Dim len As Integer = billno.Trim.Length
            For i As Integer = 1 To len
                ' Mid is 1-based, which is why i runs from 1 to the trimmed length.
                singlecar = Mid(billno.Trim, i, 1)
                If IsNumeric(singlecar) = True Then
                    no &= CStr(singlecar)
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            singlecar = Nothing
        End Try

        Return Integer.Parse(no)
    End Function


    ''' <summary>
    ''' Inserts the bill master through Insert_Bill_Master and returns the TrnasID it used, or 0 if
    ''' anything throws. A billid of 0 takes a fresh id from Services.GetMaxNo on billmaster's
    ''' TrnasID column; any other value is reused as given. Columns this short entry has no data for
    ''' are sent as 0, empty text or today's date.
    ''' </summary>
    Private Function SaveInBillMaster(iflxRow As Integer, iflxdetailRow As Integer, ByVal billid As Integer) As Integer
        Dim masterid As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Master...")
            Using cmd As New MySqlCommand("Insert_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                If billid = 0 Then
                    masterid = Services.GetMaxNo("billmaster", "TrnasID", "", conn)
                Else
                    masterid = billid
                End If

                cmd.Parameters.AddWithValue("pTrnasID", masterid)
                cmd.Parameters.AddWithValue("pVoucherNo", flx.Item(iflxRow, grd.VNo))
                cmd.Parameters.AddWithValue("pCoID", _CompanyID)
                cmd.Parameters.AddWithValue("pMenuType", _mnyType)
                cmd.Parameters.AddWithValue("pAcTrnasID", flx.Item(iflxRow, grd.H_AcCodeCust))
                cmd.Parameters.AddWithValue("pGCODE", flx.Item(iflxRow, grd.H_GrCust))
                cmd.Parameters.AddWithValue("pmnuAcTransID", flx.Item(iflxRow, grd.H_AcCodeSup))
                ' Mid keeps at most the first 10 characters before trimming and uppercasing, while
                ' pChalln on the next line keeps the whole bill number.
                cmd.Parameters.AddWithValue("pBill", Mid(flx.Item(iflxRow, grd.BillNo).ToString, 1, 10).Trim.ToUpper)
                cmd.Parameters.AddWithValue("pChalln", (flx.Item(iflxRow, grd.BillNo).ToString.Trim.ToUpper)) 'Bill No is stored as Challan also
                ' sDate is parsed with Date.Parse under the current culture and sent as yyyy/MM/dd
                ' text. An unparseable date throws, which makes the method return 0.
                cmd.Parameters.AddWithValue("pBillDate", Format(Date.Parse(CStr(flx.Item(iflxRow, grd.sDate))), "yyyy/MM/dd"))
                ' An empty (DBNull) broker cell sends code 0 instead of calling GetBrokerCode; the
                ' transporter cell below follows the same rule.
                If IsDBNull(flxDetails.Item(iflxdetailRow, grdDetals.Broker)) Then
                    cmd.Parameters.AddWithValue("pBrokerCode", 0)
                Else
                    cmd.Parameters.AddWithValue("pBrokerCode", GetBrokerCode(flxDetails.Item(iflxdetailRow, grdDetals.Broker)))
                End If

                If IsDBNull(flxDetails.Item(iflxdetailRow, grdDetals.Transportr)) Then
                    cmd.Parameters.AddWithValue("pTranportrCode", 0)
                Else
                    cmd.Parameters.AddWithValue("pTranportrCode", GetTransporterCode(flxDetails.Item(iflxdetailRow, grdDetals.Transportr)))
                End If
                cmd.Parameters.AddWithValue("pHasteCode", 0)
                ' The LR number is cut to 10 characters and the number of cases to the first 3
                ' characters of its text.
                cmd.Parameters.AddWithValue("pLRNumber", Mid(flxDetails.Item(iflxdetailRow, grdDetals.LRNo), 1, 10))
                cmd.Parameters.AddWithValue("pLRDate", Format(Date.Parse(CStr(flxDetails.Item(iflxdetailRow, grdDetals.LRDate))), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pCaseNo", "")
                cmd.Parameters.AddWithValue("pNoOfCases", Mid(flxDetails.Item(iflxdetailRow, grdDetals.NoofCases).ToString, 1, 3))
                cmd.Parameters.AddWithValue("pWeight", "")
                cmd.Parameters.AddWithValue("pFreight", "")
                cmd.Parameters.AddWithValue("pDhara", flxDetails.Item(iflxdetailRow, grdDetals.Dhara))
                cmd.Parameters.AddWithValue("pPayDays", flxDetails.Item(iflxdetailRow, grdDetals.PayDays))
                ' The grid's Amount goes to net, actual net and gross amount alike. Val turns
                ' non-numeric text into 0.
                cmd.Parameters.AddWithValue("pNetAmount", Val(flx.Item(iflxRow, grd.Amount)))
                cmd.Parameters.AddWithValue("pActualNetAmount", Val(flx.Item(iflxRow, grd.Amount)))
                cmd.Parameters.AddWithValue("pOrderNo", 0)
                cmd.Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pRecPayAmount", 0)
                cmd.Parameters.AddWithValue("pUserID", _UserID)
                cmd.Parameters.AddWithValue("pUpdatedUser", _UserID)
                ' Creation date comes from the entry-date box; update date is always today.
                cmd.Parameters.AddWithValue("pCreatedOn", Format(Date.Parse(msktxt_EDate.Text), "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pSlipVoucher", 0)
                cmd.Parameters.AddWithValue("pUpd", "0")
                cmd.Parameters.AddWithValue("pEPTID", 0)
                cmd.Parameters.AddWithValue("pGAmt", Val(flx.Item(iflxRow, grd.Amount)))
                cmd.Parameters.AddWithValue("pDelivery", 0)
                cmd.Parameters.AddWithValue("pDestination", Mid(flxDetails.Item(iflxdetailRow, grdDetals.Destination), 1, 50).Trim.ToUpper)
                ' Due date is the bill date plus PayDays days. For example, PayDays 30 gives a
                ' date 30 days after sDate, and a non-numeric PayDays gives 0, so the due date
                ' equals the bill date.
                cmd.Parameters.AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flxDetails.Item(iflxdetailRow, grdDetals.PayDays)), Date.Parse(CStr(flx.Item(iflxRow, grd.sDate))).Date), "yyyy/MM/dd"))
                ' The numeric bill number is derived from the digits of the full BillNo text, not
                ' the 10-character pBill value.
                cmd.Parameters.AddWithValue("pbillno", GetNumeralBillNo(flx.Item(iflxRow, grd.BillNo)))
                cmd.Parameters.AddWithValue("pchecker", "")
                cmd.Parameters.AddWithValue("pchdt", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pcheckdt", Format(Now.Date, "yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pgodown", "")
                cmd.Parameters.AddWithValue("plotno", "")
                cmd.Parameters.AddWithValue("pterms", "")
                cmd.Parameters.AddWithValue("pRemarks", Mid(flxDetails.Item(iflxdetailRow, grdDetals.Remarks), 1, 30).Trim.ToUpper)
                ' The bill-wide totals and tax fields that Insert_Bill_Master also takes: a short entry
                ' has one quantity and no pieces, exchange or tax type.
                cmd.Parameters.AddWithValue("ptot_pcs", 0)
                cmd.Parameters.AddWithValue("ptot_qty", Val(flx.Item(iflxRow, grd.Quantity)))
                cmd.Parameters.AddWithValue("pEXCNG_AMT", 0)
                cmd.Parameters.AddWithValue("pEXCNG_RATE", 0)
                cmd.Parameters.AddWithValue("pTAX_TYPE", "")
                cmd.Parameters.AddWithValue("pINV_TYPE", "")
                cmd.Parameters.AddWithValue("pact_recamt", 0)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Any failure yields 0, which the caller treats as "no master saved".
            masterid = 0
            Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return masterid
    End Function

    ''' <summary>
    ''' Inserts one btrans row tied to the master through pBillTransID. Its own TrnasID comes from
    ''' Services.GetMaxNo on btrans. Returns True only when ExecuteNonQuery completes without an
    ''' exception.
    ''' </summary>
    Private Function SaveInBtrans(inewbillid As Integer, iflxRow As Integer, iflxdetailRow As Integer) As Boolean

        Dim iSuccess As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Bill Transactions...")
            Using cmd As New MySqlCommand("Instert_btrans_agency", conn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("btrans", "TrnasID", "", conn))
                cmd.Parameters.AddWithValue("pBillTransID", inewbillid)

                If IsDBNull(flxDetails.Item(iflxdetailRow, grdDetals.Broker)) Then
                    cmd.Parameters.AddWithValue("pBcd", 0)
                Else
                    ' The broker rule is the same as in SaveInBillMaster: DBNull sends 0.
                    cmd.Parameters.AddWithValue("pBcd", GetBrokerCode(flxDetails.Item(iflxdetailRow, grdDetals.Broker)))
                End If
                cmd.Parameters.AddWithValue("pQty", Val(flx.Item(iflxRow, grd.Quantity)))
                ' Quantity fills both pQty and pPQty, since a short entry has one quantity.
                cmd.Parameters.AddWithValue("pPQty", Val(flx.Item(iflxRow, grd.Quantity)))
                cmd.Parameters.AddWithValue("pAmount", Val(flx.Item(iflxRow, grd.Amount)))

                cmd.Parameters.AddWithValue("pRemark", Mid(flxDetails.Item(iflxdetailRow, grdDetals.Remarks), 1, 30).Trim.ToUpper)
                cmd.Parameters.AddWithValue("pCompanyID", _CompanyID)
                cmd.Parameters.AddWithValue("pbillDt", Format(Date.Parse(CStr(flx.Item(iflxRow, grd.sDate))), "yyyy/MM/dd"))
                cmd.ExecuteNonQuery()
                iSuccess = True
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SaveInBtrans")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return iSuccess
    End Function

    ''' <summary>
    ''' Passes the bill's accounting data as positional arguments to
    ''' Services.SaveGARRETRATransaction and returns its result. Any exception leaves the result
    ''' False. This includes CInt failing on a non-numeric VNo, account code or PayDays cell.
    ''' </summary>
    Private Function SaveGARRETRATrans(inewbillid As Integer, iflxRow As Integer, iflxdetailRow As Integer) As Boolean

        Dim iSuccess As Boolean = False
        Dim brokerCode As Integer = 0
        Try
            ShowProcess(True, "Saving Account Transactions...")

            ' Broker code stays 0 when the broker cell is DBNull.
            If Not IsDBNull(flxDetails.Item(iflxdetailRow, grdDetals.Broker)) Then
                brokerCode = GetBrokerCode(flxDetails.Item(iflxdetailRow, grdDetals.Broker))
            End If

            ' Each date argument is formatted as yyyy/MM/dd text and read back with CDate, which
            ' drops any time part. The argument order must match the Services signature exactly.
            iSuccess = Services.SaveGARRETRATransaction(CInt(flx.Item(iflxRow, grd.VNo)),
                                                     inewbillid,
                                                     Mid(flx.Item(iflxRow, grd.BillNo).ToString, 1, 10).Trim.ToUpper,
                                                     CInt(flx.Item(iflxRow, grd.H_AcCodeCust)),
                                                     CInt(flx.Item(iflxRow, grd.H_AcCodeSup)),
                                                     _CompanyID,
                                                     _mnyType,
                                                     CDate(Format(Date.Parse(CStr(flx.Item(iflxRow, grd.sDate))), "yyyy/MM/dd")),
                                                     Val(flx.Item(iflxRow, grd.Amount)),
                                                     CInt(flxDetails.Item(iflxdetailRow, grdDetals.PayDays)),
                                                     "",
                                                     CDate(Format(Date.Parse("26/05/1979"), "yyyy/MM/dd")),
                                                     0,
                                                     Val(flx.Item(iflxRow, grd.Quantity)),
                                                     0,
                                                     Mid(flxDetails.Item(iflxdetailRow, grdDetals.Remarks), 1, 30).Trim.ToUpper,
                                                     "0",
                                                     _UserID,
                                                     "",
                                                     CDate(Format(Date.Parse("26/05/1979"), "yyyy/MM/dd")),
                                                     "1",
                                                     0,
                                                     0,
                                                     0,
                                                     brokerCode,
                                                     0,
                                                     _AcYear,
                                                     True,
                                                     conn,
                                                     0,
                                                     False,
                                                     0,
                                                     False,
                                                     0,
                                                     "",
                                                     "BILL",
                                                     "",
                                                     "",
                                                     "0",
                                                     Date.MinValue,
                                                     False,
                                                     0)

        Catch ex As Exception
            ' Errors here are logged under the label SaveGARRETRAAgencyTrans, which is the name to
            ' search for.
            Exceptions(ex.Message, "SaveGARRETRAAgencyTrans")
        Finally
            ShowProcess(False, "")
        End Try

        Return iSuccess
    End Function

    ''' <summary>
    ''' Updates an account master record through Update_acmaster_ag_co. The item code is cut to 6
    ''' characters and the remark to 100.
    ''' </summary>
    Private Sub UpdateAcMastr_AgCompany(mysqlconn As MySqlConnection, actransid As Integer, acCoid As Integer, acItem As String, acTerms As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Updating Account Master...")
            Using cmd As New MySqlCommand("Update_acmaster_ag_co", conn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", actransid)
                cmd.Parameters.AddWithValue("pcoid_agncy", acCoid)
                cmd.Parameters.AddWithValue("pitem", Mid(acItem, 1, 6))
                cmd.Parameters.AddWithValue("premark", Mid(acTerms, 1, 100))
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateAcMastr_AgCompany")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shared Enter handler for all three buttons; it picks the hint text from the sender's Name.
    ''' sender.name is late-bound, which Visual Basic allows only with Option Strict off.
    ''' </summary>
    Private Sub btn_Save_Enter(sender As Object, e As EventArgs) Handles btn_Close.Enter, btn_Save.Enter, btn_Search.Enter
        ChangeBtnColorOnEnter(CType(sender, Button))

        If sender.name = "btn_Search" Then
            lbl_KeyNavs.Text = "» Press Enter Key to do Search and loading confirmation"
        End If

        If sender.name = "btn_Save" Then
            lbl_KeyNavs.Text = "» Press Enter Key to do Save or Escape Key to locate Main Entry"
        End If

        If sender.name = "btn_Close" Then
            lbl_KeyNavs.Text = "» Quits from here"
        End If
    End Sub

    ''' <summary>
    ''' Escape (character code 27) on the Save button returns focus to the main grid, as its hint
    ''' text says.
    ''' </summary>
    Private Sub btn_Save_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn_Save.KeyPress
        If Asc(e.KeyChar) = 27 Then
            flx.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Restores the normal button colour for all three buttons.
    ''' </summary>
    Private Sub btn_Save_Leave(sender As Object, e As EventArgs) Handles btn_Close.Leave, btn_Save.Leave, btn_Search.Leave
        ChangeBtnColorOnLeave(CType(sender, Button))
    End Sub


    ''' <summary>
    ''' Selecting all text means the first keystroke replaces the whole date.
    ''' </summary>
    Private Sub msktxt_EDate_GotFocus(sender As Object, e As EventArgs) Handles msktxt_EDate.GotFocus
        msktxt_EDate.SelectAll()
        lbl_KeyNavs.Text = "» Enter a date and/or press Enter Key to do Search"
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the next control by sending a Tab key. Escape (27) jumps to the Close
    ''' button.
    ''' </summary>
    Private Sub msktxt_EDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles msktxt_EDate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        ElseIf Asc(e.KeyChar) = 27 Then
            btn_Close.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same reset as the save check: invalid text becomes today's date in dd/MM/yyyy.
    ''' e.Cancel is left unset, so only the Focus call pulls the cursor back.
    ''' </summary>
    Private Sub msktxt_EDate_Validating(sender As Object, e As CancelEventArgs) Handles msktxt_EDate.Validating
        If validdate(msktxt_EDate.Text) = False Then
            msktxt_EDate.Text = Format(Now.Date, "dd/MM/yyyy")
            msktxt_EDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the status message and disables the timer, so each enable clears the message only
    ''' once.
    ''' </summary>
    Private Sub tmr_msg_Tick(sender As Object, e As EventArgs) Handles tmr_msg.Tick
        lbl_Msg.Text = "" : tmr_msg.Enabled = False
    End Sub

End Class
