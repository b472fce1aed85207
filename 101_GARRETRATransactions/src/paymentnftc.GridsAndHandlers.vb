' Routines of the NFTC payment slip that the part did not ship. The slip is PaymentVoucherForm
' with two more cheque columns (transaction type, instrument date); these routines are the ones
' PaymentVoucherForm.GridsAndBillBalances.vb holds, plus the handlers and helpers PaymentVoucherForm has in
' its own files (.FormEvents: AlignCtrls, SetAcBalance, closing, keys, main account, slip number).
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class paymentnftc

#Region "Grids and memory tables"

    ''' <summary>
    ''' Lays out the four grids and the party-change bill list. The column indexes go into the
    ''' column structures in their declared order.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            With fcolMain
                .SrNo = 0 : .BillNo = 1 : .Party = 2 : .acalias = 3 : .dates = 4 : .chqno = 5 : .bank = 6 : .amt = 7
                .remarks = 8 : .partyid = 9 : .voucher = 10 : .trid = 11 : .rowid = 12 : .adjbill = 13 : .slipno = 14
                .oldVoucher = 15 : .user_remk = 16 : .autopost = 17 : .chqRetrn = 18 : .chqret_vhid = 19 : .txntype = 20 : .instdate = 21
            End With
            SetGridColumns(flx_main, _
                New String() {"SrNo", "BillNo", "Party", "acalias", "dates", "chqno", "bank", "amt", "remarks", "partyid", "voucher", "trid", "rowid", "adjbill", "slipno", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid", "txntype", "instdate"}, _
                New String() {"Sr.", "Bill No", "Party", "Alias", "Date", "Cheque No", "Bank", "Amount", "Remarks", "partyid", "Voucher", "trid", "rowid", "adjbill", "slipno", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid", "Txn Type", "Inst. Date"}, _
                New String() {"partyid", "trid", "rowid", "adjbill", "slipno", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid"})

            With fcolbills
                .srno = 0 : .bno = 1 : .party = 2 : .days = 3 : .oldrec = 4 : .rg = 5 : .dcnote = 6 : .tds = 7 : .bamt = 8
                .recamt = 9 : .bal = 10 : .chqbal = 11 : .trid = 12 : .rowid = 13 : .Billid = 14 : .partyid = 15 : .fullpaid = 16
                .menutype = 17 : .voucher = 18 : .eptid = 19 : .bill_AL_Post_JV = 20 : .tot_al = 21 : .pcs = 22 : .qty = 23 : .bcd = 24
            End With
            SetGridColumns(flx_bills_entries, _
                New String() {"srno", "bno", "party", "days", "oldrec", "rg", "dcnote", "tds", "bamt", "recamt", "bal", "chqbal", "trid", "rowid", "Billid", "partyid", "fullpaid", "menutype", "voucher", "eptid", "billchanged", "tot_al", "pcs", "qty", "bcd"}, _
                New String() {"Sr.", "Bill No", "Party", "Days", "Old Payment", "Total PRG", "D/C Note", "TDS", "Bill Amount", "Payment", "Balance", "Cheque Bal.", "trid", "rowid", "Billid", "partyid", "Full Paid", "menutype", "voucher", "eptid", "Post As JV", "Total A/L", "Pcs", "Qty", "bcd"}, _
                New String() {"trid", "rowid", "Billid", "partyid", "menutype", "voucher", "eptid", "bcd"})
            flx_bills_entries.Cols(fcolbills.fullpaid).DataType = GetType(Boolean)
            flx_bills_entries.Cols(fcolbills.bill_AL_Post_JV).ComboList = "YES|NO"

            With fcolold
                .SrNo = 0 : .Vno = 1 : .Slip = 2 : .ChqNo = 3 : .BankName = 4 : .RcvdAmt = 5 : .rowid = 6 : .RcvdDate = 7
                .menutype = 8 : .coid = 9 : .current = 10 : .billid = 11
            End With
            SetGridColumns(flx_old_recipts, _
                New String() {"SrNo", "Vno", "Slip", "ChqNo", "BankName", "RcvdAmt", "rowid", "RcvdDate", "menutype", "coid", "current", "billid"}, _
                New String() {"Sr.", "Voucher", "Slip", "Cheque No", "Bank", "Paid", "rowid", "Date", "menutype", "coid", "current", "billid"}, _
                New String() {"rowid", "menutype", "coid", "current", "billid"})

            With fcolentry
                .srno = 0 : .types = 1 : .remarks = 2 : .rate = 3 : .onamt = 4 : .amt = 5 : .bbal = 6 : .rowid = 7 : .Billid = 8
                .alid = 9 : .alacid = 10 : .alacpost = 11 : .alformula = 12 : .alcalwithbill = 13 : .alBehavior = 14 : .alout_kind = 15
            End With
            SetGridColumns(flx_pay_entry, _
                New String() {"srno", "types", "remarks", "Rateamount", "onamount", "amt", "bbal", "rowid", "Billid", "alid", "alacid", "alacpost", "alformula", "alcalwithbill", "alBehavior", "alout_kind"}, _
                New String() {"Sr.", "Type", "Remarks", "Rate", "On Amount", "Amount", "Balance", "rowid", "Billid", "alid", "alacid", "alacpost", "alformula", "alcalwithbill", "alBehavior", "alout_kind"}, _
                New String() {"rowid", "Billid", "alid", "alacid", "alacpost", "alformula", "alcalwithbill", "alBehavior", "alout_kind"})

            With frgcols
                .SEL = 0 : .BID = 1 : .BDT = 2 : .VHNO = 3 : .BNO = 4 : .PARTY = 5 : .PARTYID = 6 : .AMOUNT = 7
            End With
            SetGridColumns(RgGrid, _
                New String() {"SEL", "BID", "BDT", "VHNO", "BNO", "PARTY", "PARTYID", "AMOUNT"}, _
                New String() {"Select", "BID", "Date", "Voucher", "Bill No", "Party", "PARTYID", "Amount"}, _
                New String() {"BID", "PARTYID"})
            RgGrid.Cols(frgcols.SEL).DataType = GetType(Boolean)
            ' A new slip starts with its first cheque row, the row the slip's buttons and lookups read.
            InsertNewRowAtLast(flx_main, 1)
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrd")
        End Try
    End Sub

    ''' <summary>
    ''' The memory tables of the bills and payment lines take the columns of their grids by name,
    ''' all as text (SaveInDataTables copies the cells' display text).
    ''' </summary>
    Private Sub SetDataTable()
        Try
            DTABLE_BILLS.Reset()
            For i As Integer = 0 To flx_bills_entries.Cols.Count - 1
                DTABLE_BILLS.Columns.Add(flx_bills_entries.Cols(i).Name, GetType(String))
            Next
            DTBLE_PAYMENTS.Reset()
            For i As Integer = 0 To flx_pay_entry.Cols.Count - 1
                DTBLE_PAYMENTS.Columns.Add(flx_pay_entry.Cols(i).Name, GetType(String))
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetDataTable")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row at the end of the given grid. A cheque row gets the next row id and a new
    ''' voucher number and copies party, date and bank from the row above; a bill row belongs to
    ''' the cheque row prowid and takes its party; a payment line belongs to the selected bill and
    ''' starts as PAYMENT.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1FlexGrid, ByVal prowid As Integer)
        Try
            If flx Is flx_main Then
                With flx_main
                    Dim r As Integer = .Rows.Add.Index
                    .Item(r, fcolMain.SrNo) = Format(r, "000")
                    If r > 1 Then
                        .Item(r, fcolMain.rowid) = Val(.GetDataDisplay(r - 1, fcolMain.rowid)) + 1
                        .Item(r, fcolMain.Party) = .GetDataDisplay(r - 1, fcolMain.Party)
                        .Item(r, fcolMain.partyid) = .GetDataDisplay(r - 1, fcolMain.partyid)
                        .Item(r, fcolMain.acalias) = .GetDataDisplay(r - 1, fcolMain.acalias)
                        .Item(r, fcolMain.dates) = .GetDataDisplay(r - 1, fcolMain.dates)
                        .Item(r, fcolMain.bank) = .GetDataDisplay(r - 1, fcolMain.bank)
                    Else
                        .Item(r, fcolMain.rowid) = 1
                        .Item(r, fcolMain.dates) = DateMaskedTextBox2.Text
                        .Item(r, fcolMain.bank) = txt_mainac.Text
                    End If
                    ' The instrument date starts as the row's date, as a saved slip without one shows it.
                    .Item(r, fcolMain.instdate) = .GetDataDisplay(r, fcolMain.dates)
                    Dim vno As Integer = Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & _mnuType & " AND CompanyID=" & _coid, conn)
                    ' Rows added before this one and not saved yet hold the numbers after it.
                    For i As Integer = 1 To r - 1
                        If Val(.GetDataDisplay(i, fcolMain.trid)) = 0 Then vno = Math.Max(vno, CInt(Val(.GetDataDisplay(i, fcolMain.voucher))) + 1)
                    Next
                    .Item(r, fcolMain.voucher) = vno
                    .Item(r, fcolMain.oldVoucher) = vno
                    .Item(r, fcolMain.trid) = 0
                    .Item(r, fcolMain.adjbill) = "0"
                    .Row = r
                    .Col = fcolMain.BillNo
                    EditMode = False
                    lbl_previous.Text = "Previous Payments"
                    lbl_receips.Text = "Payment Entries"
                    .Focus()
                End With
            ElseIf flx Is flx_bills_entries Then
                With flx_bills_entries
                    Dim r As Integer = .Rows.Add.Index
                    .Item(r, fcolbills.srno) = Format(r, "000")
                    .Item(r, fcolbills.rowid) = prowid
                    .Item(r, fcolbills.party) = flx_main.GetDataDisplay(flx_main.Row, fcolMain.Party)
                    .Item(r, fcolbills.partyid) = flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid)
                    ' Only the first bill of a cheque takes the bill number typed on the cheque row.
                    .Item(r, fcolbills.bno) = IIf(r = 1, flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo), "")
                    .Item(r, fcolbills.Billid) = 0
                    .Item(r, fcolbills.bill_AL_Post_JV) = "YES"
                    .Item(r, fcolbills.chqbal) = GetChequeBalance(flx_main.Row)
                    .Row = r
                    .Col = fcolbills.bno
                    .Focus()
                End With
            Else
                With flx_pay_entry
                    Dim r As Integer = .Rows.Add.Index
                    .Item(r, fcolentry.srno) = Format(r, "000")
                    .Item(r, fcolentry.rowid) = prowid
                    .Item(r, fcolentry.Billid) = flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.Billid)
                    .Item(r, fcolentry.types) = "PAYMENT"
                    .Row = r
                    .Col = fcolentry.types
                    .Focus()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows the bills kept for the cheque row mRow (its row id) and selects the first one.
    ''' </summary>
    Private Sub SetFirstBillSelected(ByVal mRow As Integer)
        Try
            flx_bills_entries.Rows.Count = 1
            flx_pay_entry.Rows.Count = 1
            flx_old_recipts.Rows.Count = 1
            If mRow < 1 OrElse mRow >= flx_main.Rows.Count Then Exit Sub
            Dim rowid As Integer = CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid)))
            With flx_bills_entries
                .Redraw = False
                For Each dr As DataRow In DTABLE_BILLS.Select("rowid='" & rowid & "'")
                    Dim r As Integer = .Rows.Add.Index
                    For c As Integer = 0 To .Cols.Count - 1
                        Dim v As String = "" & dr(.Cols(c).Name).ToString
                        If c = fcolbills.bill_AL_Post_JV Then
                            .Item(r, c) = IIf(v = "1" OrElse v.ToUpper = "YES", "YES", "NO")
                        ElseIf c = fcolbills.fullpaid Then
                            .SetCellCheck(r, c, IIf(v = "1" OrElse v.ToUpper = "TRUE", CheckEnum.Checked, CheckEnum.Unchecked))
                        Else
                            .Item(r, c) = v
                        End If
                    Next
                Next
                .Redraw = True
                If .Rows.Count > 1 Then .Row = 1
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetFirstBillSelected")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the payment lines kept for the bill row bRow (its bill and cheque row ids) and the
    ''' bill's earlier payments, and selects the first line.
    ''' </summary>
    Private Sub SetFirstRecSelected(ByVal bRow As Integer)
        Try
            flx_pay_entry.Rows.Count = 1
            If bRow < 1 OrElse bRow >= flx_bills_entries.Rows.Count Then Exit Sub
            Dim billid As Integer = CInt(Val(flx_bills_entries.GetDataDisplay(bRow, fcolbills.Billid)))
            Dim rowid As Integer = CInt(Val(flx_bills_entries.GetDataDisplay(bRow, fcolbills.rowid)))
            Dim bno As String = flx_bills_entries.GetDataDisplay(bRow, fcolbills.bno)
            lbl_previous.Text = "Previous Payments of Bill " & bno
            lbl_receips.Text = "Payments of Bill " & bno
            With flx_pay_entry
                .Redraw = False
                For Each dr As DataRow In DTBLE_PAYMENTS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
                    Dim r As Integer = .Rows.Add.Index
                    For c As Integer = 0 To .Cols.Count - 1
                        .Item(r, c) = "" & dr(.Cols(c).Name).ToString
                    Next
                Next
                .Redraw = True
                If .Rows.Count > 1 Then .Row = 1
            End With
            GetPreviousPayments(CInt(Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))), billid, rowid, bno)
        Catch ex As Exception
            Exceptions(ex.Message, "SetFirstRecSelected")
        End Try
    End Sub

    ''' <summary>
    ''' Makes the cheque row ready for its bills: with no bill rows yet the first one is added;
    ''' bill rows of another party are cleared once the user agrees.
    ''' </summary>
    Private Sub LoadEntries(ByVal pRowid As Integer)
        Try
            If flx_bills_entries.Rows.Count = 1 Then
                InsertNewRowAtLast(flx_bills_entries, pRowid)
            ElseIf Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid)) <> Val(flx_bills_entries.GetDataDisplay(1, fcolbills.partyid)) Then
                If MessageBox.Show("Party has changed. Selected bill entries will be cleared." & vbNewLine & _
                                   "Are you sure you want to clear?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    RemoveBillTableRows(0, pRowid, False, False)
                    RemoveRecTableRows(0, pRowid, False)
                    flx_bills_entries.Rows.Count = 1
                    flx_pay_entry.Rows.Count = 1
                    InsertNewRowAtLast(flx_bills_entries, pRowid)
                Else
                    flx_main.Focus()
                End If
            Else
                flx_bills_entries.Row = 1
                flx_bills_entries.Col = fcolbills.bno
                flx_bills_entries.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadEntries")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Amounts"

    ''' <summary>The cheque amount of the cheque row.</summary>
    Private Function GetChequeAmount(ByVal rowIndex As Integer) As Double
        If rowIndex < 1 OrElse rowIndex >= flx_main.Rows.Count Then Return 0
        Return Val(flx_main.GetDataDisplay(rowIndex, fcolMain.amt))
    End Function

    ''' <summary>
    ''' What is still payable on the selected bill before this slip's payment: the bill amount
    ''' less the earlier payments, the goods returned (PRG), the debit/credit notes and the TDS.
    ''' </summary>
    Private Function GetBillBalanceAmt() As Double
        Dim r As Integer = flx_bills_entries.Row
        If r < 1 Then Return 0
        With flx_bills_entries
            Return Math.Round(Val(.GetDataDisplay(r, fcolbills.bamt)) - Val(.GetDataDisplay(r, fcolbills.oldrec)) - Val(.GetDataDisplay(r, fcolbills.rg)) _
                              - Val(.GetDataDisplay(r, fcolbills.dcnote)) - Val(.GetDataDisplay(r, fcolbills.tds)), 2, MidpointRounding.AwayFromZero)
        End With
    End Function

    ''' <summary>
    ''' The bill balance an add/less line of payment row mRow works on: the balance left by the
    ''' line above it, or the bill's balance for the first line.
    ''' </summary>
    Private Function GetBillBalance(ByVal prowid As Integer, ByVal mRow As Integer) As Double
        If mRow > 1 Then Return Val(flx_pay_entry.GetDataDisplay(mRow - 1, fcolentry.bbal))
        Return GetBillBalanceAmt()
    End Function

    ''' <summary>
    ''' Running bill balance down the payment lines: it starts at the bill's balance, an adding
    ''' line (ADD and the tax kinds, as SaveTransactions books them) raises it, a less line and a
    ''' PAYMENT line lower it.
    ''' </summary>
    Private Sub CalulateBal()
        Dim bal As Double = GetBillBalanceAmt()
        Try
            With flx_pay_entry
                For i As Integer = 1 To .Rows.Count - 1
                    Dim amt As Double = Val(.GetDataDisplay(i, fcolentry.amt))
                    If .GetDataDisplay(i, fcolentry.types).Trim.ToUpper <> "PAYMENT" AndAlso IsAddingBehavior(.GetDataDisplay(i, fcolentry.alBehavior)) Then
                        bal += amt
                    Else
                        bal -= amt
                    End If
                    .Item(i, fcolentry.bbal) = Math.Round(bal, 2, MidpointRounding.AwayFromZero)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalulateBal")
        End Try
    End Sub

    Private Shared Function IsAddingBehavior(ByVal pBehavior As String) As Boolean
        Select Case ("" & pBehavior).Trim.ToUpper
            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                Return True
        End Select
        Return False
    End Function

#End Region

#Region "Numbers, aliases, bills"

    ''' <summary>The next slip number of this menu and company.</summary>
    Private Function GenerateSlipNo() As Integer
        Try
            Return Services.GetMaxNo("recdtrn", "slip", "mnuType=" & _mnuType & " AND CompanyID=" & _coid, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateSlipNo")
        End Try
        Return 0
    End Function

    ''' <summary>The slip number's digits, kept in recdtrn.slip.</summary>
    Private Function GetNumeralBillNo() As Integer
        Return NumeralOf(txt_Slip.Text)
    End Function

    ''' <summary>
    ''' The aliases saved for the account (recd_alias, SaveAcAlias) as a combo list "|A|B"; "|"
    ''' when it has none.
    ''' </summary>
    Private Function GetAcAlias(ByVal acid As Object) As String
        Dim list As New List(Of String)
        Try
            Using cmd As New MySqlCommand("select acalias from recd_alias where (acid=@acid) order by acalias;", conn)
                cmd.Parameters.AddWithValue("@acid", Val("" & acid.ToString))
                Using rd As MySqlDataReader = cmd.ExecuteReader
                    While rd.Read
                        list.Add(rd.GetString(0).Trim.ToUpper)
                    End While
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAcAlias")
        End Try
        Return "|" & String.Join("|", list.ToArray)
    End Function

    ''' <summary>
    ''' After the cheque row's voucher is removed, the bills it paid show their latest remaining
    ''' payment again (billmaster RECD_DT, RECD_VH).
    ''' </summary>
    Private Sub UpdateBill_ExtraData(ByVal mRow As Integer)
        Try
            Dim rowid As Integer = CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid)))
            For Each dr As DataRow In DTABLE_BILLS.Select("rowid='" & rowid & "'")
                Dim recDt As String = ""
                Dim vhno As Integer = 0
                GetTotalReceipt(CInt(Val(dr("Billid").ToString)), recDt, vhno)
                Using cmd As New MySqlCommand("update billmaster set RECD_DT=@dt, RECD_VH=@vh where (TrnasID=@id);", conn)
                    cmd.Parameters.AddWithValue("@dt", recDt)
                    cmd.Parameters.AddWithValue("@vh", vhno)
                    cmd.Parameters.AddWithValue("@id", CInt(Val(dr("Billid").ToString)))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBill_ExtraData")
        End Try
    End Sub

#End Region

#Region "Service calls made without the Services prefix"

    Private Function ExecuteQuery(ByVal Query As String, ByVal mysqlConn As MySqlConnection) As DataSet
        Return Services.ExecuteQuery(Query, mysqlConn)
    End Function

    Private Function ExecuteQuery(ByVal Query As String, ByVal DeleteORUpdate As Boolean, ByVal mysqlConn As MySqlConnection) As Boolean
        Return Services.ExecuteQuery(Query, DeleteORUpdate, mysqlConn)
    End Function

    Private Function GetAccountMasterShower(ByVal acid As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        Return Services.GetAccountMasterShower(acid, mysqlConn)
    End Function

#End Region

#Region "Save"

    ''' <summary>
    ''' Saves the selected cheque row as a payment voucher: the slip head (recdtrn), its lines
    ''' (recdtrn_trans: the cheque alone, or the bills it pays with their payment and add/less
    ''' lines), the ledger line of the payment and the party's alias; then a new cheque row is
    ''' offered.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Dim mRow As Integer = flx_main.Row
        Try
            If mRow < 1 Then Exit Sub
            If _ComnFnc.IsCompanyClosed(Services.GetConnectedDatabaseName, _coid, conn) Then Exit Sub
            If Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid)) = 0 Then
                MessageBox.Show("Select the party of the payment.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flx_main.Col = fcolMain.Party : flx_main.Focus() : Exit Sub
            End If
            If Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)) <= 0 Then
                MessageBox.Show("Enter the payment amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flx_main.Col = fcolMain.amt : flx_main.Focus() : Exit Sub
            End If
            If Not ValidateDate(flx_main.GetDataDisplay(mRow, fcolMain.dates)) Then
                flx_main.Col = fcolMain.dates : flx_main.Focus() : Exit Sub
            End If
            Dim oldTrid As Integer = CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.trid)))
            If oldTrid > 0 AndAlso _ComnFnc.IsFixedVoucher(oldTrid, _mnuType, _coid, conn) Then Exit Sub
            Dim adjustBill As Boolean = Val(flx_main.GetDataDisplay(mRow, fcolMain.adjbill)) = 1

            Me.Cursor = Cursors.WaitCursor
            Dim pVoucher As Integer = CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.voucher)))
            Dim newTrid As Integer = SaveMasterData(mRow, pVoucher, oldTrid)
            If newTrid <= 0 Then Exit Sub
            If Not SaveTransactions(adjustBill, newTrid, mRow, pVoucher) Then Exit Sub
            SaveGARRETRATransactions(mRow, pVoucher, newTrid, CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid))))
            SaveAcAlias(mRow)
            _ComnFnc.WriteActionLog(Me.MdiParent, _coid, _UserID, newTrid, _mnuType, If(oldTrid > 0, GARRETRA.Common.Enumerations.LogActions.UPDATE, GARRETRA.Common.Enumerations.LogActions.ADD), conn)
            SetAcBalance()
            btn_Print.Enabled = True
            If mRow = flx_main.Rows.Count - 1 Then InsertNewRowAtLast(flx_main, 0)
        Catch ex As Exception
            Exceptions(ex.Message, "btn_Save_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region


    ' The handlers below are the ones PaymentVoucherForm carries in PaymentVoucherForm.FormEvents.vb
    ' (closing, keys, layout, main account, balance, slip number), then the grids' own keys.

    Private Sub paymentnftc_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            'RELEASES SPECIFIC NUMBER Bound IN FORM TAG
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            'Release edit acquired mode
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            'Clear Evaluator
            EvaluatEv = Nothing
            validator = Nothing
            'Clear All datatable references. Both main & referential
            DTABLE_BILLS.Dispose()
            DTBLE_COMPANY.Dispose()
            DTBLE_ACMASTER.Dispose()
            TABLE_NARATIONS.Dispose()
            DTBLE_ADDLESS.Dispose()
            DTBLE_RECENT_BILL_PAY.Dispose()
            DTBLE_PAYMENTS.Dispose()

            ALIST_BILLS = Nothing

            _ComnFnc = Nothing

            ' From here the form and its controls are disposed, so only conn may be touched
            ' afterwards.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try


    End Sub

    Private Sub paymentnftc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each check is separate, so one key press can fire more than one shortcut.
        If e.Control = True AndAlso e.KeyCode = Keys.F1 Then ShowPartyChangeWind(True)
        If e.Alt = True AndAlso e.KeyCode = Keys.V Then txt_vno.Focus()
        If e.KeyCode = Keys.F9 Then Me.Close()
        If e.KeyCode = Keys.S And e.Control = True Then btn_Save.PerformClick()
        If e.KeyCode = Keys.P And e.Control = True Then btn_Print.PerformClick()
        'Cheq General Screen
        If gp_cheque.Visible = True Then
            If e.KeyCode = Keys.Escape Then CancelCheqInfo()
            If e.Control = True And e.KeyCode = Keys.G Then GenerateCheqInfo()
            If e.Control = True And e.KeyCode = Keys.O Then OpenCheqInfo()
        End If
        ' Ctrl+PageUp clicks btn_next and Ctrl+PageDown clicks btn_prev.
        If e.KeyCode = Keys.PageUp And e.Control = True Then btn_next.PerformClick()
        If e.KeyCode = Keys.PageDown And e.Control = True Then btn_prev.PerformClick()
    End Sub

    Private Sub paymentnftc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowChequeInfo(False, "", 0)
    End Sub

    ''' <summary>
    ''' Returns True only if every step completed. Each control is placed from the one laid out
    ''' before it, so the order of the steps matters.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        AlignCtrls = False
        Try
            'Align FORM
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133
            'Align GROUP BOX
            GroupBox1.Width = Me.Width - GroupBox1.Left - 10
            'Align OLD RECEIPTS GRID
            flx_old_recipts.Width = 430
            'Align Masters FLEX
            flx_main.Left = GroupBox1.Left
            flx_main.Width = GroupBox1.Width
            flx_main.Height = 200
            'Align BILLS FLEX
            flx_bills_entries.Left = flx_main.Left
            lbl_bills.Left = flx_bills_entries.Left
            lbl_bills.Top = flx_main.Top + flx_main.Height + 5
            flx_bills_entries.Top = lbl_bills.Top + lbl_bills.Height + 5
            flx_bills_entries.Width = flx_main.Width
            gb_bill_info.Left = lbl_bills.Left + 10
            ' Puts the bottom edge of the bill info box on the top of lbl_bills.
            gb_bill_info.Top = lbl_bills.Top - gb_bill_info.Height
            'Align LABEL PREV
            lbl_previous.Left = flx_bills_entries.Left
            lbl_previous.Top = flx_bills_entries.Top + flx_bills_entries.Height + 5
            'Align OLD RECEIPTS GRID
            flx_old_recipts.Left = flx_bills_entries.Left
            flx_old_recipts.Top = lbl_previous.Top + lbl_previous.Height + 5
            'Align lbl_receips
            lbl_receips.Left = flx_old_recipts.Left + flx_old_recipts.Width + 3
            lbl_receips.Top = lbl_previous.Top
            'Align PAY ENTRY GRID
            flx_pay_entry.Left = lbl_receips.Left
            flx_pay_entry.Top = flx_old_recipts.Top
            flx_pay_entry.Width = flx_main.Width - flx_pay_entry.Left + 5
            flx_pay_entry.Height = flx_old_recipts.Height
            'Align CLOSE Button
            btn_Close.Left = flx_main.Width - btn_Close.Width + 5
            btn_Close.Top = flx_pay_entry.Top + flx_pay_entry.Height + 3
            btn_Save.Top = btn_Close.Top
            btn_Save.Left = btn_Close.Left - btn_Save.Width - 2
            btn_Print.Top = btn_Close.Top
            btn_Print.Left = btn_Save.Left - btn_Print.Width - 2
            btn_next.Left = btn_Print.Left - btn_next.Width - 2
            btn_next.Top = btn_Close.Top
            btn_prev.Left = btn_next.Left - btn_prev.Width - 2
            btn_prev.Top = btn_Close.Top

            chk_movparty.Left = flx_main.Left
            chk_movparty.Top = btn_prev.Top + 6
            AlignCtrls = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try

    End Function
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub


    Private Sub txt_mainac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_mainac.KeyPress, DateMaskedTextBox2.KeyPress
        ' Keys.Enter is 13, the code of the Enter character, so Enter moves focus on like Tab.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_mainac_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_mainac.TextChanged
        Dim dta As New DataTable
        Dim lst As accountLister.listerfrm = Nothing
        Try
            ' The lister opens only on the first character typed. Writing the chosen name back
            ' raises TextChanged again, which does not reopen the lister unless the name is one
            ' character long.
            If txt_mainac.Text.Length = 1 Then
                Me.Cursor = Cursors.WaitCursor
                lst = New accountLister.listerfrm
                dta = lst.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Account_lister, txt_mainac.Text, _
                        COMPANY_DESIMALS_FORMAT, _coid, conn, Nothing, "", False, "", Nothing, False, False, _AcYear, False, False, False)
                If dta.Rows.Count > 0 Then
                    _mnuAcName = dta.Rows(0).Item("Account")
                    _mnuAcTransID = dta.Rows(0).Item("TrnasID")
                    txt_mainac.Text = _mnuAcName
                    ' Tag holds the account's TrnasID. SetAcBalance reads it, so it must be set
                    ' before that call.
                    txt_mainac.Tag = _mnuAcTransID
                    ChangeMenuAccount()
                    SetAcBalance()
                    DTBLE_ACMASTER.Clear()
                    DTBLE_ACMASTER = Services.GetAccountMaster(_mnuAcTransID, _coid, conn).Tables(0)
                    SendKeys.Send("{TAB}")
                ElseIf Val(txt_mainac.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If
                lst.Dispose()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "txt_mainac_TextChanged")
            If lst IsNot Nothing Then lst.Dispose()
            Me.Cursor = Cursors.Default
        Finally
            dta.Dispose()
        End Try
    End Sub

    Private Sub SetAcBalance()
        Dim ndta As New DataTable
        Dim fiche As String
        Try
            ' An empty or non-numeric Tag gives Val 0, and the balance shows as zero.
            If Val(txt_mainac.Tag) > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ' Balance is debits minus credits. Example: Dr 1500 and Cr 400 give 1100. ifnull
                ' makes an account with no postings give 0 rather than NULL.
                fiche = "SELECT (ifnull(sum(garretra.DrAmount), 0) - ifnull(sum(garretra.CrAmount), 0)) AS balance " & _
                        "FROM garretra WHERE garretra.AcTrnasID = " & Val(txt_mainac.Tag) & " and garretra.`CompanyID`=" & _coid & ";"
                ndta = Services.ExecuteQuery(fiche, conn).Tables(0)
                If ndta.Rows.Count > 0 Then
                    ' The aggregate returns a single row, so the loop writes the balance once.
                    For Each dr As DataRow In ndta.Rows
                        txt_bal.Text = Format(Val(dr.Item("balance")), COMPANY_DESIMALS_FORMAT)
                    Next
                Else
                    txt_bal.Text = Format(0, COMPANY_DESIMALS_FORMAT)
                End If
            Else
                txt_bal.Text = Format(0, COMPANY_DESIMALS_FORMAT)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAcBalance")
        Finally
            ndta.Dispose()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub txt_mainac_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_mainac.Validating
        ' e.Cancel is never set, so focus can leave with the error still showing.
        If txt_mainac.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_mainac, "Invalid Account reference.")
        ElseIf Val(txt_mainac.Tag) = 0 Then
            ErrProvdr.SetError(txt_mainac, "Invalid Account Key.")
        Else
            ErrProvdr.SetError(txt_mainac, "")
        End If
    End Sub

    Private Sub txt_voucher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Slip.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Slip_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Slip.Validating
        If txt_Slip.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Slip, "Invalid Slip Number.")
        Else
            ' The slip loads every time a non-empty slip number loses focus. The error is cleared
            ' only after LoadSlipData returns.
            LoadSlipData(True)
            ' A new slip starts with its first cheque row.
            If flx_main.Rows.Count = 1 Then InsertNewRowAtLast(flx_main, 1)
            ErrProvdr.SetError(txt_Slip, "")
        End If
    End Sub

    ''' <summary>
    ''' Insert adds a row at the end of a grid, Delete removes the selected rows.
    ''' </summary>
    Private Sub flx_main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_main.KeyDown
        If e.KeyCode = Keys.Insert Then
            InsertNewRowAtLast(flx_main, 0)
        ElseIf e.KeyCode = Keys.Delete AndAlso flx_main.Row > 0 Then
            RemoveSelectedRows(flx_main)
        End If
    End Sub

    Private Sub flx_bills_entries_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_bills_entries.KeyDown
        If e.KeyCode = Keys.Insert Then
            If flx_main.Row > 0 Then InsertNewRowAtLast(flx_bills_entries, CInt(Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.rowid))))
        ElseIf e.KeyCode = Keys.Delete AndAlso flx_bills_entries.Row > 0 Then
            RemoveSelectedRows(flx_bills_entries)
        End If
    End Sub

    Private Sub flx_pay_entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_pay_entry.KeyDown
        If e.KeyCode = Keys.Insert Then
            If flx_bills_entries.Row > 0 Then InsertNewRowAtLast(flx_pay_entry, CInt(Val(flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.rowid))))
        ElseIf e.KeyCode = Keys.Delete AndAlso flx_pay_entry.Row > 0 Then
            RemoveSelectedRows(flx_pay_entry)
        End If
    End Sub

    ''' <summary>Moving to another cheque row shows its bills and the first bill's lines.</summary>
    Private Sub flx_main_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_main.AfterRowColChange
        If e.NewRange.r1 > 0 AndAlso e.NewRange.r1 <> e.OldRange.r1 Then
            SetFirstBillSelected(e.NewRange.r1)
            SetFirstRecSelected(flx_bills_entries.Row)
        End If
    End Sub

    ''' <summary>
    ''' Bill number and party can always be keyed, as they give the row its party; the other
    ''' cells stay locked until the row has one.
    ''' </summary>
    Private Sub flx_main_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.BeforeEdit
        If e.Col = fcolMain.BillNo OrElse e.Col = fcolMain.Party Then Exit Sub
        If Val(flx_main.GetDataDisplay(e.Row, fcolMain.partyid)) = 0 Then e.Cancel = True
    End Sub

    ''' <summary>Clicking a bill row shows the bill's details.</summary>
    Private Sub flx_bills_entries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_bills_entries.Click
        If flx_bills_entries.Row > 0 Then
            Dim billid As Integer = CInt(Val(flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.Billid)))
            If billid > 0 Then ShowBillInf(True, billid)
        End If
    End Sub

End Class
