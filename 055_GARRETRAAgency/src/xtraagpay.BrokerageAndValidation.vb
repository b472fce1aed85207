' Handles the totals, brokerage, clearing and validation steps of the agency payment-entry form.
' SetEntryTotals sums the entry grid into the totals grid and then calls CalculateBrokerage.
' CalculateBrokerage reads the GST rate, payment and GST totals, and the commission already
' recorded through GetCommissionPaidAmount, and fills the brokerage fields. TXT_DATE.Tag is shared
' state, compared with the TrnasID column: zero means a new entry and changes the SQL filter, the
' voucher-duplicate handling and the clearing path. ValidateEntry runs its field checks in a fixed
' order before IsAnyEntriesExisted and GetPrimaryBillID, and ClearValues resets the form for the
' next voucher.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Printing
Imports GARRETRA.Agency.Lister
Imports System.Data
Imports GARRETRA.Printer
Imports ExpressionEvaluator
Imports DevExpress.XtraEditors

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Set back to an empty string by ClearValues whenever the form is reset.
    ''' </summary>
    Private _PERSON As String

    ''' <summary>
    ''' Rows from 1 up are summed, because row 0 is the grid's fixed row; rows whose type cell is
    ''' blank are skipped. For example, rows with amounts 100 and 250 plus a blank-type row of 40
    ''' give an amount total of 350.00.
    ''' </summary>
    Private Sub SetEntryTotals()
        Try
            Dim _ONAMT As Double
            Dim _AMT As Double
            Dim _GAMT As Double
            Dim _GST As Double

            With flx_entry
                ' With only the fixed row present, nothing is written and brokerage is not
                ' recalculated, so the totals keep their earlier values.
                If .Rows.Count > 1 Then
                    For _ROW As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(_ROW, fcolent.type).Trim.Length > 0 Then
                            ' Val returns 0 for empty or non-numeric text, so such cells add
                            ' nothing to the sums.
                            _ONAMT = _ONAMT + Val(.GetDataDisplay(_ROW, fcolent.onamt))
                            _AMT = _AMT + Val(.GetDataDisplay(_ROW, fcolent.amt))
                            _GAMT = _GAMT + Val(.GetDataDisplay(_ROW, fcolent.gamt))
                            _GST = _GST + Val(.GetDataDisplay(_ROW, fcolent.gst))
                        End If
                    Next
                    flxe_tot.Item(0, fcolent.onamt) = _ONAMT.ToString("0.00")
                    flxe_tot.Item(0, fcolent.amt) = _AMT.ToString("0.00")
                    ' The balance total is not a sum: it copies the balance of the last grid row.
                    flxe_tot.Item(0, fcolent.bal) = Val(flx_entry.GetDataDisplay(.Rows.Count - 1, fcolent.bal)).ToString("0.00")
                    flxe_tot.Item(0, fcolent.gamt) = _GAMT.ToString("0.00")
                    flxe_tot.Item(0, fcolent.gst) = _GST.ToString("0.00")
                    ' Brokerage is recalculated last because it reads payment and GST totals that
                    ' depend on the grid contents.
                    CalculateBrokerage()
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetEntryTotals]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills TXT_PAYMENT and TXT_GST on every call. The brokerage base, amount, balance and
    ''' full-paid flag are filled only when _COMMISSIONPOST is set and commission has not already
    ''' been paid on the DDR. Errors are shown in a message box and the method returns.
    ''' </summary>
    Private Sub CalculateBrokerage()
        Dim _COMMISSION As Double = 0
        Dim _GSTPERCENTAGE As Double = 0
        Dim _PARTY As Integer = 0
        Try
            ' Without a _READER the GST rate falls back to 5 percent; otherwise it comes from the
            ' GST_PERCENTAGE config tag.
            If IsNothing(_READER) Then
                _GSTPERCENTAGE = 5
            Else
                _GSTPERCENTAGE = _READER.GetTagValue(ConfigTags.GST_PERCENTAGE, _CONN)
            End If

            ' The party whose service-tax setting decides the base is the supplier, unless
            ' CHK_COMM_CUST is ticked, in which case it is the customer.
            If CHK_COMM_CUST.Checked = False Then
                _PARTY = Val(TXT_SUPPLIER.Tag)
            Else
                _PARTY = Val(TXT_CUSTOMER.Tag)
            End If

            TXT_PAYMENT.EditValue = GetTotalPayment(True)

            TXT_GST.EditValue = GetTotalGST()

            If _COMMISSIONPOST Then
                If IsCommissionPaidOnDDR() = True Then
                    Exit Sub
                End If
                ' The base is the commission on the amount, less the excess amount and less the
                ' commission already recorded for the selected bills.
                _COMMISSION = GetCommissionOnAmount(True) - GetTotalExcessAmt(True) - GetCommissionPaidAmount()

                ' For a party included in service tax, the base is treated as GST-inclusive and
                ' the GST part is removed, then rounded to a whole number. For example, 1050 at 5
                ' percent gives 1050 / 105 * 100 = 1000. The red field signals this case.
                If _COMNFUNC.IsIncludePartyInServiceTax(_PARTY, _CONN) = True Then
                    TXT_BROK_ON_AMT.BackColor = Color.Red
                    TXT_BROK_ON_AMT.ForeColor = Color.White
                    _COMMISSION = Math.Round((_COMMISSION / (_GSTPERCENTAGE + 100)) * 100, 0)
                    TXT_BROK_ON_AMT.Text = _COMMISSION.ToString("0.00")
                Else
                    TXT_BROK_ON_AMT.BackColor = Color.White
                    TXT_BROK_ON_AMT.ForeColor = Color.Black
                    ' In this branch the base is written only when the GST percentage field is
                    ' positive; otherwise whatever TXT_BROK_ON_AMT already holds is used below.
                    If Val(TXT_GST_PERC.Text) > 0 Then
                        TXT_BROK_ON_AMT.Text = _COMMISSION.ToString("0.00")
                    End If
                End If

                ' A zero or negative brokerage percentage or base zeroes the brokerage and balance
                ' and leaves the full-paid box and label as they were.
                If Val(TXT_BROK_PERC.Text) <= 0 Then
                    TXT_BROK.Text = "0.00"
                    TXT_BROK_BAL.Text = "0.00"
                    Exit Sub
                End If
                If Val(TXT_BROK_ON_AMT.Text) <= 0 Then
                    TXT_BROK.Text = "0.00"
                    TXT_BROK_BAL.Text = "0.00"
                    Exit Sub
                End If
                If Val(TXT_BROK_RECD_AMT.Text) = 0 Then TXT_BROK_RECD_AMT.Text = "0.00"


                ' Math.Round with no digits rounds to a whole amount, with midpoint values going
                ' to the even number. For example, a base of 1010 at 2.5 percent gives 25.25,
                ' which becomes 25.00.
                TXT_BROK.Text = Math.Round(Val(TXT_BROK_ON_AMT.Text) * Val(TXT_BROK_PERC.Text) / 100).ToString("0.00")

                ' The balance is brokerage minus received minus the deduction plus discount, with
                ' that sum rounded to two decimals by the format-and-parse step. For example, 25 -
                ' 10 - (5 + 0) = 10.
                TXT_BROK_BAL.Text = Val(TXT_BROK.Text) - Val(TXT_BROK_RECD_AMT.Text) - CDbl((Val(TXT_BROK_DEDUCT.Text) + Val(TXT_BROK_DISC.Text)).ToString("0.00"))
                ' In both branches the full-paid box ends up ticked exactly when the computed
                ' balance is zero.
                If Val(TXT_DATE.Tag) = 0 Then
                    If Val(TXT_BROK_BAL.Text) = 0 Then
                        CHK_BROK_FULLPAID.Checked = True
                    Else
                        CHK_BROK_FULLPAID.Checked = False
                    End If
                Else
                    If Val(TXT_BROK_BAL.Text) = 0 Then
                        CHK_BROK_FULLPAID.Checked = True
                    Else
                        CHK_BROK_FULLPAID.Checked = False
                    End If
                End If

                If IsCommissionPaidOnDDR() = True Then
                    lbl_COMM_PERC.Text = "OK"
                Else
                    lbl_COMM_PERC.Text = Val(TXT_BROK.Text).ToString("0.00")
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[CalculateBrokerage]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns the total COM_PAID_AMT from ddretmst_ag for the bills returned by
    ''' GetSelectedBillIDs. It returns 0 without querying when no bill is selected, and 0 after
    ''' showing a message if the query fails.
    ''' </summary>
    Private Function GetCommissionPaidAmount() As Double
        Dim _RET_VAL As Double = 0
        Dim _QRY As String = ""
        Dim _DTMST As New DataTable
        Dim _BILID As String = GetSelectedBillIDs()
        Try
            If _BILID.Trim.Length > 0 Then
                ' An existing transaction (non-zero TXT_DATE.Tag) counts cleared rows (clear='1');
                ' a new one counts uncleared rows (clear='0').
                If Val(TXT_DATE.Tag) <> 0 Then
                    ' The bill-id string is placed verbatim inside IN (...), so it has to be valid
                    ' SQL list text.
                    _QRY = "select ifnull(sum(COM_PAID_AMT),0) as amt from ddretmst_ag where (BILID in (" & _BILID & ")) and (clear='1') group by BILID;"
                Else
                    _QRY = "select ifnull(sum(COM_PAID_AMT),0) as amt from ddretmst_ag where (BILID in (" & _BILID & ")) and (clear='0') group by BILID;"
                End If
                _DTMST = _SERVICES.ExecuteQuery(_QRY, _CONN).Tables(0)
                ' The query yields one row per BILID because of the GROUP BY, so the per-bill sums
                ' are added together here.
                For Each _R As DataRow In _DTMST.Rows
                    _RET_VAL = _RET_VAL + Val(_R!amt)
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetCommissionPaidAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _DTMST.Dispose()
        End Try
        Return _RET_VAL
    End Function

    ''' <summary>
    ''' Picks the default button for a bill-clearing prompt. Button1 is chosen only when
    ''' GetTotalRGB(False) is zero and some row with a positive amount has a zero balance; in every
    ''' other case, including errors, Button2 is chosen.
    ''' </summary>
    Private Function GetBillClearanceCapability() As MessageBoxDefaultButton
        Dim _RET_VAL As MessageBoxDefaultButton = MessageBoxDefaultButton.Button2
        Try
            If GetTotalRGB(False) = 0 Then
                With Me.flx_entry
                    ' The scan runs from the last row upward and stops at the first qualifying
                    ' row.
                    For _ROW As Integer = .Rows.Count - 1 To 1 Step -1
                        If Val(.GetDataDisplay(_ROW, fcolent.amt)) > 0 Then
                            If Val(.GetDataDisplay(_ROW, fcolent.bal)) = 0 Then
                                _RET_VAL = MessageBoxDefaultButton.Button1
                                Exit For
                            End If
                        End If
                    Next
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetBillClearanceCapability]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _RET_VAL
    End Function

    ''' <summary>
    ''' Returns Button1 when any grid row has a zero or blank trid and a typeid of -1; otherwise,
    ''' including on error, it returns Button2.
    ''' </summary>
    Private Function GetDDRClearanceCapability() As MessageBoxDefaultButton
        Dim _RET_VAL As MessageBoxDefaultButton = MessageBoxDefaultButton.Button2
        Try
            With Me.flx_entry
                For _ROW As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(_ROW, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(_ROW, fcolent.typeid)) = -1 Then
                            _RET_VAL = MessageBoxDefaultButton.Button1
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetDDRClearanceCapability]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _RET_VAL
    End Function

    ''' <summary>
    ''' Resets the grids to their fixed row plus one empty row, zeroes the tags (so TXT_DATE.Tag
    ''' marks a new entry again), and zeroes the brokerage and payment fields. With IncreaseVhno
    ''' False it takes the next voucher number, generates a slip and leaves edit mode. With
    ''' IncreaseVhno True it moves to the next existing voucher instead.
    ''' </summary>
    Private Sub ClearValues(ByVal IncreaseVhno As Boolean)
        Try
            Me.btn_preview.Enabled = False
            Me.flx_entry.Rows.Count = 1
            Me.flx_bills.Rows.Count = 1
            InsertRowAtLast(False)
            AdvanceToggle.IsOn = False
            Me.TXT_DATE.Tag = 0
            Me.txt_slip.Tag = 0
            Me.flx_entry.Tag = 0
            Me.gpbx_main.Tag = "" 'DAYS ON ADVANCED RECEIPT

            Me.CcoItem.Tag = 0 ' CHEQUE CARRIED OVER
            Me.TXT_REMARKS_MEMO.Text = " "

            Me.TXT_BROK_ON_AMT.Text = "0.00"
            Me.TXT_BROK.Text = "0.00"
            Me.TXT_BROK_DEDUCT.Text = "0.00"
            Me.TXT_BROK_BAL.Text = "0.00"
            Me.TXT_BROK_DISC.Text = "0.00"
            Me.TXT_BROK_RECD_AMT.Text = "0.00"
            Me.TXT_GST.EditValue = 0.00
            Me.TXT_PAYMENT.EditValue = 0.00
            Me.CHK_COMM_CUST.Checked = False

            _PERSON = ""
            _OLD_PRIMERY_BILL = 0
            _NEW_PRIMERY_BILL = 0

            ' Only the content of row 0 is cleared, across every column of flx_binf_tot.
            Me.flx_binf_tot.Clear(C1.Win.C1FlexGrid.ClearFlags.Content, 0, 0, 0, Me.flx_binf_tot.Cols.Count - 1)
            ' When DD adjustment is enabled and a DD balance remains, the DD fields and slip are
            ' kept and focus goes to the first entry row so the rest can be allocated. Otherwise
            ' the DD fields are cleared and entry restarts at the customer.
            If Val(_CNFGREADER.GetTagValue(ConfigTags.DD_ADJUSTMENT_IN_GARRETRA_AGENCY, _CONN)) = 1 Then
                If Val(TXT_DD_BAL.Text) <> 0 Then
                    Me.flx_entry.Row = 1
                    Me.flx_entry.Col = Me.fcolent.type
                    Me.flx_entry.Focus()
                Else
                    Me.TXT_DD_AMT.Text = "0.00"
                    Me.TXT_DD_BAL.Text = "0.00"
                    Me.TXT_DD_ADJ_AMT.Text = "0.00"
                    Me.txt_slip.Text = ""
                    _slipNo = 0
                    Me.TXT_DD_NO.Text = ""
                    Me.TXT_CUSTOMER.Focus()
                End If
            Else
                Me.TXT_DD_AMT.Text = "0.00"
                Me.TXT_DD_BAL.Text = "0.00"
                Me.TXT_DD_ADJ_AMT.Text = "0.00"
                Me.txt_slip.Text = ""
                _slipNo = 0
                Me.TXT_DD_NO.Text = ""
                Me.TXT_CUSTOMER.Focus()
            End If

            If Not IncreaseVhno Then
                Me.VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "VoucherNo", "VoucherNo>0 and mnuType=" & MENU_TYPE & " AND CompanyID=" & COMPANY_ID, Nothing)
                GenerateSlip()
                _EDITMODE = False
            Else
                GetNextExistedVoucher(True)
                Me.VoucherNumberEdit.Select()
                Me.VoucherNumberEdit.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ClearValues]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the garretra_agency rows for this menu type, slip, transaction (TXT_DATE.Tag) and
    ''' company (CcoItem.Tag). It returns ExecuteQuery's result, or False after showing a message on
    ''' error.
    ''' </summary>
    Private Function RemoveGARRETRAEntries() As Boolean
        Dim _RET_VAL As Boolean = True
        ' Matching either the slip tag or its absolute value means a tag of -12 removes rows
        ' stored with voucher number -12 or 12.
        Dim _QRY As String = "delete from garretra_agency where menutype=" & MENU_TYPE & " and (voucherno=" & Val(txt_slip.Tag) & " or voucherno=abs(" & Val(txt_slip.Tag) & "))  And slipid = " & Val(TXT_DATE.Tag).ToString & " And companyid = " & Val(CcoItem.Tag) & ";"
        Try
            _RET_VAL = _SERVICES.ExecuteQuery(_QRY, True, _CONN)
        Catch ex As Exception
            _RET_VAL = False
            XtraMessageBox.Show("[RemoveGARRETRAEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End Try
        Return _RET_VAL
    End Function

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, showing a message and focusing the
    ''' field at fault. Only the final branch defers to IsAnyEntriesExisted and GetPrimaryBillID.
    ''' The DD-amount check afterwards runs in every case and can still turn a passing result into
    ''' False.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim _result As Boolean = False
        Try
            If Val(Me.VoucherNumberEdit.Text) = 0 Then
                XtraMessageBox.Show("Invalid Voucher Number.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.VoucherNumberEdit.Focus()
            ElseIf _SERVICES.EntryExist("recdtrn_ag", "VoucherNo=" & Val(Me.VoucherNumberEdit.Text) & " And CompanyID=" & COMPANY_ID & " And mnuType=" & MENU_TYPE & " And TrnasID<>" & Val(TXT_DATE.Tag), Nothing, False) > 0 Then
                ' For a new entry, a voucher number already taken is replaced by the next maximum
                ' number, the user is told, and _result is set True. For an existing entry the
                ' duplicate is reported as an error.
                If Val(TXT_DATE.Tag) = 0 Then
                    If _SERVICES.EntryExist("recdtrn_ag", "VoucherNo=" & Val(Me.VoucherNumberEdit.Text) & " And mnuType=" & MENU_TYPE & " And CompanyID=" & COMPANY_ID, _CONN, False) <> 0 Then
                        VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "VoucherNo", "VoucherNo>0 And mnuType=" & MENU_TYPE & " And CompanyID=" & COMPANY_ID, Nothing)
                        XtraMessageBox.Show("Voucher has been change To " & VoucherNumberEdit.Text & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        _result = True
                    End If
                Else
                    XtraMessageBox.Show("Voucher Number alredy exist.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.VoucherNumberEdit.Focus()
                End If
            ElseIf Not IsDate(Me.TXT_DATE.Text) Then
                XtraMessageBox.Show("Invalid Date Or Date format.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.TXT_DATE.Focus()
            ElseIf validator.ValidateTrasactionDate(Me.TXT_DATE.Text, COMPANY_ID, _CONN, MENU_TYPE, True, False, True) = False Then
                Me.TXT_DATE.Focus()
            ElseIf Val(TXT_CUSTOMER.Tag) = 0 Then
                XtraMessageBox.Show("Customer Not valid.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.TXT_CUSTOMER.Focus()
            ElseIf Val(TXT_SUPPLIER.Tag) = 0 Then
                XtraMessageBox.Show("Supplier Not valid.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.TXT_SUPPLIER.Focus()
            ElseIf Me.flx_entry.Rows.Count <= 1 Then
                XtraMessageBox.Show("There are no entries.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.flx_entry.Focus()
            Else
                ' In advance mode the entry-row and primary-bill checks are skipped and the entry
                ' passes.
                If AdvanceToggle.IsOn = False Then
                    _result = IsAnyEntriesExisted()
                    ' GetPrimaryBillID is consulted only when at least one qualifying entry row
                    ' exists.
                    If _result Then _result = GetPrimaryBillID()
                Else
                    _result = True
                End If
            End If


            ' When DD adjustment is enabled, a zero or negative DD amount fails validation even if
            ' every earlier check passed.
            If Val(_CNFGREADER.GetTagValue(ConfigTags.DD_ADJUSTMENT_IN_GARRETRA_AGENCY, _CONN)) = 1 Then
                If Val(TXT_DD_AMT.Text) <= 0 Then
                    _result = False
                    XtraMessageBox.Show("DD amount Not valid.", My.Application.Info.Title & " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TXT_DD_AMT.SelectAll()
                    TXT_DD_AMT.Focus()
                End If
            End If

        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[ValidateEntry]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Leaving through Exit Function returns the function's default value, False.
            Exit Function
        End Try
        Return _result
    End Function

    ''' <summary>
    ''' Returns True as soon as a row with a zero or blank trid and a positive amount is found. If
    ''' rows exist but none qualifies, it warns the user. With only the fixed row it returns False
    ''' without a message.
    ''' </summary>
    Private Function IsAnyEntriesExisted() As Boolean
        Dim _RET_VAL As Boolean = False
        Try
            With Me.flx_entry
                If .Rows.Count > 1 Then
                    For _ROW As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(_ROW, fcolent.trid)) = 0 Then
                            If Val(.GetDataDisplay(_ROW, fcolent.amt)) > 0 Then
                                _RET_VAL = True
                                Exit For
                            End If
                        End If
                    Next
                    If Not _RET_VAL Then
                        XtraMessageBox.Show("Required Bill Or Payment entries Not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End With
        Catch ex As Exception
            _RET_VAL = False
            XtraMessageBox.Show("[IsAnyEntriesExisted]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End Try
        Return _RET_VAL
    End Function

End Class
