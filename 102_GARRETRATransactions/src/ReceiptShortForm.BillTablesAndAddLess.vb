' Routines of the receipt slip that the part did not ship. ReceiptShortForm is the twin of
' PaymentVoucherForm (101): the routines below are the payment slip's (PaymentVoucherForm's own
' files and PaymentVoucherForm.GridsAndBillBalances.vb), on the receipt grid (flx_rec_entry) and the receipt
' table (DTBLE_RECEIPTS); a receipt line keeps its amount on the credit side.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class ReceiptShortForm


#Region "Grids, memory tables and selection"

    ''' <summary>
    ''' Lays out the four entry grids and the two information grids; the column indexes go into
    ''' the column structures in their declared order and the column names are the names the
    ''' memory tables use (SetDataTable, SaveDTbleBills, SaveDTbleReceipts).
    ''' </summary>
    Private Sub InitializeGrd()
        ' The column indexes in each structure must equal the position of the same name in the
        ' Names array passed just after it. SetFirstBillSelected, SetFirstRecSelected and the save
        ' routines copy cells by column name but address them through these indexes. Adding a
        ' column means adding it at the same position in the structure and in all three arrays.
        Try
            With fcolMain
                ' The 18 indexes, 0 to 17, follow the order of the 18 names given to
                ' SetGridColumns for flx_main.
                .SrNo = 0 : .BillNo = 1 : .Party = 2 : .dates = 3 : .chqno = 4 : .bank = 5 : .amt = 6 : .remarks = 7 : .partyid = 8
                .voucher = 9 : .trid = 10 : .rowid = 11 : .adjbill = 12 : .oldVoucher = 13 : .user_remk = 14 : .autopost = 15 : .chqRetrn = 16 : .chqret_vhid = 17
            End With
            ' The hidden columns hold the row's ids and flags (party id, slip id, rowid, adjust
            ' flag, old voucher and the cheque-return fields), which the save and removal routines
            ' read with GetDataDisplay. The visible columns are the cheque row as the user types
            ' it.
            SetGridColumns(flx_main, _
                New String() {"SrNo", "BillNo", "Party", "dates", "chqno", "bank", "amt", "remarks", "partyid", "voucher", "trid", "rowid", "adjbill", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid"}, _
                New String() {"Sr.", "Bill No", "Party", "Date", "Cheque No", "Bank", "Amount", "Remarks", "partyid", "Voucher", "trid", "rowid", "adjbill", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid"}, _
                New String() {"partyid", "trid", "rowid", "adjbill", "oldVoucher", "user_remk", "autopost", "chqRetrn", "chqret_vhid"})

            ' The bills grid has 27 columns, 0 to 26.
            With fcolbills
                .srno = 0 : .bno = 1 : .taxamt = 2 : .party = 3 : .oldrec = 4 : .rg = 5 : .dcnote = 6 : .tds = 7 : .bamt = 8 : .recamt = 9
                .bal = 10 : .chqbal = 11 : .trid = 12 : .rowid = 13 : .Billid = 14 : .partyid = 15 : .fullpaid = 16 : .menutype = 17 : .voucher = 18
                .eptid = 19 : .bill_AL_Post_JV = 20 : .tot_al = 21 : .pcs = 22 : .qty = 23 : .days = 24 : .bcd = 25 : .bremark = 26
            End With
            ' Index 20 carries the name "billchanged", the memory table's column, although the
            ' structure calls it bill_AL_Post_JV. SaveDTbleBills fills it from ALKind, and
            ' UpdateNETAMOUNT and ManageBill_AL test it for "0".
            SetGridColumns(flx_bills_entries, _
                New String() {"srno", "bno", "taxamt", "party", "oldrec", "rg", "dcnote", "tds", "bamt", "recamt", "bal", "chqbal", "trid", "rowid", "Billid", "partyid", "fullpaid", "menutype", "voucher", "eptid", "billchanged", "tot_al", "pcs", "qty", "days", "bcd", "bremark"}, _
                New String() {"Sr.", "Bill No", "Tax", "Party", "Old Receipt", "Total RG", "D/C Note", "TDS", "Bill Amount", "Receipt", "Balance", "Cheque Bal.", "trid", "rowid", "Billid", "partyid", "Full Paid", "menutype", "voucher", "eptid", "Post As JV", "Total A/L", "Pcs", "Qty", "Days", "bcd", "Remark"}, _
                New String() {"trid", "rowid", "Billid", "partyid", "menutype", "voucher", "eptid", "bcd"})
            ' A Boolean column is drawn as a check box. SetFirstBillSelected sets it through
            ' SetCellCheck rather than through a text value.
            flx_bills_entries.Cols(fcolbills.fullpaid).DataType = GetType(Boolean)
            ' SetFirstBillSelected maps "1" or "YES" to YES and every other stored value to NO, so
            ' the list only ever shows these two.
            flx_bills_entries.Cols(fcolbills.bill_AL_Post_JV).ComboList = "YES|NO"

            ' The old-receipts grid keeps its company, menu type and bill ids hidden.
            With fcolold
                .SrNo = 0 : .Vno = 1 : .Slip = 2 : .ChqNo = 3 : .BankName = 4 : .RcvdAmt = 5 : .rowid = 6 : .RcvdDate = 7
                .menutype = 8 : .coid = 9 : .current = 10 : .billid = 11
            End With
            SetGridColumns(flx_old_recipts, _
                New String() {"SrNo", "Vno", "Slip", "ChqNo", "BankName", "RcvdAmt", "rowid", "RcvdDate", "menutype", "coid", "current", "billid"}, _
                New String() {"Sr.", "Voucher", "Slip", "Cheque No", "Bank", "Received", "rowid", "Date", "menutype", "coid", "current", "billid"}, _
                New String() {"rowid", "menutype", "coid", "current", "billid"})

            ' The grid column names "Rateamount" and "onamount" are the DTBLE_RECEIPTS column
            ' names that SaveDTbleReceipts writes, even though the structure fields are named rate
            ' and onamt.
            With fcolentry
                .srno = 0 : .types = 1 : .remarks = 2 : .rate = 3 : .onamt = 4 : .amt = 5 : .bbal = 6 : .rowid = 7 : .Billid = 8
                .alid = 9 : .alacid = 10 : .alacpost = 11 : .alformula = 12 : .alcalwithbill = 13 : .alBehavior = 14 : .alout_kind = 15
            End With
            SetGridColumns(flx_rec_entry, _
                New String() {"srno", "types", "remarks", "Rateamount", "onamount", "amt", "bbal", "rowid", "Billid", "alid", "alacid", "alacpost", "alformula", "alcalwithbill", "alBehavior", "alout_kind"}, _
                New String() {"Sr.", "Type", "Remarks", "Rate", "On Amount", "Amount", "Balance", "rowid", "Billid", "alid", "alacid", "alacpost", "alformula", "alcalwithbill", "alBehavior", "alout_kind"}, _
                New String() {"rowid", "Billid", "alid", "alacid", "alacpost", "alformula", "alcalwithbill", "alBehavior", "alout_kind"})

            ' The bill-details grid hides no column, so an empty Hidden array is passed.
            With fcolbdata
                .vhno = 0 : .bdt = 1 : .days = 2 : .pcs = 3 : .qty = 4 : .dhara = 5 : .paydays = 6 : .duedt = 7 : .transport = 8 : .nocases = 9 : .terms = 10 : .remark = 11
            End With
            SetGridColumns(flx_billdata, _
                New String() {"vhno", "bdt", "days", "pcs", "qty", "dhara", "paydays", "duedt", "transport", "nocases", "terms", "remark"}, _
                New String() {"Voucher", "Bill Date", "Days", "Pcs", "Qty", "Dhara", "Pay Days", "Due Date", "Transport", "Cases", "Terms", "Remark"}, _
                New String() {})
            ' Two rows means the header plus one data row, which holds the single line of bill
            ' details.
            flx_billdata.Rows.Count = 2

            With lstadles
                .vhno = 0 : .billno = 1 : .bdate = 2 : .rate = 3 : .desc = 4 : .alid = 5
            End With
            SetGridColumns(flx_pre_addless, _
                New String() {"vhno", "billno", "bdate", "rate", "desc", "alid"}, _
                New String() {"Voucher", "Bill No", "Date", "Rate", "Description", "alid"}, _
                New String() {"alid"})
            ' Again the header plus one data row for the previous add/less of the bill.
            flx_pre_addless.Rows.Count = 2
            ' A new slip starts with its first cheque row, the row the slip's buttons and lookups read.
            InsertNewRowAtLast(flx_main, 1)
        Catch ex As Exception
            ' A failure is reported, and the grids keep whatever layout was built before it.
            Exceptions(ex.Message, "InitializeGrd")
        End Try
    End Sub

    ''' <summary>
    ''' Each grid is rebuilt from nothing: header row only, no fixed column, and one column per
    ''' name. Names and Captions must have the same length; a shorter Captions array throws, and the
    ''' caller's handler reports it.
    ''' </summary>
    Private Shared Sub SetGridColumns(ByVal Grd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal Names() As String, ByVal Captions() As String, ByVal Hidden() As String)
        With Grd
            ' Dropping to the header row first removes every data row before the columns are
            ' replaced.
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Fixed = 0
            .Cols.Count = Names.Length
            For i As Integer = 0 To Names.Length - 1
                .Cols(i).Name = Names(i)
                .Cols(i).Caption = Captions(i)
                ' Array.IndexOf gives -1 when the name is absent, so only the names listed in
                ' Hidden are hidden. The match is exact and case-sensitive.
                .Cols(i).Visible = Array.IndexOf(Hidden, Names(i)) < 0
            Next
        End With
    End Sub

    ''' <summary>Shows the bills kept for the cheque row mRow (its row id) and selects the first.</summary>
    Private Sub SetFirstBillSelected(ByVal mRow As Integer)
        ' All three dependent grids are cleared first. An out-of-range mRow therefore leaves them
        ' empty rather than showing the previous cheque row's bills.
        Try
            flx_bills_entries.Rows.Count = 1
            flx_rec_entry.Rows.Count = 1
            flx_old_recipts.Rows.Count = 1
            If mRow < 1 OrElse mRow >= flx_main.Rows.Count Then Exit Sub
            ' rowid is the key that joins a cheque row to its bills in DTABLE_BILLS and to its
            ' receipt lines in DTBLE_RECEIPTS.
            Dim rowid As Integer = CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.rowid)))
            With flx_bills_entries
                .Redraw = False
                For Each dr As DataRow In DTABLE_BILLS.Select("rowid='" & rowid & "'")
                    Dim r As Integer = .Rows.Add.Index
                    ' Cells are copied by grid column name, so every grid column name must exist
                    ' in DTABLE_BILLS. A missing one throws, and the catch below reports it.
                    For c As Integer = 0 To .Cols.Count - 1
                        Dim v As String = "" & dr(.Cols(c).Name).ToString
                        ' The stored value "1" or "yes" in any case shows YES; anything else,
                        ' including empty, shows NO.
                        If c = fcolbills.bill_AL_Post_JV Then
                            .Item(r, c) = IIf(v = "1" OrElse v.ToUpper = "YES", "YES", "NO")
                        ElseIf c = fcolbills.fullpaid Then
                            ' The stored value "1" or "true" in any case is checked; any other
                            ' value is unchecked.
                            .SetCellCheck(r, c, IIf(v = "1" OrElse v.ToUpper = "TRUE", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.Unchecked))
                        Else
                            .Item(r, c) = v
                        End If
                    Next
                Next
                .Redraw = True
                ' The first bill is selected only when at least one bill was found.
                If .Rows.Count > 1 Then .Row = 1
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetFirstBillSelected")
        End Try
    End Sub

    ''' <summary>Shows the receipt lines kept for the bill row bRow and the bill's details.</summary>
    Private Sub SetFirstRecSelected(ByVal bRow As Integer)
        Try
            flx_rec_entry.Rows.Count = 1
            ' A header row or a row past the end leaves the receipt grid empty.
            If bRow < 1 OrElse bRow >= flx_bills_entries.Rows.Count Then Exit Sub
            ' Receipt lines are keyed by both the bill id and the cheque rowid, so the same bill
            ' settled under two cheque rows keeps separate lines.
            Dim billid As Integer = CInt(Val(flx_bills_entries.GetDataDisplay(bRow, fcolbills.Billid)))
            Dim rowid As Integer = CInt(Val(flx_bills_entries.GetDataDisplay(bRow, fcolbills.rowid)))
            Dim bno As String = flx_bills_entries.GetDataDisplay(bRow, fcolbills.bno)
            lbl_previous.Text = "Previous Receipts of Bill " & bno
            lbl_receips.Text = "Receipts of Bill " & bno
            With flx_rec_entry
                .Redraw = False
                ' Lines are added in the table's order and copied cell by cell by column name.
                ' Every column of flx_rec_entry must exist in DTBLE_RECEIPTS.
                For Each dr As DataRow In DTBLE_RECEIPTS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
                    Dim r As Integer = .Rows.Add.Index
                    For c As Integer = 0 To .Cols.Count - 1
                        .Item(r, c) = "" & dr(.Cols(c).Name).ToString
                    Next
                Next
                .Redraw = True
                If .Rows.Count > 1 Then .Row = 1
            End With
            ' Shows the selected bill's details by its id and number.
            ShowBillData(True, billid, bno)
        Catch ex As Exception
            Exceptions(ex.Message, "SetFirstRecSelected")
        End Try
    End Sub

    ''' <summary>The bill id of the selected bill row, 0 when none.</summary>
    Private Function GetBillid() As Integer
        ' A Row below 1 means the header or no selection.
        If flx_bills_entries.Row < 1 Then Return 0
        Return CInt(Val(flx_bills_entries.GetDataDisplay(flx_bills_entries.Row, fcolbills.Billid)))
    End Function

    ''' <summary>The cheque amount of the cheque row.</summary>
    Private Function GetChequeAmount(ByVal rowIndex As Integer) As Double
        ' A row outside the data rows gives 0 rather than throwing.
        If rowIndex < 1 OrElse rowIndex >= flx_main.Rows.Count Then Return 0
        Return Val(flx_main.GetDataDisplay(rowIndex, fcolMain.amt))
    End Function

    ''' <summary>
    ''' What is still receivable on the selected bill before this slip's receipt: the bill amount
    ''' less the earlier receipts, the goods returned (RG), the debit/credit notes and the TDS.
    ''' </summary>
    Private Function GetBillBalanceAmt() As Double
        Dim r As Integer = flx_bills_entries.Row
        If r < 1 Then Return 0
        With flx_bills_entries
            ' Empty cells read as 0 through Val. Example: bill 10000, earlier receipts 3000, RG
            ' 500, note 200 and TDS 100 give 6200.00, rounded to two places with halves away from
            ' zero.
            Return Math.Round(Val(.GetDataDisplay(r, fcolbills.bamt)) - Val(.GetDataDisplay(r, fcolbills.oldrec)) - Val(.GetDataDisplay(r, fcolbills.rg)) _
                              - Val(.GetDataDisplay(r, fcolbills.dcnote)) - Val(.GetDataDisplay(r, fcolbills.tds)), 2, MidpointRounding.AwayFromZero)
        End With
    End Function

    ''' <summary>The slip number's digits, kept in recdtrn.slip ("RS-12A5" gives 125).</summary>
    Private Function GetNumeralBillNo() As Integer
        ' Starting from "0" lets text with no digits parse to 0. More digits than an Integer holds
        ' make Integer.Parse throw an OverflowException.
        Dim digits As String = "0"
        For Each c As Char In txt_Slip.Text.Trim
            If Char.IsDigit(c) Then digits &= c
        Next
        Return Integer.Parse(digits)
    End Function

    ''' <summary>
    ''' After the cheque row's voucher is removed, the bills it settled show their latest
    ''' remaining receipt again (billmaster RECD_DT, RECD_VH).
    ''' </summary>
    Private Sub UpdateBill_ExtraData(ByVal mrow As Integer)
        Try
            ' The cheque row's rowid selects the bills it settled from DTABLE_BILLS.
            Dim rowid As Integer = CInt(Val(flx_main.GetDataDisplay(mrow, fcolMain.rowid)))
            For Each dr As DataRow In DTABLE_BILLS.Select("rowid='" & rowid & "'")
                Dim recDt As String = ""
                Dim vhno As Integer = 0
                ' GetTotalReceipt returns the date and voucher through the two ByRef arguments. If
                ' it leaves them unchanged, an empty date and voucher 0 are written.
                GetTotalReceipt(CInt(Val(dr("Billid").ToString)), recDt, vhno)
                ' The update matches the bill id only, with no company filter.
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
        ' The query and connection are passed on unchanged to the Services routine.
        Return Services.ExecuteQuery(Query, mysqlConn)
    End Function

    Private Function GetVhEntries(ByVal pvhno As Object, ByVal companyid As Integer, ByVal menutype As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        ' Val turns an empty or non-numeric voucher into 0 before it reaches Services.
        Return Services.GetVhEntries(CInt(Val("" & pvhno)), companyid, menutype, mysqlconn)
    End Function

    Private Sub ReleaseVoucherReservation(ByVal rTransactionID As Object, ByVal DSerial As String, ByVal mysqlConn As MySqlConnection)
        ' The transaction id goes through Val and CInt, so Nothing or empty text becomes 0.
        Services.ReleaseVoucherReservation(CInt(Val("" & rTransactionID)), DSerial, mysqlConn)
    End Sub

    Private Sub ReleaseEditModeReserveations(ByVal TransactionID As Object, ByVal mDrvSerial As String, ByVal MenuType As Integer, ByVal mysqlConn As MySqlConnection)
        ' The same conversion is applied to the edit-mode transaction id.
        Services.ReleaseEditModeReserveations(CInt(Val("" & TransactionID)), mDrvSerial, MenuType, mysqlConn)
    End Sub

    Private Function GetEPTMasterEntries(ByVal EPTTransID As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        ' The EPT id and connection are passed through unchanged.
        Return Services.GetEPTMasterEntries(EPTTransID, mysqlConn)
    End Function

    Private Function GetConnectedDatabaseName() As String
        ' The returned name is the one used for the closed-company check in the save.
        Return Services.GetConnectedDatabaseName
    End Function

#End Region


#Region "Save"

    ''' <summary>
    ''' Saves the selected cheque row as a receipt voucher: the slip head (recdtrn), its lines
    ''' (recdtrn_trans: the cheque alone, or the bills it settles with their receipt and add/less
    ''' lines) and the ledger line of the receipt (the receiving account debited, the party
    ''' credited); then a new cheque row is offered. The twin of PaymentVoucherForm's save.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' The selected cheque row is the one saved. It is read before the Try so every check below
        ' addresses the same row.
        Dim mRow As Integer = flx_main.Row
        Try
            If mRow < 1 Then Exit Sub
            ' For a closed company the save returns before any check or write.
            If _ComnFnc.IsCompanyClosed(Services.GetConnectedDatabaseName, _coid, conn) Then Exit Sub
            ' The checks run in order (party, then amount, then date). Each failed check moves the
            ' cursor to the offending column and stops before anything is written.
            If Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid)) = 0 Then
                MessageBox.Show("Select the party of the receipt.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flx_main.Col = fcolMain.Party : flx_main.Focus() : Exit Sub
            End If
            ' Zero, negative or empty amounts all stop the save.
            If Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)) <= 0 Then
                MessageBox.Show("Enter the receipt amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flx_main.Col = fcolMain.amt : flx_main.Focus() : Exit Sub
            End If
            If Not ValidateDate(flx_main.GetDataDisplay(mRow, fcolMain.dates)) Then
                flx_main.Col = fcolMain.dates : flx_main.Focus() : Exit Sub
            End If
            ' A positive trid means the row was saved before and this is an edit. A fixed voucher
            ' is then left untouched.
            Dim oldTrid As Integer = CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.trid)))
            If oldTrid > 0 AndAlso _ComnFnc.IsFixedVoucher(oldTrid, _mnuType, _coid, conn) Then Exit Sub
            ' An adjbill value of 1 marks a cheque row that settles bills. SaveTransactions then
            ' writes the bill lines instead of the cheque alone.
            Dim adjustBill As Boolean = Val(flx_main.GetDataDisplay(mRow, fcolMain.adjbill)) = 1

            Me.Cursor = Cursors.WaitCursor
            Dim pVoucher As Integer = CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.voucher)))
            ' The head is written first because its new id is needed by the lines and the ledger
            ' row. A result of zero or less stops the save.
            Dim newTrid As Integer = SaveMasterData(mRow, pVoucher, oldTrid)
            If newTrid <= 0 Then Exit Sub
            If Not SaveTransactions(adjustBill, newTrid, mRow, pVoucher) Then Exit Sub
            ' The date text passed ValidateDate above and is parsed with the current culture.
            Dim chqDate As Date = Date.Parse(flx_main.GetDataDisplay(mRow, fcolMain.dates))
            ' The receipt amount goes in the first amount argument with 0 in the second, under the
            ' tag "REC". Each If(x, "0") sends "0" when the tallied field is Nothing.
            Services.SaveGARRETRATransaction(pVoucher, newTrid, "", CInt(Val(flx_main.GetDataDisplay(mRow, fcolMain.partyid))), _mnuAcTransID, _coid, _mnuType, _
                                             chqDate, Val(flx_main.GetDataDisplay(mRow, fcolMain.amt)), 0, flx_main.GetDataDisplay(mRow, fcolMain.chqno).Trim.ToUpper, chqDate, _
                                             0, 0, 0, flx_main.GetDataDisplay(mRow, fcolMain.remarks).Trim.ToUpper, If(garretra_tallied, "0"), _UserID, txt_Slip.Text, _
                                             Date.Parse(If(garretra_clearingdate, "26/05/1979")), "0", -1, 0, 0, 0, 0, _AcYear, False, _
                                             conn, 0, False, 0, False, 0, "", "REC", "", "", If(garretra_tallied1, "0"), Date.Parse(If(garretra_clearingdate1, "26/05/1979")), False, 0)
            ' The log action is UPDATE when the row had a trid before this save, otherwise ADD.
            _ComnFnc.WriteActionLog(Me.MdiParent, _coid, _UserID, newTrid, _mnuType, If(oldTrid > 0, GARRETRA.Common.Enumerations.LogActions.UPDATE, GARRETRA.Common.Enumerations.LogActions.ADD), conn)
            ' SetAcBalance runs after the ledger row is written.
            SetAcBalance()
            btn_Print.Enabled = True
            ' A new blank cheque row is appended only when the saved row was the last one, so
            ' re-saving an earlier row adds no rows.
            If mRow = flx_main.Rows.Count - 1 Then InsertNewRowAtLast(flx_main, 0)
        Catch ex As Exception
            Exceptions(ex.Message, "btn_Save_Click")
        Finally
            ' Finally also runs on the Exit Sub paths inside the Try, so the wait cursor set
            ' before saving is always reset.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Routines of the payment slip"

    ''' <summary>
    ''' Get Voucher record
    ''' </summary>
    ''' <param name="rowid">RowId</param>
    ''' <param name="slipid">SlipId</param>
    ''' <param name="mysqlconn">Mysql connection object</param>
    Private Function GetVhRecTransEntries(ByVal rowid As Integer, ByVal slipid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        ' TOT_PAY_AMT is what the bill had received before this line: RecPayAmount 5000 with a
        ' line CrAmount of 2000 gives 3000. BALANCE then takes from the line's DrAmount the RG
        ' amount and that 3000: 10000 − 500 − 3000 = 6500. AL_AC_ID is 0 when the line has no
        ' add/less master row.
        Dim dt As New DataTable
        Dim qry As String = "SELECT billmaster.Bill AS BNO,billmaster.upd as UPD,accountmaster.AcName AS PARTY,billmaster.OTHERS AS TDS, recdtrn_trans.DrAmount AS BAMT, billmaster.NetAmount AS BAMT_1,billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.CrAmount) AS TOT_PAY_AMT, recdtrn_trans.CrAmount AS PAY_AMT,(recdtrn_trans.DrAmount - RG_AMT - (billmaster.RecPayAmount - recdtrn_trans.CrAmount)) AS BALANCE, recdtrn_trans.*,IFNULL(addless_master.`AcTrnasID`,0) as AL_AC_ID,billmaster.MenuType AS MENUTYPE,billmaster.EPTID AS EPTID FROM recdtrn_trans INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN `addless_master` ON (recdtrn_trans.`ALTransID` = addless_master.`TrnasID`) WHERE(recdtrn_trans.SlipID =@slipid AND oldslipno=@rowid) ORDER BY recdtrn_trans.SrNo;"
        Try
            Using da As New MySqlDataAdapter(qry, mysqlconn)
                ' Only the lines of slip slipid that belong to the cheque row rowid (stored as
                ' oldslipno) are returned, ordered by SrNo.
                da.SelectCommand.Parameters.AddWithValue("@slipid", slipid)
                da.SelectCommand.Parameters.AddWithValue("@rowid", rowid)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ' On failure the empty table is returned, so callers see no lines.
            Exceptions(ex.Message, "GetVhRecTransEntries")
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Maps one row of GetVhRecTransEntries into DTABLE_BILLS under the memory table's column
    ''' names.
    ''' </summary>
    Private Sub SaveDTbleBills(ByVal drow As DataRow)
        Dim TR As DataRow
        Dim BillAmount As Double
        ' BAMT_1 is the bill's NetAmount. It is used as the bill amount only when the line's own
        ' DrAmount (BAMT) is zero.
        BillAmount = Val(drow.Item("BAMT_1"))
        Try
            Dim DTBLE_BILLS As DataTable = DTABLE_BILLS
            TR = DTBLE_BILLS.NewRow
            ' The balance comes from the column BALANCE1, not from the query's computed BALANCE.
            TR.Item("bal") = drow.Item("BALANCE1")
            If Not Val(drow.Item("BAMT")) = 0 Then
                TR.Item("bamt") = drow.Item("BAMT")
            Else
                TR.Item("bamt") = BillAmount
            End If
            ' ALKind lands in billchanged. ManageBill_AL and UpdateNETAMOUNT treat "0" there as
            ' the case where the bill's own add/less lines are rewritten.
            TR.Item("billchanged") = drow.Item("ALKind")
            TR.Item("Billid") = drow.Item("BillID")
            TR.Item("bno") = drow.Item("BNO")
            TR.Item("chqbal") = drow.Item("comision")
            TR.Item("eptid") = drow.Item("EPTID")
            ' ALBehavior fills fullpaid. SetFirstBillSelected checks the box for "1" or "TRUE".
            TR.Item("fullpaid") = drow.Item("ALBehavior")
            TR.Item("menutype") = drow.Item("MENUTYPE")
            TR.Item("oldrec") = drow.Item("TOT_PAY_AMT")
            TR.Item("party") = drow.Item("PARTY")
            TR.Item("partyid") = drow.Item("ALAccID")
            TR.Item("recamt") = drow.Item("PAY_AMT")
            ' OldSlipNo becomes rowid and ties the bill to its cheque row, the key every Select on
            ' DTABLE_BILLS uses.
            TR.Item("rowid") = drow.Item("OldSlipNo")
            ' Format with "000" pads the serial: 7 becomes "007".
            TR.Item("srno") = Format(drow.Item("SRNO"), "000")
            TR.Item("tds") = drow.Item("TDS")
            TR.Item("dcnote") = drow.Item("dcnote")
            TR.Item("trid") = drow.Item("SlipID")
            ' The voucher is stored as 0 for every bill loaded here.
            TR.Item("voucher") = 0
            TR.Item("pcs") = drow.Item("TotalPcs")
            TR.Item("qty") = drow.Item("TotalQty")
            TR.Item("days") = drow.Item("TotalDays")
            TR.Item("tot_al") = drow.Item("IntDisAmount")
            ' The RG amount is read from IntPerOrOnAmt, and the add/less total above from
            ' IntDisAmount.
            TR.Item("rg") = drow.Item("IntPerOrOnAmt")
            TR.Item("bcd") = drow.Item("bcd")
            DTBLE_BILLS.Rows.Add(TR)
            ' Each loaded bill's id is also added to ALIST_BILLS.
            ALIST_BILLS.Add(drow.Item("BillID"))
            ' Setting the local reference to Nothing leaves the DTABLE_BILLS field and its new row
            ' as they are.
            DTBLE_BILLS = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "SaveDTbleBills")
        Finally
            TR = Nothing
        End Try
    End Sub

    Private Sub SaveDTbleReceipts(ByVal drow As DataRow, ByVal RECEIPT_ROW As Boolean)
        Dim TR As DataRow
        Try
            ' The local named DTBLE_BILLS refers to DTBLE_RECEIPTS; every row here goes into the
            ' receipts table.
            Dim DTBLE_BILLS As DataTable = DTBLE_RECEIPTS
            TR = DTBLE_BILLS.NewRow
            TR.Item("srno") = Format(drow.Item("SRNO"), "000")
            TR.Item("types") = drow.Item("TypeItem")
            TR.Item("remarks") = drow.Item("Remarks")
            TR.Item("Rateamount") = drow.Item("SDorRateAmt")
            ' The add/less amount is stored without sign: −250 becomes 250.
            TR.Item("onamount") = Math.Abs(drow.Item("ALAmount"))
            TR.Item("amt") = drow.Item("CrAmount")
            TR.Item("bbal") = drow.Item("Balance1")
            TR.Item("Billid") = drow.Item("BillID")
            TR.Item("rowid") = drow.Item("oldslipno")
            ' The value -2 marks the cheque's own receipt line.
            If RECEIPT_ROW Then
            TR.Item("alid") = -2
            Else
                ' Val turns an empty add/less id into 0.
                TR.Item("alid") = Val(drow.Item("ALTRANSID"))
            End If
            TR.Item("alacid") = Val(drow.Item("AL_AC_ID"))
            TR.Item("alacpost") = drow.Item("comision")
            TR.Item("alformula") = drow.Item("ALExpression")
            ' Every line loaded here is marked as calculated with the bill.
            TR.Item("alcalwithbill") = "1"
            TR.Item("alBehavior") = drow.Item("ALBehavior")
            TR.Item("alout_kind") = drow.Item("ALKind")

            DTBLE_BILLS.Rows.Add(TR)
            DTBLE_BILLS = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "SaveDTbleReceipts")
        Finally
            TR = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' With removefrombill, only the rows matching both billid and rowid are removed. Otherwise
    ''' every bill under rowid is removed. With vhdelete, GetBillRecDetals is called with "0" for
    ''' each bill before its row is dropped.
    ''' </summary>
    Private Sub RemoveBillTableRows(ByVal billid As Integer, ByVal rowid As Integer, Optional ByVal vhdelete As Boolean = False, Optional ByVal removefrombill As Boolean = False)
        Dim dr() As DataRow
        If removefrombill Then
            ' With removefrombill only the lines of one bill under that cheque row go; without it,
            ' every bill of the cheque row goes.
            dr = DTABLE_BILLS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
        Else
            dr = DTABLE_BILLS.Select("rowid='" & rowid & "'")
        End If

        If dr.Length > 0 Then
            ' Select returns a separate array, so removing rows inside the loop skips none.
            For i As Integer = 0 To dr.Length - 1
                If vhdelete Then
                    ' GetBillRecDetals with "0" recomputes the bill's received totals, clears its
                    ' paid and tallied flags and resets its removal flag, before the memory row is
                    ' dropped.
                    GetBillRecDetals(dr(i).Item("BillID"), "0")
                End If
                DTABLE_BILLS.Rows.Remove(dr(i))
            Next
        End If
        dr = Nothing
    End Sub

    Private Sub RemoveRecTableRows(ByVal billid As Integer, ByVal rowid As Integer, Optional ByVal removefrombill As Boolean = False)
        Dim dr() As DataRow
        If removefrombill Then
            ' The same two filters as RemoveBillTableRows, applied to the receipt lines.
            dr = DTBLE_RECEIPTS.Select("billid='" & billid & "' AND rowid='" & rowid & "'")
        Else
            dr = DTBLE_RECEIPTS.Select("rowid='" & rowid & "'")
        End If

        If dr.Length > 0 Then
            For i As Integer = 0 To dr.Length - 1
                DTBLE_RECEIPTS.Rows.Remove(dr(i))
            Next
        End If
        dr = Nothing
    End Sub

    Private Sub RefreshAddLess()
        Try
            ' Clear empties the current table. If GetAddLessMaster then fails, the field keeps
            ' that emptied table and lookups find no add/less.
            DTBLE_ADDLESS.Clear()

            DTBLE_ADDLESS = Services.GetAddLessMaster(conn)
        Catch ex As Exception
            Exceptions(ex.Message, "")
        End Try
    End Sub

    Private Sub LoadAddLessDesc(ByVal acPostOnly As Boolean)
        ' The list text starts with an empty item and PAYMENT, then adds each description followed
        ' by "|". Descriptions FREIGHT and DISCOUNT give "|PAYMENT|FREIGHT|DISCOUNT|".
        Dim sdesc As String = "|PAYMENT|"
        Dim drADDLESS() As DataRow
        Try
            flx_rec_entry.Cols(fcolentry.types).ComboList = ""
            If acPostOnly Then
                ' With acPostOnly only descriptions linked to an account (AcTrnasID not '0') are
                ' offered.
                drADDLESS = DTBLE_ADDLESS.Select("AcTrnasID<>'0'")
            Else
                ' Otherwise every add/less with a non-empty description is offered.
                drADDLESS = DTBLE_ADDLESS.Select("ALDescptn<>''")
            End If
            If drADDLESS.Length > 0 Then
                For i As Integer = 0 To drADDLESS.Length - 1
                    sdesc = sdesc & drADDLESS(i).Item("ALDescptn") & "|"
                Next
            End If
            flx_rec_entry.Cols(fcolentry.types).ComboList = sdesc

        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 2")
        Finally
            drADDLESS = Nothing
        End Try

    End Sub

    Private Sub LoadAddLessDesc(ByVal billid As Integer)
        ' Offers PAYMENT plus the add/less descriptions not yet on the bill, as read from
        ' bill_add_less_trans.
        Dim sdesc As String = "|PAYMENT|"
        Dim drADDLESS() As DataRow
        Dim ddt As New DataTable
        Dim strcond As String = ""
        Dim selectQry As String
        Try
            Me.Cursor = Cursors.WaitCursor
            flx_rec_entry.Cols(fcolentry.types).ComboList = ""
            selectQry = "SELECT ALTransID FROM bill_add_less_trans WHERE BillTransID=" & billid & " ORDER BY SrNo;"
            Using dalp As New MySqlDataAdapter(selectQry, conn)
                dalp.Fill(ddt)
                For Each row As DataRow In ddt.Rows
                    ' Bill add/less ids 3 and 7 build "3,7,".
                    strcond &= row("ALTransID").ToString & ","
                Next
            End Using

            If strcond.Contains(",") Then
                ' Dropping the trailing comma gives "3,7", so the filter becomes "TrnasID NOT IN
                ' (3,7)".
                strcond = Mid(strcond.Trim, 1, strcond.Length - 1)
                selectQry = "TrnasID NOT IN (" & strcond & ")"
            Else
                ' With no add/less on the bill, every non-empty description is offered.
                selectQry = "ALDescptn<>''"
            End If

            drADDLESS = DTBLE_ADDLESS.Select(selectQry)

            If drADDLESS.Length > 0 Then
                For i As Integer = 0 To drADDLESS.Length - 1
                    sdesc = sdesc & drADDLESS(i).Item("ALDescptn") & "|"
                Next
            End If

            flx_rec_entry.Cols(fcolentry.types).ComboList = sdesc

        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 2")
        Finally
            ddt.Dispose()
            drADDLESS = Nothing
            ' The cursor is reset even when the query fails.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ManagePreNextButns()

        ' With no company selected the buttons keep their current state.
        If _coid = 0 Then
            Exit Sub
        End If

        Dim VH_NO As Integer = 0
        Dim SL_NO As Integer = 0

        Dim WhrCls As String = ""

        Dim PARTY As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))

        Try

            ' An empty voucher reads as 0, so on a new row Next looks for any voucher of this
            ' company and menu.
            VH_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))
            SL_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))

            ' With chk_movparty checked the search is limited to the current row's party.
            If chk_movparty.Checked Then
                WhrCls = "AcTransID=" & PARTY & " AND VoucherNo>" & VH_NO.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString
            Else
                WhrCls = "VoucherNo>" & VH_NO.ToString & " And CompanyID = " & _coid.ToString & " And mnuType = " & _mnuType.ToString
            End If

            ' When no later voucher exists, edit mode turns Next into New; otherwise Next is
            ' disabled.
            If Services.EntryExist("recdtrn", WhrCls, conn, False) <= 0 Then
                If EditMode Then
                    btn_next.Enabled = True
                    btn_next.Text = "&New [Ctrl+PgUp]"
                Else
                    btn_next.Enabled = False
                    btn_next.Text = "&Next [Ctrl+PgUp]"
                End If
            Else
                btn_next.Enabled = True
                btn_next.Text = "&Next [Ctrl+PgUp]"
            End If

            VH_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))
            SL_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))

            If chk_movparty.Checked Then
                WhrCls = "AcTransID=" & PARTY & " AND VoucherNo<" & VH_NO.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString
            Else
                WhrCls = "VoucherNo<" & VH_NO.ToString & " And CompanyID = " & _coid.ToString & " And mnuType = " & _mnuType.ToString
            End If

            ' Prev is enabled only when an earlier voucher exists under the same filter.
            If Services.EntryExist("recdtrn", WhrCls, conn, False) <= 0 Then
                btn_prev.Enabled = False
            Else
                btn_prev.Enabled = True
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

    Private Sub UpdateNETAMOUNT(ByVal mrow As Integer)
        Dim BillnetAmt As Double = 0.0
        Dim BillActualNetAmt As Double = 0.0
        ' The value named billid is the cheque row's rowid. GetbillEntries uses it to return the
        ' bills under that row.
        Dim billid As Integer = CInt(Val(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.rowid)))
        Dim drBillNet As DataRow()

        Dim sqlSTR As String = ""
        Dim trnasid As Integer = 0
        Dim Reader As MySqlDataReader = Nothing
        Dim sqlSTR2 As String = ""
        Try
            drBillNet = Me.GetbillEntries(billid)
            If drBillNet.Length > 0 Then
                For ix As Integer = 0 To drBillNet.Length - 1
                    If Me.IsthisOldBill(CInt(drBillNet(ix).Item("Billid"))) = False Then
                        ' Only bills whose billchanged reads as 0 (including empty) get their net
                        ' amount recomputed.
                        If Val(drBillNet(ix).Item("billchanged")) = 0 Then
                            BillnetAmt = Me.GetCurrentBillNetAmt(CInt(drBillNet(ix).Item("Billid")), CInt(drBillNet(ix).Item("eptid")), Me.conn, BillActualNetAmt)
                            ' A recomputed net of 0, which is what GetCurrentBillNetAmt returns on
                            ' failure or with no gross amount, leaves the bill unchanged and shows
                            ' the message below.
                            If BillnetAmt <> 0 Then
                                Dim cmd As MySqlCommand = Nothing
                                sqlSTR = "UPDATE billmaster SET NetAmount=" & BillnetAmt & ",ActualNetAmount=" & BillActualNetAmt & " WHERE TrnasID=" & drBillNet(ix).Item("Billid") & "; commit;"
                                If Me.Services.ExecuteQuery(sqlSTR, True, Me.conn) = True Then
                                    ' Pass 1 finds the bill's RecType 1 GARRETRA row and sets its
                                    ' debit; pass 2 finds the RecType 2 row and sets its credit,
                                    ' both to the actual net amount. When several rows match, the
                                    ' last one read is used; when none match, trnasid stays 0.
                                    For tst As Integer = 1 To 2
                                        trnasid = 0
                                        sqlSTR = "SELECT TrnasID FROM GARRETRA WHERE MenuType=" & drBillNet(ix).Item("menutype") & " AND BillID=" & drBillNet(ix).Item("Billid") & " AND RecType=" & tst & " AND ALCODE=0;"
                                        cmd = New MySqlCommand(sqlSTR, Me.conn)
                                        Reader = cmd.ExecuteReader
                                        While Reader.Read
                                            trnasid = Reader.GetInt32(0)

                                        End While
                                        If IsNothing(Reader) = False Then Reader.Close()
                                        If tst = 1 Then
                                            ' Pass 1 starts the statement text and pass 2 appends
                                            ' to it, so both updates run in the single
                                            ' ExecuteQuery call after the loop.
                                            sqlSTR2 = "update garretra set dramount=" & BillActualNetAmt & " where (trnasid=" & trnasid & "); commit;"
                                        Else
                                            sqlSTR2 = sqlSTR2 & "update garretra set cramount=" & BillActualNetAmt & " where (trnasid=" & trnasid & "); commit;"

                                        End If
                                        If IsNothing(cmd) = False Then cmd.Dispose()
                                    Next
                                    If sqlSTR2.Trim.Length > 0 Then Me.Services.ExecuteQuery(sqlSTR2, True, Me.conn)
                                End If
                            Else
                                MessageBox.Show("Invalid Net Amount. Bill can not be updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End If


                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "UpdateNETAMOUNT")

        Finally

            drBillNet = Nothing

            ' Closes the reader if the loop left it open after an exception.
            If IsNothing(Reader) = False Then Reader.Close()
        End Try
    End Sub

    Private Function GetbillEntries(ByVal prowid As Integer) As DataRow()
        Dim ReturnValue As DataRow() = Nothing
        Try
            ' On failure Nothing is returned, not an empty array.
            ReturnValue = DTABLE_BILLS.Select("rowid='" & prowid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetbillEntries : Construction 1")
        End Try
        Return ReturnValue
    End Function

    Private Function GetbillEntries(ByVal prowid As Integer, ByVal billid As Integer) As DataRow()
        Dim ReturnValue As DataRow() = Nothing
        Try
            ' Narrows the cheque row's bills to one bill id.
            ReturnValue = DTABLE_BILLS.Select("rowid='" & prowid & "' AND Billid='" & billid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetbillEntries : Construction 2")
        End Try
        Return ReturnValue
    End Function

    Private Function GetReceiptEntries(ByVal pbillid As Integer, ByVal rowid As Integer) As DataRow()
        Dim ReturnValue As DataRow() = Nothing
        Try
            ' Returns the receipt lines of one bill under one cheque row, or Nothing on failure.
            ReturnValue = DTBLE_RECEIPTS.Select("billid='" & pbillid & "' AND rowid='" & rowid & "'")
        Catch ex As Exception
            Exceptions(ex.Message, "GetReceiptEntries")
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' True when any line has type "RECEIPT" with a non-zero amount. An empty array gives False.
    ''' </summary>
    Private Function CheckReceiptEntry(ByVal dRow As DataRow()) As Boolean
        Dim retBool As Boolean = False
        Try
            For r As Integer = 0 To dRow.Length - 1
                If dRow(r)("types") = "RECEIPT" Then
                    If Val(dRow(r)("amt")) <> 0 Then
                        retBool = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            retBool = False
            Exceptions(ex.Message, "CheckReceiptEntry")
        End Try
        Return retBool
    End Function

    Private Sub ManageBill_AL(ByVal mrow As Integer, ByVal recdrow As DataRow, ByVal newrecid As Integer, ByVal pVoucher As Integer, ByVal pbillno As String, ByVal pfullpaid As String)
        Dim billChangedStatus As Boolean = False
        Dim Alsqlstr As String = ""
        Dim drBillNet As DataRow() = Nothing
        Dim alAbleDrows As DataRow() = Nothing
        Dim BillnetAmt As Double = 0.0
        Dim BillActualNetAmt As Double = 0.0
        ' This value is the cheque row's rowid, used as the first key of GetbillEntries.
        Dim billid As Integer = CInt(Val(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.rowid)))
        Try
            Me.Cursor = Cursors.WaitCursor
            Using conn As New MySqlConnection(Me.Services.GetConnectionString)
                conn.Open()

                ' The bill row comes from the memory table and the add/less master row from its
                ' id. Both arrays are read at index 0 below.
                drBillNet = Me.GetbillEntries(billid, CInt(recdrow("billid")))

                alAbleDrows = Me.GetAddLessDetails(Convert.ToInt32(recdrow("alid")))

                ' A billchanged of "0" writes the add/less into the bill's own add/less lines,
                ' tagged 'BILL' with recpay_id set to the new receipt id. Any other value posts it
                ' as a ledger row through SavePaymentALSASTransaction.
                billChangedStatus = CBool(IIf(drBillNet(0).Item("billchanged") = "0", True, False))
                If billChangedStatus = True Then
                    ' The net is taken before the insert, so OutPutAmount is that net plus the
                    ' line amount for ADD and minus it otherwise: net 10000 with 200 gives 10200
                    ' or 9800.
                    BillnetAmt = Me.GetCurrentBillNetAmt(CInt(drBillNet(0).Item("billid")), CInt(drBillNet(0).Item("eptid")), conn, BillActualNetAmt)
                    '<Add Less>
                    Alsqlstr = "INSERT INTO `bill_add_less_trans` (`TrnasID`, `BillTransID`, `SrNo`, `Description`, `PostInAccount`, `RateAmount`, `OnAmount`, `Amount`, `Remark`, `OutPutAmount`, `ALTransID`, `ACTransID`, `Expression`, `Behavior`, `CalWithBill`, `SourceValue`, `ALOutPut`, `CompanyID`, `TTYPE`, `recpay_id`) VALUES " & _
                     "(" & Me.Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn).ToString & _
                     "," & recdrow("billid").ToString & _
                     "," & Me.Services.GetMaxNo("bill_add_less_trans", "SrNo", "BillTransID=" & recdrow("billid").ToString, Me.conn).ToString & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("types").ToString) & "'" & _
                     "," & "'" & IIf(Val(recdrow("alacid")) <= 0, -1, 0).ToString & "'" & _
                     "," & recdrow("rateamount").ToString & _
                     "," & recdrow("onamount").ToString & _
                     "," & recdrow("amt").ToString & _
                     "," & "'" & MySqlHelper.EscapeString(Mid(recdrow("remarks").ToString, 1, 30)) & "'" & _
                     "," & IIf(recdrow("alBehavior").ToString.ToUpper = "ADD", BillnetAmt + Val(recdrow("amt")), (BillnetAmt - Val(recdrow("amt")))).ToString & _
                     "," & recdrow("alid").ToString & _
                     "," & Me.GetALACID(CInt(recdrow("alid"))) & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("alformula").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("alBehavior").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("alcalwithbill").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(alAbleDrows(0).Item("ALSourceVal").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(alAbleDrows(0).Item("ALOutPut").ToString) & "'" & _
                     "," & Me._coid.ToString & _
                     "," & "'BILL'" & _
                     "," & newrecid.ToString & _
                     ")" & "; commit;"
                    ' TrnasID and SrNo come from GetMaxNo. PostInAccount is '-1' when the line has
                    ' no account id (alacid 0 or less) and '0' otherwise. The remark is cut to 30
                    ' characters.
                    Me.Services.ExecuteQuery(Alsqlstr, True, conn)
                Else
                    ' The party of the cheque row becomes the ledger party of the add/less row.
                    Dim supplierid As Integer = CInt(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.partyid))
                    SavePaymentALSASTransaction(recdrow, pVoucher, pbillno, supplierid, Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.chqno), DateTime.Parse(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.dates)), pfullpaid, conn)
                    '</Add Less>
                End If
            End Using

        Catch ex As Exception
            Me.Exceptions(ex.Message, "ManageBill_AL")

        Finally
            alAbleDrows = Nothing
            drBillNet = Nothing
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub GetBillRecDetals(ByVal pbillid As Integer, ByVal pUpd As String)
        Dim dt As New DataTable
        Dim mysqlconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mysqlconn.Open()
            ' The totals are read on the form's connection, while the updates below go through the
            ' connection opened here.
            dt = GetPaymentDetails(pbillid, conn)
            If dt.Rows.Count > 0 Then
                For Each mval As DataRow In dt.Rows
                    ' GetPaymentDetails returns one row of totals. The bill's pending figures are
                    ' set from them with an RG amount of 0.
                    UpdatePending(pbillid, pUpd, Val(mval("TOT_PAY")), Val(mval("TOT_AL")), 0, mysqlconn)
                    'set tallied status
                    Services.ExecuteQuery("UPDATE GARRETRA SET Tallied='" & pUpd & "' WHERE BillID=" & pbillid, True, mysqlconn)
                Next
            Else
                ' With no totals row, which happens only when GetPaymentDetails failed, the bill
                ' is reset to unpaid with zero amounts.
                UpdatePending(pbillid, "0", 0, 0, 0, mysqlconn)
                Services.ExecuteQuery("UPDATE GARRETRA SET Tallied='0' WHERE BillID=" & pbillid, True, mysqlconn)
            End If

            ' The removal flag is recomputed after the totals have changed.
            SetRemoveFlg(pbillid, mysqlconn)
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillRecDetals")
        Finally
            ' ConnectionState.Closed is 0, so any other state is closed here.
            If CInt(mysqlconn.State) <> 0 Then
                mysqlconn.Close()
            End If
            dt.Dispose()
        End Try
    End Sub

    Private Sub GetRecentSlipbilldata(ByVal mSlipid As Integer)
        ' Only the slip's receipt lines (TypeID −1) are read, each with its bill's amount and
        ' received total.
        Dim sSQLc As String = "SELECT recdtrn_trans.BillID,recdtrn_trans.DrAmount,billmaster.RecPayAmount " &
                              "FROM  recdtrn_trans INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " &
                              "WHERE (SlipID = " & mSlipid & ") AND (TypeID = -1);"
        Try
            ' Reset drops the columns as well as the rows, so the table takes the query's shape on
            ' every fill.
            DTBLE_RECENT_BILL_REC.Reset()
            Using da As New MySqlDataAdapter(sSQLc, conn)
                da.Fill(DTBLE_RECENT_BILL_REC)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetRecentSlipbilldata")
        End Try
    End Sub

    Private Function GetChequeBalance(ByVal rowIndex As Integer) As Double
        Dim retamt As Double = 0
        ' Each bill row shows what is left of the cheque after the receipts down to that row. A
        ' cheque of 10000 with receipts 4000, 3500 and 3000 gives 6000, 2500 and −500, and −500 is
        ' returned. With no bill rows the result is 0, not the cheque amount.
        Dim retchqamt As Double = GetChequeAmount(rowIndex)
        Try
            With flx_bills_entries

                For i As Integer = 1 To .Rows.Count - 1
                    If i = 1 Then
                        retamt = retchqamt - (Val(.GetDataDisplay(i, fcolbills.recamt)))
                    Else
                        retamt = retamt - (Val(.GetDataDisplay(i, fcolbills.recamt)))
                    End If
                    .Item(i, fcolbills.chqbal) = Math.Round(retamt, 2, MidpointRounding.AwayFromZero)
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetChequeBalance")
        End Try
        Return Math.Round(retamt, 2, MidpointRounding.AwayFromZero)
    End Function

    Private Function IsthisOldBill(ByVal pbillid As Integer) As Boolean
        Dim isOld As Boolean = False
        Dim Reader As MySqlDataReader = Nothing
        Try

        Catch ex As Exception
            isOld = False
            Me.Exceptions(ex.Message, "IsthisOldBill")
        Finally


            If IsNothing(Reader) = False Then Reader.Close()
        End Try
        Return isOld
    End Function

    Private Function GetCurrentBillNetAmt(ByVal billid As Integer, ByVal eptid As Integer, _
            ByVal mysqlcon As MySqlConnection, ByRef ACTUAL_NET_AMOUNT As Double) As Double
        Dim CurrentBillNetAmt As Double = 0
        Dim myReader As MySqlDataReader = Nothing
        Dim strSQL As String = ""
        Dim ActualNetAmount As Double = 0

        Dim RoundOff As Boolean = True

        Dim RunningNetAmt As Double = 0
        Dim ActualRunningNetAmt As Double = 0

        Try

            ' When the EPT has several rows the last one's rndoff_net decides. With no rows,
            ' rounding stays on.
            For Each dr As DataRow In GetEPTMasterEntries(eptid, conn).Rows

                RoundOff = IIf(dr.Item("rndoff_net") = "1", True, False)

            Next
            ' The bill's gross amount GAmt is the starting point for both running totals.
            strSQL = "SELECT GAmt FROM billmaster WHERE (TrnasID=" & billid & ");"

            Dim cmd As MySqlCommand = mysqlcon.CreateCommand
            cmd.CommandTimeout = mysqlcon.ConnectionTimeout
            cmd.CommandText = strSQL
            myReader = cmd.ExecuteReader()

            Do While myReader.Read()
                ActualNetAmount = myReader.GetDouble(0)
            Loop

            cmd.Dispose()

            If Not IsNothing(myReader) Then
                myReader.Close()
            End If

            ' A gross amount of 0 or less skips the add/less. The result is 0 and
            ' ACTUAL_NET_AMOUNT is left as passed in.
            If ActualNetAmount > 0 Then
                Dim DT_AddLess As New DataTable
                ' Only add/less lines of type BILL or ITEM count, in SrNo order.
                DT_AddLess = ExecuteQuery("SELECT * FROM bill_add_less_trans WHERE (BillTransID=" & billid & ") AND (TTYPE='BILL' OR TTYPE='ITEM') ORDER BY SrNo;", mysqlcon).Tables(0)

                RunningNetAmt = ActualNetAmount
                ActualRunningNetAmt = RunningNetAmt

                If DT_AddLess.Rows.Count > 0 Then

                    For Each dr As DataRow In DT_AddLess.Rows

                        ' Tax, interest and ADD behaviors raise the totals, TDS and ADVANCE change
                        ' nothing, and any other behavior lowers them.
                        Select Case dr("Behavior").ToString.Trim.ToUpper

                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"

                                RunningNetAmt = RunningNetAmt + Val(dr("amount"))

                                ' A line both posted in account and calculated with the bill moves
                                ' only the bill's net, not the actual net. Example: gross 10000
                                ' with such an ADD of 500 gives net 10500 and actual 10000.
                                If dr("PostInAccount") = "1" And dr("CalWithBill") = "1" Then
                                Else
                                    ActualRunningNetAmt = ActualRunningNetAmt + Val(dr("amount"))
                                End If

                            Case "TDS", "ADVANCE"
                            Case Else

                                RunningNetAmt = RunningNetAmt - Val(dr("amount"))

                                If dr("PostInAccount") = "1" And dr("CalWithBill") = "1" Then
                                Else
                                    ActualRunningNetAmt = ActualRunningNetAmt - Val(dr("amount"))
                                End If

                        End Select
                    Next
                End If

                ' Round-off example: running 1234.56 formats to 1235, so ROFF_AMT is 0.44. An
                ' actual amount of 1200.10 becomes 1200.54, and the final Math.Round gives 1201.
                ' The final Math.Round rounds halves away from zero, as ToString("0") does.
                If RoundOff Then

                    Dim RFRNT_AMT As Double = Val(RunningNetAmt.ToString("0"))

                    Dim ROFF_AMT As Double = RFRNT_AMT - RunningNetAmt

                    ActualRunningNetAmt = Val((ActualRunningNetAmt + ROFF_AMT).ToString(COMPANY_DESIMALS_FORMAT))

                    RunningNetAmt = Math.Round(RFRNT_AMT)
                    ACTUAL_NET_AMOUNT = Math.Round(ActualRunningNetAmt, MidpointRounding.AwayFromZero)
                Else

                    ' Without round-off, both totals are formatted with the company's decimals and
                    ' read back through Val.
                    ActualRunningNetAmt = Val(ActualRunningNetAmt.ToString(COMPANY_DESIMALS_FORMAT))

                    RunningNetAmt = Val(RunningNetAmt.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = ActualRunningNetAmt

                End If
            End If
            ' The bill's net is the return value; the actual net goes back through
            ' ACTUAL_NET_AMOUNT.
            CurrentBillNetAmt = RunningNetAmt

        Catch ex As Exception
            ' On failure 0 is returned, which UpdateNETAMOUNT treats as an invalid net amount.
            CurrentBillNetAmt = 0
            Exceptions(ex.Message, "GetCurrentBillNetAmt")
        Finally
            If Not IsNothing(myReader) Then
                myReader.Close()
            End If
        End Try

        Return CurrentBillNetAmt
    End Function

    Private Function GetAddLessDetails(ByVal pDesc As String) As DataRow()
        Dim sRetVal() As DataRow = Nothing
        Try
            ' Doubling each apostrophe lets a description that contains one match inside the
            ' filter's quotes.
            sRetVal = DTBLE_ADDLESS.Select("ALDescptn='" & pDesc.Replace("'", "''") & "'")
            ' With no match the user is told and an empty array is returned.
            If sRetVal.Length = 0 Then MessageBox.Show("Referred Add/Less description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDetails : Construction 1")
        End Try

        Return sRetVal
    End Function

    Private Function GetAddLessDetails(ByVal alid As Integer) As DataRow()
        Dim sRetVal() As DataRow = Nothing
        Try
            ' Looks the add/less up by its id. An unknown id shows the same message and returns an
            ' empty array.
            sRetVal = DTBLE_ADDLESS.Select("TrnasID=" & alid)
            If sRetVal.Length = 0 Then MessageBox.Show("Referred Add/Less description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessDetails : Construction 2")
        End Try

        Return sRetVal
    End Function

    Private Sub SavePaymentALSASTransaction(ByVal drow As DataRow, ByVal pVoucher As Integer,
                                            ByVal mbillno As String, ByVal mpartyid As Integer, ByVal mchequeno As String,
                                            ByVal mchequedt As Date, ByVal ptallied As String, ByVal mysqlcon As MySqlConnection)
        Dim hideAl As Boolean = False
        Try
            ' Only ADD shows the add/less line; every other behavior is passed as hidden.
            Dim mBehavior = drow("alBehavior").ToString.ToUpper()
            If mBehavior = "add".ToUpper Then
                hideAl = False
            Else
                hideAl = True
            End If

            ' The entry date comes from the currently selected cheque row, while the cheque date
            ' comes from the argument. The ledger account is the one linked to the add/less, and
            ' the row is tagged "PAAL".
            Services.SaveGARRETRATransaction(pVoucher,
                         drow("Billid"), mbillno, mpartyid,
                         GetALACID(drow("alid")), _coid, _mnuType,
                         Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)),
                         Val(drow("amt")),
                         0,
                         mchequeno,
                         mchequedt,
                         0,
                         0, 0, drow("remarks"),
                         ptallied, _UserID,
                         txt_Slip.Text,
                         Date.Parse(garretra_clearingdate),
                         "0",
                         Val(drow("alid")),
                         Val(drow("rateamount")),
                         Val(drow("onamount")), 0, 0,
                         _AcYear, hideAl, mysqlcon, 0, False, 0, False, 0, "", "PAAL", "", "", garretra_tallied1, CDate(garretra_clearingdate1), False, 0)

        Catch ex As Exception
            Exceptions(ex.Message, "SavePaymentALSASTransaction")
        End Try

    End Sub

    Private Function GetPaymentDetails(ByVal pbillid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim avQReader As MySqlDataReader = Nothing

        Dim TOT_AL As Double = 0
        Dim TOT_PAY As Double = 0
        Dim sPendingpayamount As Double = 0

        Dim sSQLc As String = ""
        Try
            With dt
                ' The table always gets these two Double columns and, on success, exactly one row.
                .Columns.Add("TOT_AL", GetType(Double))
                .Columns.Add("TOT_PAY", GetType(Double))
            End With

            ' TOT_AL sums ALOutPut over the bill's lines that carry an account. With no such line,
            ' GROUP BY returns no row at all and TOT_AL stays 0.
            sSQLc = "SELECT IFNULL(SUM(recdtrn_trans.ALOutPut),0) AS TOT_AL " &
                                "FROM recdtrn_trans " &
                                "WHERE (recdtrn_trans.`ALAccID`>0 AND recdtrn_trans.`BillID`=" & pbillid & ") " &
                                "GROUP BY recdtrn_trans.BillID;"

            Dim avQCmd = conn.CreateCommand
            avQCmd.CommandTimeout = conn.ConnectionTimeout
            avQCmd.CommandText = sSQLc
            avQReader = avQCmd.ExecuteReader
            While (avQReader.Read)
                TOT_AL = avQReader.GetDouble(0)
            End While
            If Not IsNothing(avQReader) Then
                avQReader.Close()
            End If

            ' A receipt line (TypeID -1) keeps its amount on the credit side.
            sSQLc = "SELECT IFNULL(SUM(recdtrn_trans.CrAmount),0) AS TOT_PAY " &
                                "FROM recdtrn_trans " &
                                "WHERE recdtrn_trans.TypeID =-1 AND (recdtrn_trans.BillID =" & pbillid & ") " &
                                "GROUP BY recdtrn_trans.BillID;"
            avQCmd.CommandText = sSQLc
            avQReader = avQCmd.ExecuteReader
            While (avQReader.Read)
                TOT_PAY = avQReader.GetDouble(0)
            End While
            If Not IsNothing(avQReader) Then
                avQReader.Close()
            End If

            ' PY_RECD_AMT is the bill's separately kept received amount. It is added to the
            ' receipt lines' total below.
            sSQLc = "SELECT PY_RECD_AMT FROM billmaster where (TrnasID=" & pbillid & ");"
            avQCmd.CommandText = sSQLc
            avQReader = avQCmd.ExecuteReader
            While (avQReader.Read)
                sPendingpayamount = avQReader.GetDouble(0)
            End While

            avQCmd.Dispose()
            Dim adtrow As DataRow = dt.NewRow
            adtrow("TOT_AL") = TOT_AL
            ' Example: PY_RECD_AMT 1000 and receipt lines of 2500 and 1500 give TOT_PAY 5000.
            adtrow("TOT_PAY") = sPendingpayamount + TOT_PAY
            dt.Rows.Add(adtrow)
            adtrow = Nothing

        Catch ex As Exception
            Exceptions(ex.Message, "GetPaymentDetails")
        Finally
            ' This also closes the third reader, which is not closed inside the Try.
            If Not IsNothing(avQReader) Then
                avQReader.Close()
            End If
        End Try
        Return dt
    End Function

    Private Sub UpdatePending(ByVal billid As Integer, ByVal mUpd As String, ByVal pAmt As Double, ByVal pALAmt As Double, ByVal RG_AMT As Double, ByVal mysqlcon As MySqlConnection)
        Dim sCmd As MySqlCommand = Nothing
        Dim sTrans As MySqlTransaction = Nothing
        Try
            sCmd = mysqlcon.CreateCommand
            ' The connection must already be open. The stored procedure runs inside its own
            ' transaction and is committed only when it succeeds.
            sTrans = mysqlcon.BeginTransaction()
            sCmd.CommandTimeout = mysqlcon.ConnectionTimeout
            sCmd.CommandType = CommandType.StoredProcedure
            sCmd.CommandText = "Update_bill_pending"
            sCmd.Transaction = sTrans
            ' The parameter names carry no @ prefix; they are bound by name to the procedure's
            ' parameters.
            sCmd.Parameters.AddWithValue("pRecPayAmount", pAmt)
            sCmd.Parameters.AddWithValue("pTOT_AL", pALAmt)
            sCmd.Parameters.AddWithValue("pUpd", mUpd)
            sCmd.Parameters.AddWithValue("pTrnasID", billid)
            sCmd.Parameters.AddWithValue("pRG_AMT", RG_AMT)
            sCmd.ExecuteNonQuery()
            sTrans.Commit()
        Catch ex As Exception
            ' On failure the transaction is rolled back, so the bill keeps its earlier pending
            ' figures.
            If sTrans IsNot Nothing Then sTrans.Rollback()
            Exceptions(ex.Message, "UpdatePending")
        Finally
            sCmd.Dispose()
        End Try
    End Sub

    Private Sub SetRemoveFlg(ByVal billid As Integer, ByVal pmysqlconn As MySql.Data.MySqlClient.MySqlConnection)
        Dim qrystr = "SELECT * FROM recdtrn_trans WHERE BillID=" & billid & ";"
        Dim dtG As DataTable = New DataTable
        Try
            Using da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, pmysqlconn)
                da.Fill(dtG)
            End Using
            ' The flag is '1' when the bill has any receipt line, or else any RG row, and '0' when
            ' it has neither.
            If dtG.Rows.Count > 0 Then
                qrystr = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";"
            Else
                ' Reset clears the first table's columns so the billrg fill starts from an empty
                ' schema.
                dtG.Reset()
                qrystr = "SELECT * FROM billrg WHERE BILLID=" & billid & ";"
                Using da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(qrystr, pmysqlconn)
                    da.Fill(dtG)
                End Using
                If dtG.Rows.Count > 0 Then
                    qrystr = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";"
                Else
                    qrystr = "UPDATE billmaster SET remv_flg='0' WHERE TrnasID=" & billid & ";"
                End If
            End If
            Services.ExecuteQuery(qrystr, True, pmysqlconn)
        Catch ex As Exception
            ' A failure leaves the flag unchanged and is not reported.
            Exit Sub
        Finally
            dtG.Dispose()
        End Try
    End Sub

    Private Function UpdateBill() As Boolean
        Dim sREtVAL As Boolean = False
        Dim sqlQryStr As String = ""
        ' The new party's group is written next to the party id in all three updates.
        Dim gcode As Integer = Services.GetAccountPartyGroupID(Val(txt_newparty.Tag), Nothing)

        ' Only GARRETRA rows whose MenuType falls in one of these three ranges are moved to
        ' the new party; other rows with the same BillID keep the old party.
        Dim menutype As String = " ((MenuType BETWEEN 101 AND 199) OR (MenuType BETWEEN 4101 AND 4199) OR (MenuType BETWEEN 6101 AND 6199)) "

        ' The three updates run in one transaction on their own connection; Close rolls back what
        ' was not committed, so a failed update leaves the bill and its ledger rows with the old party.
        Dim mconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mconn.Open()
            Dim tran As MySqlTransaction = mconn.BeginTransaction()

            'Update party code in master table
            sqlQryStr = "UPDATE billmaster SET AcTrnasID=" & Val(txt_newparty.Tag) & ", GCODE=" & gcode & " WHERE TrnasID=" & Val(txt_billno.Tag) & ";"
            ' Each update runs only when the one before it returned True, and the commit comes
            ' only after all three.
            If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                'Update Payment/Receipt Master linking/reference party
                sqlQryStr = "UPDATE GARRETRA SET RefAcTrnasID=" & Val(txt_newparty.Tag) & ",RefGCODE=" & gcode & " WHERE (BillID=" & Val(txt_billno.Tag) & ") AND (RecType=1) AND " & menutype & ";"
                If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                    'Update Payment/Receipt Entries
                    sqlQryStr = "UPDATE GARRETRA SET AcTrnasID=" & Val(txt_newparty.Tag) & ",GCODE=" & gcode & " WHERE (BillID=" & Val(txt_billno.Tag) & ") AND (RecType=2) AND " & menutype & ";"
                    If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                        tran.Commit()
                        sREtVAL = True
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBill")
        Finally
            mconn.Close()
        End Try
        Return sREtVAL
    End Function

    Private Function UpdateBill(ByVal preturnbillid As Integer) As Boolean
        Dim sREtVAL As Boolean = False
        Dim sqlQryStr As String = ""
        ' An empty party cell makes CInt throw. The catch reports it and False is returned.
        Dim newparty As Integer = CInt(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))
        Dim newpartygroup As Integer = Services.GetAccountPartyGroupID(newparty, Nothing)
        Dim menutype As String = " (MenuType BETWEEN 601 AND 699) "

        ' One transaction, as in UpdateBill above.
        Dim mconn As New MySqlConnection(Services.GetConnectionString)
        Try
            mconn.Open()
            Dim tran As MySqlTransaction = mconn.BeginTransaction()
            'Update master Table
            sqlQryStr = "UPDATE billmaster SET AcTrnasID=" & newparty & ", GCODE=" & newpartygroup & " WHERE TrnasID=" & preturnbillid & ";"
            If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                'Update Payment/Receipt Master linking/reference party
                sqlQryStr = "UPDATE GARRETRA SET Slips='" & MySqlHelper.EscapeString(txt_Slip.Text) & "',RefAcTrnasID=" & newparty & ",RefGCODE=" & newpartygroup & " WHERE (BillID=" & preturnbillid & ") AND (RecType=1) AND " & menutype & ";"
                If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                    'Update Payment/Receipt Entries
                    sqlQryStr = "UPDATE GARRETRA SET Slips='" & MySqlHelper.EscapeString(txt_Slip.Text) & "',AcTrnasID=" & newparty & ",GCODE=" & newpartygroup & " WHERE (BillID=" & preturnbillid & ") AND (RecType=2) AND " & menutype & ";"
                    If Services.ExecuteQuery(sqlQryStr, True, mconn) Then
                        tran.Commit()
                        sREtVAL = True
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBill")
        Finally
            mconn.Close()
        End Try
        Return sREtVAL
    End Function

#End Region

End Class
