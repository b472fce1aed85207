' Routines of the payment voucher slip that the part did not ship, written from what their
' callers pass and read. paymentnftc (paymentnftc.GridsAndHandlers.vb) is the same slip with two more
' cheque columns and carries the same routines.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class PaymentVoucherForm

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
                .oldVoucher = 15 : .user_remk = 16 : .autopost = 17 : .chqRetrn = 18 : .chqret_vhid = 19
            End With
            SetGridColumns(flx_main, _
                New String() {"SrNo", "BillNo", "Party", "acalias", "dates", "chqno", "bank", "amt", "remarks", "partyid", "voucher", "trid", "rowid", "adjbill", "slipno", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid"}, _
                New String() {"Sr.", "Bill No", "Party", "Alias", "Date", "Cheque No", "Bank", "Amount", "Remarks", "partyid", "Voucher", "trid", "rowid", "adjbill", "slipno", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid"}, _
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

    ''' <summary>
    ''' Works out an add/less line's amount from its formula; a keyed amount is kept unless the
    ''' rate or the on-amount was the cell edited.
    ''' </summary>
    Private Sub CalculateALAmount(ByVal mrow As Integer, ByVal mcol As Integer, ByVal mFormula As String)
        With flx_pay_entry
            If Val(.Item(mrow, fcolentry.amt)) = 0 OrElse mcol = fcolentry.rate OrElse mcol = fcolentry.onamt Then
                .Item(mrow, fcolentry.amt) = Math.Round(EvaluatEv.EvaluateExpression(flx_pay_entry, mrow, mFormula, .GetDataDisplay(mrow, fcolentry.alout_kind), Val(.GetDataDisplay(mrow, fcolentry.onamt)), Val(.GetDataDisplay(mrow, fcolentry.rate)), True), 2)
            End If
        End With
    End Sub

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

    Private Function GetEPTMasterEntries(ByVal EPTTransID As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        Return Services.GetEPTMasterEntries(EPTTransID, mysqlConn)
    End Function

    Private Function GetConnectedDatabaseName() As String
        Return Services.GetConnectedDatabaseName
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

End Class
