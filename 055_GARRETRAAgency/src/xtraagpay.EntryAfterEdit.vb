' Handles the end of each cell edit in the entry grid of the xtraagpay form. It first branches on
' the edited column, then on the row's typeid: 0 for a bill row, -1 for a payment row, and any
' other value for rows set up through SetAddLessData. For each case it fills or resets the row's
' cells and moves the cursor to the next column the user should fill. Choosing the entry type must
' come first, because that step writes the typeid that every later column branches on. The handler
' shares form state with other rows, such as _OLD_BANK and _OLD_PAYMENT_REMARK, so one payment row
' can prefill the next. Unless the handler leaves early, it ends by renumbering the grid and
' recomputing the entry totals.
Imports DevExpress.XtraEditors
Imports GARRETRA.Agency.Classes
Imports GARRETRA.Core.Config
Imports GARRETRA.Common.Enumerations

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs once per committed cell edit; e.Row and e.Col identify the edited cell. Every change is
    ''' written back into the same row through the flx_entry With block.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_entry.AfterEdit
        Try
            With flx_entry
                ' Only the columns listed below react to an edit; edits in any other column fall
                ' straight through to the renumbering and totals at the end.
                Select Case e.Col
                    Case fcolent.type

                        ' The displayed type text is trimmed and upper-cased before matching, so "
                        ' payment " counts as PAYMENT. An empty value only shows a warning and
                        ' changes nothing in the row.
                        Select Case .GetDataDisplay(e.Row, e.Col).Trim.ToUpper
                            Case Is = ""
                                XtraMessageBox.Show("Entry type is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Case Is = "SELECT BILL"


                                ' If IsBillAlreadySelected returns True, the row is left exactly
                                ' as it was and the cursor does not move.
                                If Not IsBillAlreadySelected() Then
                                    ' Resets every working cell of the row so that nothing from an
                                    ' earlier type survives. A typeid of 0 marks the row as a bill
                                    ' row, and DrCr is set to DR.
                                    .Item(e.Row, fcolent.trid) = 0
                                    .Item(e.Row, fcolent.temp_id) = 0
                                    .Item(e.Row, fcolent.vhno) = 0
                                    .Item(e.Row, fcolent.typeid) = 0
                                    .Item(e.Row, fcolent.slipid) = 0
                                    .Item(e.Row, fcolent.bchq) = " "
                                    ' The cheque date defaults to the voucher date on the first
                                    ' row. On later rows it copies the row above; for example, an
                                    ' edit on row 3 takes row 2's displayed bchqdt.
                                    .Item(e.Row, fcolent.bchqdt) = IIf(e.Row <= 1, TXT_DATE.Text, .GetDataDisplay(e.Row - 1, fcolent.bchqdt))
                                    .Item(e.Row, fcolent.bank) = " "
                                    .Item(e.Row, fcolent.remTerms) = " "
                                    .Item(e.Row, fcolent.onamt) = 0
                                    .Item(e.Row, fcolent.amt) = 0
                                    .Item(e.Row, fcolent.DrCr) = "DR"
                                    .Item(e.Row, fcolent.bal) = 0
                                    .Item(e.Row, fcolent.ALTransID) = 0
                                    .Item(e.Row, fcolent.ALExpression) = " "
                                    .Item(e.Row, fcolent.ALAmount) = 0
                                    .Item(e.Row, fcolent.ALOutPut) = 0
                                    .Item(e.Row, fcolent.ALBehavior) = " "
                                    .Item(e.Row, fcolent.ALKind) = " "
                                    .Item(e.Row, fcolent.ALAccID) = " "
                                    .Item(e.Row, fcolent.ALCalWithBillAmt) = " "
                                    .Item(e.Row, fcolent.old_val) = 0
                                    .Item(e.Row, fcolent.save_flg) = 0
                                    .Item(e.Row, fcolent.primary_biils) = 0
                                    .Item(e.Row, fcolent.lrno) = " "
                                    .Item(e.Row, fcolent.transpid) = 0
                                    .Item(e.Row, fcolent.gamt) = 0
                                    .Item(e.Row, fcolent.gst) = 0
                                    ' Moves the cursor one column to the right of the type column,
                                    ' ready for the bill number.
                                    .Col = e.Col + 1
                                End If

                            Case Is = "PAYMENT"

                                ' Rows whose trid is already -1 are not reset, so their existing
                                ' values are kept.
                                If Val(.Item(e.Row, fcolent.trid)) <> -1 Then
                                    .Item(e.Row, fcolent.trid) = 0
                                    .Item(e.Row, fcolent.temp_id) = 0
                                    .Item(e.Row, fcolent.vhno) = 0
                                    ' A typeid of -1 marks the row as a payment row. Later edits
                                    ' in bchq, bank, remTerms, rate, onamt and amt all branch on
                                    ' this value.
                                    .Item(e.Row, fcolent.typeid) = -1
                                    .Item(e.Row, fcolent.slipid) = 0
                                    .Item(e.Row, fcolent.gamt) = 0
                                    .Item(e.Row, fcolent.gst) = 0

                                    ' When the config tag SET_DEFAULT_PARAMETERS_FROM_LAST_VOUCHER
                                    ' is 1, the bank and remark come from the last payment row,
                                    ' which were stored at the bank and remTerms edits below.
                                    ' Otherwise the row's own text is kept, trimmed.
                                    If _CNFGREADER.GetTagValue(ConfigTags.SET_DEFAULT_PARAMETERS_FROM_LAST_VOUCHER, _CONN, 0) = 1 Then
                                        .Item(e.Row, fcolent.bank) = _OLD_BANK
                                        .Item(e.Row, fcolent.remTerms) = _OLD_PAYMENT_REMARK
                                    Else
                                        ' Blank or whitespace-only text becomes "", and any other
                                        ' text is stored trimmed.
                                        .Item(e.Row, fcolent.bank) = IIf(.GetDataDisplay(e.Row, fcolent.bank).Trim.Length = 0, "", .GetDataDisplay(e.Row, fcolent.bank).Trim)
                                        .Item(e.Row, fcolent.remTerms) = IIf(.GetDataDisplay(e.Row, fcolent.remTerms).Trim.Length = 0, "", .GetDataDisplay(e.Row, fcolent.remTerms).Trim)
                                    End If

                                    .Item(e.Row, fcolent.onamt) = 0

                                    ' When SHIFT_BILL_AMOUNT_INTO_CHQ_DD_AMOUNT is 1, the payment
                                    ' is prefilled with the current balance from CalculateBal, and
                                    ' the cheque number and date are taken from the DD fields.
                                    ' Otherwise the amount starts at 0 and the date is the voucher
                                    ' date.
                                    If Val(_CNFGREADER.GetTagValue(ConfigTags.SHIFT_BILL_AMOUNT_INTO_CHQ_DD_AMOUNT, _CONN, 0)) = 1 Then
                                        .Item(e.Row, fcolent.amt) = CalculateBal()
                                        .Item(e.Row, fcolent.bchq) = TXT_DD_NO.Text
                                        .Item(e.Row, fcolent.bchqdt) = TXT_DD_DATE.Text
                                    Else
                                        .Item(e.Row, fcolent.bchqdt) = TXT_DATE.Text
                                        .Item(e.Row, fcolent.bchq) = IIf(.GetDataDisplay(e.Row, fcolent.bchq).Trim.Length = 0, "", .GetDataDisplay(e.Row, fcolent.bchq).Trim)
                                        .Item(e.Row, fcolent.amt) = 0
                                    End If

                                    ' Payment rows are credited (CR), the opposite of the DR used
                                    ' for bill rows.
                                    .Item(e.Row, fcolent.DrCr) = "CR"
                                    .Item(e.Row, fcolent.bal) = 0
                                    .Item(e.Row, fcolent.ALTransID) = 0
                                    .Item(e.Row, fcolent.ALExpression) = " "
                                    .Item(e.Row, fcolent.ALAmount) = 0
                                    .Item(e.Row, fcolent.ALOutPut) = 0
                                    .Item(e.Row, fcolent.ALBehavior) = " "
                                    .Item(e.Row, fcolent.ALKind) = " "
                                    .Item(e.Row, fcolent.ALAccID) = " "
                                    .Item(e.Row, fcolent.ALCalWithBillAmt) = " "
                                    .Item(e.Row, fcolent.old_val) = 0
                                    .Item(e.Row, fcolent.save_flg) = 0
                                    .Item(e.Row, fcolent.primary_biils) = 0
                                    .Item(e.Row, fcolent.lrno) = " "
                                    .Item(e.Row, fcolent.transpid) = 0
                                    ' The row takes its bill number from GetParantbillno and gets
                                    ' a bank list for this row. The cursor then jumps to bchq so
                                    ' the cheque number is entered first.
                                    .Item(e.Row, fcolent.billno) = GetParantbillno(e.Row)
                                    PopulateBankList(e.Row)
                                    .Col = fcolent.bchq
                                End If
                            Case Else

                                ' Any other type text is handed to SetAddLessData. Only when that
                                ' call returns True does the row get a bill number and a cursor
                                ' route; on False the row and cursor stay as they are.
                                If SetAddLessData(.GetDataDisplay(e.Row, e.Col), e.Row) = True Then
                                    .Item(e.Row, fcolent.billno) = GetParantbillno(e.Row)

                                    ' The cursor path depends on ALBehavior. RGP goes to bchq when
                                    ' _RGPVH_TO_RGPAID is set, which opens the RGP lister below,
                                    ' and to lrno otherwise. RG-EXCESS goes to lrno. All other
                                    ' behaviours go to bchqdt.
                                    If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                        If _RGPVH_TO_RGPAID Then
                                            .Col = fcolent.bchq
                                        Else
                                            .Col = fcolent.lrno

                                        End If
                                        ' Transport choices are loaded only for RGP and RG-EXCESS
                                        ' rows, the same rows that later call SelectTransport in
                                        ' the bank column.
                                        PopulateTransportList(e.Row)
                                    ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                                        .Col = fcolent.lrno
                                        PopulateTransportList(e.Row)
                                    Else
                                        .Col = fcolent.bchqdt
                                    End If


                                End If
                        End Select

                    ' For bill rows, bchq holds the bill number, which loads bill data; for
                    ' payment rows it holds the cheque number; for RGP rows it can open the RGP
                    ' lister.
                    Case fcolent.bchq

                        ' The displayed typeid text is compared with numbers, so "0" and "-1"
                        ' match these cases.
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case Is = 0
                                Dim dt As New DataTable
                                Dim bill_ls As New xtraagbillister
                                Try
                                    ' An empty bill number opens the bill lister with no search
                                    ' text. Existing selections are passed through
                                    ' SelectedBills(e.Row), and the last flag argument is True
                                    ' whenever TXT_DATE.Tag is not 0.
                                    If .GetDataDisplay(e.Row, e.Col).Trim.Length = 0 Then
                                        dt = bill_ls.xShow(MdiParent, .GetDataDisplay(e.Row, e.Col), COMPANY_ID, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), DateTime.Parse(TXT_DATE.Text), _CONN, .GetDataDisplay(e.Row, e.Col), SelectedBills(e.Row), IIf(TXT_DATE.Tag = 0, False, True), False, _CUSTMR_GRPWISE_PAY, False)

                                        If dt.Rows.Count > 0 Then
                                            ' If LoadBillInf fails, Exit Sub still runs the
                                            ' Finally block that disposes dt and bill_ls, but it
                                            ' skips the renumbering and totals at the end of the
                                            ' handler.
                                            If Not LoadBillInf(dt, e.Row) Then

                                                Exit Sub
                                            End If

                                            ' After a bill loads, a new row is appended when
                                            ' PREV_VHRS_LOADED is True or the edited row is the
                                            ' last one. Otherwise the cursor moves to the type
                                            ' column of the last existing row.
                                            If PREV_VHRS_LOADED = True Then
                                                InsertRowAtLast(False)
                                            Else
                                                If e.Row = .Rows.Count - 1 Then
                                                    InsertRowAtLast(False)
                                                Else
                                                    .Row = .Rows.Count - 1
                                                    .Col = fcolent.type

                                                End If
                                            End If

                                        Else
                                            ' Cancelling the lister, or getting no rows back,
                                            ' leaves the typeid Select; the handler then continues
                                            ' with renumbering and totals.
                                            Exit Select
                                        End If
                                    Else

                                        ' A typed bill number is searched only when
                                        ' CheckBillExistance returns False for this row. If it
                                        ' returns True, nothing is loaded.
                                        If Not CheckBillExistance(.GetDataDisplay(e.Row, e.Col), e.Row) Then
                                            dt = SearchBillAG(.GetDataDisplay(e.Row, e.Col), Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), COMPANY_ID, _CONN)
                                            ' Exactly one match loads directly. Zero or several
                                            ' matches fall through to the lister, which opens with
                                            ' the typed text as its filter.
                                            If dt.Rows.Count = 1 Then
                                                ' A UPD value of 1 asks for confirmation. The
                                                ' default button is No, and answering No leaves
                                                ' without loading the bill.
                                                If Val(dt.Rows(0)("UPD")) = 1 Then
                                                    If XtraMessageBox.Show("Referred bill already cleared." & vbCrLf & "Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                                        Exit Select
                                                    End If
                                                End If

                                                If Not LoadBillInf(dt, e.Row) Then
                                                    Exit Sub
                                                End If

                                                If PREV_VHRS_LOADED = True Then
                                                    InsertRowAtLast(False)
                                                Else
                                                    If e.Row = .Rows.Count - 1 Then
                                                        InsertRowAtLast(False)
                                                    Else
                                                        .Row = .Rows.Count - 1
                                                        .Col = fcolent.type

                                                    End If
                                                End If

                                            Else
                                                dt.Reset()
                                                dt = bill_ls.xShow(MdiParent, .GetDataDisplay(e.Row, e.Col), COMPANY_ID, Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), DateTime.Parse(TXT_DATE.Text), _CONN, .GetDataDisplay(e.Row, e.Col), SelectedBills(e.Row), IIf(TXT_DATE.Tag = 0, False, True), False, _CUSTMR_GRPWISE_PAY, False)
                                                If dt.Rows.Count > 0 Then
                                                    If Not LoadBillInf(dt, e.Row) Then
                                                        Exit Sub
                                                    End If

                                                    If PREV_VHRS_LOADED = True Then
                                                        InsertRowAtLast(False)
                                                    Else
                                                        If e.Row = .Rows.Count - 1 Then
                                                            InsertRowAtLast(False)
                                                        Else
                                                            .Row = .Rows.Count - 1
                                                            .Col = fcolent.type
                                                        End If
                                                    End If

                                                Else
                                                    Exit Select
                                                End If
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' Any failure while listing or loading bills is reported with
                                    ' a [Load Bill Lister] prefix, and the handler then carries on
                                    ' to the final renumbering.
                                    XtraMessageBox.Show("[Load Bill Lister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Finally
                                    dt.Dispose()
                                    bill_ls.Dispose()
                                End Try
                            Case Is = -1
                                ' For payment rows, if IsDuplicate(False, row) reports a
                                ' duplicate, the cheque cell is blanked to a single space and the
                                ' cursor stays in bchq. Otherwise the cursor moves to the date
                                ' column.
                                If Not IsDuplicate(False, e.Row) Then
                                    .Col = fcolent.bchqdt
                                Else
                                    .Item(e.Row, e.Col) = " "
                                End If

                            Case Else

                                ' RGP rows with _RGPVH_TO_RGPAID set let the user pick from the
                                ' RGP lister. Other RGP rows and RG-EXCESS rows move on to lrno,
                                ' and all remaining rows move to remTerms.
                                If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                    If _RGPVH_TO_RGPAID Then

                                        Dim rg_rgp As New xtraagRGPLister(_CONN)
                                        Dim dt As New DataTable
                                        Try
                                            dt = rg_rgp.xShow(MdiParent, .GetDataDisplay(e.Row, fcolent.bchq), Val(TXT_CUSTOMER.Tag), Val(TXT_SUPPLIER.Tag), Val(TXT_DATE.Tag), COMPANY_ID)
                                            ' Only the first returned row is used. A Nothing
                                            ' result or an empty table leaves the grid row and
                                            ' cursor unchanged.
                                            If Not IsNothing(dt) Then
                                                If dt.Rows.Count > 0 Then
                                                    .Item(e.Row, fcolent.rgpid) = Val(dt.Rows(0)("ID"))
                                                    .Item(e.Row, fcolent.bchq) = dt.Rows(0)("VHNO")
                                                    .Item(e.Row, fcolent.onamt) = Val(dt.Rows(0)("RGPBAL"))
                                                    ' The remark joins the voucher number, LR number and
                                                    ' transport name, and Mid keeps only the first 60
                                                    ' characters; shorter text is stored whole.
                                                    .Item(e.Row, fcolent.remTerms) = Mid("RG NO." & dt.Rows(0)("VHNO").ToString & " LR." & dt.Rows(0)("LRNO") & " " & dt.Rows(0)("TRANSPORT"), 1, 60)
                                                    .Item(e.Row, fcolent.lrno) = dt.Rows(0)("LRNO")
                                                    ' LRDATE is parsed and rewritten in dd/MM/yyyy form,
                                                    ' the same form ValidateDate output is compared
                                                    ' against in the date column.
                                                    .Item(e.Row, fcolent.bchqdt) = Date.Parse(dt.Rows(0)("LRDATE")).ToString("dd/MM/yyyy")
                                                    .Item(e.Row, fcolent.bank) = dt.Rows(0)("TRANSPORT")
                                                    .Item(e.Row, fcolent.transpid) = Val(dt.Rows(0)("TRNSPID"))
                                                    .Col = fcolent.remTerms
                                                End If
                                            End If
                                        Catch ex As Exception
                                            XtraMessageBox.Show("[Load RGP Lister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Finally
                                            ' The lister is disposed whether or not loading
                                            ' succeeded; the table reference is only released.
                                            dt = Nothing
                                            rg_rgp.Dispose()
                                        End Try

                                    Else
                                        .Col = fcolent.lrno
                                    End If
                                ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                                    .Col = fcolent.lrno
                                Else
                                    .Col = fcolent.remTerms
                                End If

                        End Select

                    ' An LR number that IsDuplicate(True, row) reports as a duplicate is blanked
                    ' and the cursor stays in lrno. Otherwise the cursor moves on to the date.
                    Case fcolent.lrno
                        If Not IsDuplicate(True, e.Row) Then
                            .Col = fcolent.bchqdt
                        Else
                            .Item(e.Row, e.Col) = " "
                        End If

                    Case fcolent.bchqdt
                        ' The typed date is passed through ValidateDate and written back before
                        ' any branch uses it. Bill rows stop here.
                        .Item(e.Row, fcolent.bchqdt) = ValidateDate(.GetDataDisplay(e.Row, fcolent.bchqdt))

                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case Is = 0
                            Case Is = -1
                                ' Payment rows move one column right and recompute bill days with
                                ' GetBillDAYS.
                                .Col = e.Col + 1
                                GetBillDAYS()
                            Case Else

                                ' Both RGP and RG-EXCESS rows continue to bank, which holds the
                                ' transport name for these rows. All other rows skip to the
                                ' remark.
                                If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                    .Col = fcolent.bank
                                ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                                    .Col = fcolent.bank
                                Else
                                    .Col = fcolent.remTerms
                                End If


                        End Select
                    Case fcolent.bank
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case Is = 0
                            Case Is = -1
                                ' When SelectBank succeeds, the chosen bank is remembered in
                                ' _OLD_BANK for the next payment row. The cursor moves to
                                ' remTerms, but the IsDuplicate check below runs afterwards and
                                ' decides the final column.
                                If SelectBank(e.Row) Then
                                    _OLD_BANK = .GetDataDisplay(e.Row, e.Col)
                                    .Col = fcolent.remTerms
                                End If
                                If Not IsDuplicate(False, e.Row) Then
                                    .Col = fcolent.remTerms
                                Else
                                    ' On a duplicate, the bank is blanked and the cursor goes back
                                    ' to bchq so the cheque details can be corrected.
                                    .Item(e.Row, e.Col) = " "
                                    .Col = fcolent.bchq
                                End If
                            Case Else
                                If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                    ' For RGP and RG-EXCESS rows the bank cell holds the
                                    ' transport, chosen through SelectTransport.
                                    SelectTransport(e.Row)
                                    ' A default remark is built only when _RG_DISP_LRNO is empty.
                                    ' For example, lrno "ab12" gives text starting "LR:AB12 DT:",
                                    ' then the date as dd/MM/yy, then the upper-cased transport
                                    ' and a trailing space. Date.Parse throws on an unparseable
                                    ' bchqdt, and that exception reaches the outer Catch.
                                    If _RG_DISP_LRNO.Trim.Length = 0 Then
                                        Dim r_rk As String = "LR:" & .GetDataDisplay(e.Row, fcolent.lrno).Trim.ToUpper & _
                                        " DT:" & Date.Parse(.GetDataDisplay(e.Row, fcolent.bchqdt)).ToString("dd/MM/yy") & _
                                         " " & .GetDataDisplay(e.Row, fcolent.bank).Trim.ToUpper & " "
                                        .Item(e.Row, fcolent.remTerms) = r_rk
                                    End If

                                    ' If IsDuplicate(True, row) reports the LR as a duplicate, the
                                    ' transport cell is blanked and the cursor returns to lrno.
                                    If Not IsDuplicate(True, e.Row) Then
                                        .Col = fcolent.remTerms
                                    Else

                                        .Item(e.Row, e.Col) = " "
                                        .Col = fcolent.lrno
                                    End If
                                ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                                    SelectTransport(e.Row)
                                    If _RG_DISP_LRNO.Trim.Length = 0 Then
                                        Dim r_rk As String = "LR:" & .GetDataDisplay(e.Row, fcolent.lrno).Trim.ToUpper & _
                                        " DT:" & Date.Parse(.GetDataDisplay(e.Row, fcolent.bchqdt)).ToString("dd/MM/yy") & _
                                         " " & .GetDataDisplay(e.Row, fcolent.bank).Trim.ToUpper & " "
                                        .Item(e.Row, fcolent.remTerms) = r_rk
                                    End If

                                    If Not IsDuplicate(True, e.Row) Then
                                        .Col = fcolent.remTerms
                                    Else

                                        .Item(e.Row, e.Col) = " "
                                        .Col = fcolent.lrno
                                    End If
                                Else
                                    .Col = fcolent.remTerms
                                End If

                        End Select

                    Case fcolent.remTerms
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case Is = 0
                            Case Is = -1
                                ' Stores the payment remark so the next PAYMENT row can reuse it
                                ' when SET_DEFAULT_PARAMETERS_FROM_LAST_VOUCHER is 1.
                                _OLD_PAYMENT_REMARK = .GetDataDisplay(e.Row, e.Col)
                                .Col = fcolent.amt
                            Case Else
                                ' RGB and RGP remarks are stored in _OLD_RGBAL_REMARK and
                                ' _OLD_RGPAID_REMARK only when the same config tag is 1; this
                                ' handler does not read them back.
                                If _CNFGREADER.GetTagValue(ConfigTags.SET_DEFAULT_PARAMETERS_FROM_LAST_VOUCHER, _CONN, 0) = 1 Then
                                    If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGB" Then
                                        _OLD_RGBAL_REMARK = .GetDataDisplay(e.Row, e.Col)
                                    ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                        _OLD_RGPAID_REMARK = .GetDataDisplay(e.Row, e.Col)
                                    End If
                                End If


                                .Col = fcolent.rate
                        End Select

                    Case fcolent.rate
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case Is = 0
                            Case Is = -1
                                .Col = fcolent.amt
                            Case Else
                                ' A rate whose Val is 0 only shows a warning and the cursor stays
                                ' on the cell. A valid rate is saved in old_val before
                                ' CalculateAddLessValue recomputes the row.
                                If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                                    XtraMessageBox.Show("Rate is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    .Item(e.Row, fcolent.old_val) = Val(.GetDataDisplay(e.Row, e.Col))

                                    CalculateAddLessValue(e.Row, True, e.Col)
                                    ' After a rate edit, RGP rows with _RGPVH_TO_RGPAID set and
                                    ' RG-EXCESS rows go straight to amt; the remaining rows go to
                                    ' onamt first.
                                    If .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RGP" Then
                                        If _RGPVH_TO_RGPAID Then
                                            .Col = fcolent.amt
                                        Else
                                            .Col = fcolent.onamt
                                        End If
                                    ElseIf .GetDataDisplay(e.Row, fcolent.ALBehavior).ToUpper = "RG-EXCESS" Then
                                        .Col = fcolent.amt
                                    Else
                                        .Col = fcolent.onamt
                                    End If
                                End If
                        End Select

                    Case fcolent.onamt
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case Is = 0
                            Case Is = -1
                                ' On a payment row an edit here only advances the cursor: a new
                                ' row is appended at the grid end, otherwise the cursor moves to
                                ' the next row's type column.
                                If e.Row = .Rows.Count - 1 Then
                                    InsertRowAtLast(False)

                                Else
                                    .Row = e.Row + 1
                                    .Col = fcolent.type
                                End If
                            Case Else
                                ' As with rate, a zero on-amount only warns. A non-zero value is
                                ' kept in old_val, recalculated, and the cursor moves to amt.
                                If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                                    XtraMessageBox.Show("On amount is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    .Item(e.Row, fcolent.old_val) = Val(.GetDataDisplay(e.Row, e.Col))

                                    CalculateAddLessValue(e.Row, True, e.Col)

                                    .Col = fcolent.amt
                                End If
                        End Select

                    Case fcolent.amt
                        Select Case .GetDataDisplay(e.Row, fcolent.typeid)
                            Case Is = 0
                            Case Is = -1
                                ' A zero payment amount only warns and leaves every total
                                ' unchanged.
                                If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                                    XtraMessageBox.Show("Amount is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    ' The balance is read before brokerage, shared payment and
                                    ' totals are recomputed, so the next decision uses the balance
                                    ' as it stood when the amount was entered.
                                    Dim bal As Double = CalculateBal()
                                    CalculateBrokerage()

                                    SetSharePaymentWithBill()

                                    SetEntryTotals()

                                    ' If either the overall balance or this row's bal is 0, focus
                                    ' goes to the memo remarks; otherwise the cursor moves on to
                                    ' the next entry row, appending one at the grid end.
                                    If bal = 0 Then
                                        TXT_REMARKS_MEMO.Focus()
                                    Else

                                        If Val(.GetDataDisplay(e.Row, fcolent.bal)) = 0 Then
                                            TXT_REMARKS_MEMO.Focus()
                                        Else
                                            If e.Row = .Rows.Count - 1 Then
                                                InsertRowAtLast(False)
                                            Else
                                                .Row = e.Row + 1
                                                .Col = fcolent.type
                                            End If
                                        End If

                                    End If
                                End If
                            Case Else
                                ' For add/less rows CalculateAddLessValue runs before validation,
                                ' so the row is recomputed even when the amount then fails the
                                ' zero check.
                                CalculateAddLessValue(e.Row, True, e.Col)
                                If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                                    XtraMessageBox.Show("Amount is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    .Item(e.Row, fcolent.old_val) = Val(.GetDataDisplay(e.Row, e.Col))

                                    CalculateAddLessValue(e.Row, True, e.Col)

                                    ' The same rule as for payments decides the next step: a zero
                                    ' row balance goes to the remarks memo, anything else moves to
                                    ' the next row.
                                    If Val(.GetDataDisplay(e.Row, fcolent.bal)) = 0 Then
                                        TXT_REMARKS_MEMO.Focus()
                                    Else
                                        If e.Row = .Rows.Count - 1 Then
                                            InsertRowAtLast(False)
                                        Else
                                            .Row = e.Row + 1
                                            .Col = fcolent.type
                                        End If
                                    End If

                                    ' AdjustRG runs only for RGP rows and only after a non-zero
                                    ' amount.
                                    If .GetDataDisplay(e.Row, fcolent.ALBehavior).Trim.ToUpper = "RGP" Then AdjustRG()
                                End If
                                ' Brokerage is recomputed for add/less rows whether or not the
                                ' amount was valid.
                                CalculateBrokerage()
                        End Select
                End Select
            End With
            ' Runs after every handled edit unless an Exit Sub fired earlier, so serial numbers
            ' and totals stay in step with rows added or changed above.
            GenerateSerialNo(flx_entry)
            SetEntryTotals()
        Catch ex As Exception
            ' Any exception not caught by the inner handlers is shown with the [entry_AEdit]
            ' prefix; the edit itself is not undone.
            XtraMessageBox.Show("[entry_AEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

End Class
