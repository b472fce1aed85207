' Handles editing in the receipt's main grid, flx_main. BeforeEdit blocks most columns until the
' row has a party. StartEdit saves the party text so AfterEdit can restore it. AfterEdit checks
' the edited column, fills in related cells and moves the cursor to the next column. A bill number
' looks up its party, and a party change must match bills already in flx_bills_entries
' (IsPartyCanChange). An accepted amount either opens bill adjustment through LoadEntries or saves
' through btn_Save. A cheque number is checked by ValidateCheque, which can carry over the details
' of a returned cheque.
Imports accountLister.listerfrm
Imports accountLister.listerfrm.BillEnum
Imports C1.Win.C1FlexGrid
Imports printdilog
Imports GARRETRA.Options
Imports RaldaDor.Services
Imports GARRETRA.Validators
Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

#Region "  Main Entry Flex Events"

    ''' <summary>
    ''' Holds the Party cell's displayed text as it was when editing began. The party branch of
    ''' AfterEdit writes it back when the new party is rejected, because by then the cell already
    ''' holds the typed text.
    ''' </summary>
    Private _partyBeforeEdit As String = ""

    ''' <summary>
    ''' Only edits in the Party column refresh the saved text. Edits in other columns leave the last
    ''' captured value in place.
    ''' </summary>
    Private Sub flx_main_StartEditParty(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.StartEdit
        If e.Col = fcolMain.Party Then
            _partyBeforeEdit = flx_main.GetDataDisplay(e.Row, fcolMain.Party)
        End If
    End Sub

    ''' <summary>
    ''' Handles each edited column separately. Most branches end by setting flx_main.Col: e.Col + 1
    ''' to move on, e.Col + 2 to skip a column that was just filled, or e.Col to stay on a rejected
    ''' value.
    ''' </summary>
    Private Sub flx_main_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.AfterEdit
        Dim isDateselected As Boolean = False

        If e.Col = fcolMain.voucher Then
            ' Val turns blank or non-numeric text into 0, so those inputs are rejected the same
            ' way as zero or negative numbers.
            If Val(flx_main.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                MessageBox.Show("Invalid Voucher Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                flx_main(e.Row, e.Col) = 0
            Else
                ' Counts recdtrn rows with the same voucher number, menu type and company. The
                ' voucher whose id is in txt_Slip.Tag is excluded, so saving a voucher again does
                ' not flag its own number. Example: editing voucher id 55 with number 12 only
                ' clashes with another row that also has number 12.
                If Services.EntryExist("recdtrn", "VoucherNo=" & Val(flx_main.GetDataDisplay(e.Row, e.Col)) & " AND mnuType=" & _mnuType & " AND CompanyID=" & _coid & " AND TrnasID<>" & Val(txt_Slip.Tag), conn, False) > 0 Then
                    MessageBox.Show("Referred Voucher number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' On a duplicate, the number goes back to the value in the oldVoucher column
                    ' instead of being cleared.
                    flx_main(e.Row, e.Col) = flx_main.GetDataDisplay(e.Row, fcolMain.oldVoucher)
                Else
                    flx_main.Col = e.Col + 1
                End If
            End If
        ElseIf e.Col = fcolMain.BillNo Then
            ' A blank bill number or "0" means no bill, so the lookup is skipped and the cursor
            ' just moves on.
            If flx_main.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 AndAlso flx_main.GetDataDisplay(e.Row, e.Col).Trim <> "0" Then
                Dim dttbl As New DataTable

                Try
                    Dim bln_Grp_Co_Show_All_Bills As Boolean = False
                    ' Reads the option each time. When it is "1", SearchBill is told to include
                    ' bills from group companies.
                    Using OSave As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                        bln_Grp_Co_Show_All_Bills = (OSave.CO_SHWALL_GRPCO_BILLS() = "1")
                    End Using


                    ' Searches sale bills only, using the bill number in the grid's current row
                    ' (flx_main.Row).
                    dttbl = Services.SearchBill(flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo), _
                                                                 Fetch.BillTypes.SaleBill, _coid, conn, bln_Grp_Co_Show_All_Bills, False, 0, False, False).Tables(0)

                    ' Handles three cases: no match, exactly one match, or several matches.
                    If dttbl.Rows.Count = 0 Then
                        MessageBox.Show("Referred Bill, " & flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo) & " does not exist.", _
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' With no match, the party is cleared and the bill is reset to "0", so the
                        ' row does not keep a party linked to a bill that was not found.
                        flx_main(e.Row, fcolMain.Party) = ""
                        flx_main(e.Row, fcolMain.partyid) = 0
                        flx_main(e.Row, fcolMain.BillNo) = "0"

                        flx_main.Col = e.Col + 1

                    ElseIf dttbl.Rows.Count = 1 Then
                        ' With exactly one match, the party id, party name and bill are copied
                        ' from it. The cursor then moves two columns on.
                        For Each dr As DataRow In dttbl.Rows
                            flx_main(e.Row, fcolMain.partyid) = dr("AccTransID")
                            flx_main(e.Row, fcolMain.Party) = dr("AcName")

                            flx_main(e.Row, fcolMain.BillNo) = dr("Bill")
                        Next
                        flx_main.Col = e.Col + 2

                    Else
                        ' With several matches, a lister opens for sales bills, filtered by the
                        ' typed text. Each row it returns overwrites the party and bill cells, so
                        ' the last row wins. If the lister returns no rows, the typed value stays
                        ' and the cursor does not move.
                        Dim dg As New DataTable
                        Dim lister As New accountLister.listerfrm
                        Try
                            dg = lister.LoadLister(MdiParent, _
                           accountLister.listerfrm.ListerEnum.ALLENTITES, _
                           flx_main.GetDataDisplay(e.Row, e.Col).Trim, COMPANY_DESIMALS_FORMAT, _
                           _coid, conn, 0, "", accountLister.listerfrm.BillEnum.SALES, "", accountLister.listerfrm.BillStatEnum.ALLBILLS, False, _
                           False, _AcYear, False, False, False)

                            For Each dr As DataRow In dg.Rows

                                flx_main(e.Row, fcolMain.partyid) = dr("TrnasID")
                                flx_main(e.Row, fcolMain.Party) = dr("Account")

                                flx_main(e.Row, fcolMain.BillNo) = dr("Bill")

                                flx_main.Col = e.Col + 2
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Finally
                            ' The lister and its table are disposed in Finally whether or not a
                            ' bill was picked.
                            dg.Dispose()
                            lister.Dispose()
                        End Try
                    End If
                Catch ex As Exception
                    Exceptions(ex.Message, "flx_Entry_AfterEdit:Search Bill")
                Finally
                    dttbl.Dispose()
                End Try
            Else
                flx_main.Col = e.Col + 1
            End If

        ElseIf e.Col = fcolMain.dates Then
            isDateselected = False

            ' ValidateDate checks the date against the company's transaction-date rules. If it
            ' fails, the cursor stays on the date column.
            If Not ValidateDate(flx_main.GetDataDisplay(e.Row, e.Col)) Then
                flx_main.Col = e.Col
            ElseIf DateTime.Parse(flx_main.GetDataDisplay(e.Row, e.Col)).DayOfWeek = DayOfWeek.Sunday Then
                If MessageBox.Show("Your selected day of date is Sunday. Are you sure you want to continue?", My.Application.Info.Title, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    flx_main.Col = e.Col + 1
                    isDateselected = True
                End If
            Else
                flx_main.Col = e.Col + 1
                isDateselected = True
            End If

            ' Only after a date is accepted, and only when option CO_REC_VH_CL_DT_SME is "1", the
            ' header DateMaskedBox is set to the row's date.
            If isDateselected = True Then
                Using oSave As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                    If oSave.CO_REC_VH_CL_DT_SME() = "1" Then
                        DateMaskedBox.Text = flx_main.GetDataDisplay(e.Row, fcolMain.dates)
                    End If
                End Using
            End If
        ElseIf e.Col = fcolMain.Party Then
            ' The partyid cell has not been edited yet, so it still holds the previous id. The
            ' previous name comes from the text saved at StartEdit.
            Dim oldPartyid As Integer = Val(flx_main.GetDataDisplay(e.Row, fcolMain.partyid))
            Dim oldParty As String = _partyBeforeEdit

            Dim dttbl As New DataTable
            Try
                ' Passes the typed text to the party lister and uses only the first row returned.
                ' If no rows come back, the cell keeps the typed text.
                dttbl = ShowPartyLister(flx_main.GetDataDisplay(e.Row, e.Col))
                If dttbl.Rows.Count > 0 Then
                    ' The new party is checked against bills already entered for adjustment. If it
                    ' is rejected, the old id and name are restored together so they stay
                    ' consistent.
                    If IsPartyCanChange(dttbl.Rows(0)("TrnasID")) = True Then
                        flx_main(e.Row, fcolMain.partyid) = dttbl.Rows(0)("TrnasID")
                        flx_main(e.Row, fcolMain.Party) = dttbl.Rows(0)("Account")

                        flx_main.Col = e.Col + 1
                    Else
                        MessageBox.Show("Invalid party account. Check the party of the selected bills.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        flx_main(e.Row, fcolMain.partyid) = oldPartyid
                        flx_main(e.Row, fcolMain.Party) = oldParty
                    End If
                End If
                ' AutoSizeRow runs whether the party was accepted or restored, so the row height
                ' fits whichever name is shown.
                flx_main.AutoSizeRow(e.Row)
            Catch ex As Exception
                Exceptions(ex.Message, "flx_Entry_AfterEdit : ShowPartyLister")
            Finally
                dttbl.Dispose()
            End Try

        ElseIf e.Col = fcolMain.amt Then
            ' Applies only when the main account in txt_mainac.Tag is a cash account. An amount
            ' above 10000 then needs confirmation. Answering No sets the amount to 0 and exits,
            ' skipping the date and adjustment steps below.
            If Services.GetAccountTransactionType(Val(txt_mainac.Tag), conn) = ACCOUNTTRTYPES.CASH Then
                If Val(flx_main.GetDataDisplay(e.Row, fcolMain.amt)) > 10000 Then
                    If MessageBox.Show("The amount exceeds 10000/-." & vbNewLine & _
                               "Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                        flx_main(e.Row, e.Col) = 0
                        flx_main.Col = e.Col
                        Exit Sub
                    End If
                End If
            End If
            ' The amount is processed only if the row's date is valid. Otherwise the cursor is
            ' sent back to the date column.
            If ValidateDate(flx_main.GetDataDisplay(e.Row, fcolMain.dates)) = True Then
                ErrProvdr.SetError(DateMaskedBox, "")
                ' A chqret_vhid of 0 means the row is not re-presenting a returned cheque. A
                ' nonzero value skips the adjustment question, sets adjbill to "0" and saves at
                ' once.
                If Val(flx_main(e.Row, fcolMain.chqret_vhid)) = 0 Then
                    'get adjust bills option
                    If Val(flx_main.GetDataDisplay(e.Row, e.Col)) > 0 Then
                        ' The default answer is Yes when a bill number is entered, otherwise No ("0" is no bill).
                        If MessageBox.Show("Do you want to adjust this payment with any Bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                           IIf(flx_main.GetDataDisplay(e.Row, fcolMain.BillNo).Trim.Length > 0 AndAlso flx_main.GetDataDisplay(e.Row, fcolMain.BillNo).Trim <> "0", MessageBoxDefaultButton.Button1, MessageBoxDefaultButton.Button2)) = Windows.Forms.DialogResult.Yes Then
                            ' Answering Yes marks the row as adjusting and opens the bill entries
                            ' for this row's rowid.
                            flx_main(e.Row, fcolMain.adjbill) = "1"
                            LoadEntries(flx_main.GetDataDisplay(e.Row, fcolMain.rowid))
                        Else
                            ' Answering No still marks the row as adjusting if flx_bills_entries
                            ' has rows after row 0, so earlier adjustments are kept. Otherwise
                            ' adjbill is "0".
                            If flx_bills_entries.Rows.Count > 1 Then
                                flx_main(e.Row, fcolMain.adjbill) = "1"
                            Else
                                flx_main(e.Row, fcolMain.adjbill) = "0"
                            End If

                            ' Remarks containing only spaces are replaced with an empty string
                            ' before the save.
                            If Not flx_main.GetDataDisplay(e.Row, fcolMain.remarks).Trim.Length > 0 Then
                                flx_main(e.Row, fcolMain.remarks) = ""
                            End If
                            ' Saving is triggered from here, so entering a valid amount is what
                            ' completes a row.
                            btn_Save.PerformClick()

                        End If
                    Else
                        ' A zero or non-numeric amount only shows a message. Nothing is saved and
                        ' the cursor does not move.
                        MessageBox.Show("Invalid amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    flx_main(e.Row, fcolMain.adjbill) = "0"
                    btn_Save.PerformClick()
                End If
            Else
                flx_main.Col = fcolMain.dates
            End If

        ElseIf e.Col = fcolMain.dates Then
            If DateTime.Parse(flx_main.GetDataDisplay(e.Row, e.Col)).DayOfWeek = DayOfWeek.Sunday Then
                If MessageBox.Show("Your selected day of date is Sunday. Are you sure you want to continue?", My.Application.Info.Title, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    flx_main.Col = e.Col + 1
                End If
            Else
                flx_main.Col = e.Col + 1
            End If
        ElseIf e.Col = fcolMain.remarks Then
            ' Copies the remarks into user_remk, then sends the cursor back to the amount column.
            ' Confirming the amount there starts the save flow.
            flx_main(e.Row, fcolMain.user_remk) = flx_main.GetDataDisplay(e.Row, fcolMain.remarks)
            flx_main.Col = fcolMain.amt

        ElseIf e.Col = fcolMain.bank Then
            ' After the bank column, the cursor jumps to remarks instead of the next column.
            flx_main.Col = fcolMain.remarks
        ElseIf e.Col = fcolMain.chqno Then
            'check for cheque already exists for the same party
            'whether it's adjusted or not
            If IsNumeric(flx_main.GetDataDisplay(e.Row, fcolMain.chqno)) = True Then
                Dim chqRetVhid As Long = 0

                Dim chqAmount As Double = 0
                Dim chqRemarks As String = ""

                ' Returns the id of an existing receipt with the same cheque number and party,
                ' excluding this row's trid. When that cheque was returned, it also fills the
                ' returned voucher id, amount and remarks through the ByRef arguments.
                Dim iExistVhid As Integer = ValidateCheque(flx_main.GetDataDisplay(e.Row, fcolMain.chqno).Trim, Val(flx_main.GetDataDisplay(e.Row, fcolMain.trid)), chqRetVhid, chqAmount, chqRemarks, Val(flx_main.GetDataDisplay(e.Row, fcolMain.partyid)))

                If iExistVhid > 0 Then

                    ' If the cheque exists but was not returned, its details are shown and the
                    ' cursor stays on the cheque column.
                    If chqRetVhid = 0 Then
                        ShowChequeInfo(True, flx_main.GetDataDisplay(e.Row, fcolMain.chqno), iExistVhid)
                    Else
                        ' Answering Yes copies the returned voucher's id, remarks and amount (two
                        ' decimals) into the row, sets adjbill to "0" and saves. Because
                        ' chqret_vhid is now set, later amount edits save directly. Answering No
                        ' clears these cells and sets the amount to 0.00.
                        If MessageBox.Show("You are about to representing the returned cheque." & vbNewLine & _
                                         "Are you sure you want to transfer adjustments to this voucher from returned cheque voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                            flx_main(e.Row, fcolMain.chqret_vhid) = chqRetVhid
                            flx_main(e.Row, fcolMain.remarks) = chqRemarks
                            flx_main(e.Row, fcolMain.user_remk) = chqRemarks
                            flx_main(e.Row, fcolMain.amt) = chqAmount.ToString("0.00")

                            flx_main(e.Row, fcolMain.adjbill) = "0"

                            btn_Save.PerformClick()

                        Else
                            flx_main(e.Row, fcolMain.chqret_vhid) = 0
                            flx_main(e.Row, fcolMain.chqno) = ""
                            flx_main(e.Row, fcolMain.remarks) = ""
                            flx_main(e.Row, fcolMain.user_remk) = ""
                            flx_main(e.Row, fcolMain.amt) = (0).ToString("0.00")

                        End If
                    End If
                Else
                    flx_main.Col = e.Col + 1
                End If
            Else
                flx_main.Col = e.Col + 1
            End If
        Else
            ' Any column not handled above simply moves the cursor one column on.
            flx_main.Col = flx_main.Col + 1
            If isDateselected = True Then
                Using oSave As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                    If oSave.CO_REC_VH_CL_DT_SME() = "1" Then
                        DateMaskedBox.Text = flx_main.GetDataDisplay(e.Row, fcolMain.dates)
                    End If
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Joins the Billid of each flx_bills_entries row from row 1 onward into a list. Returns True
    ''' if at least one of those bills belongs to partyid, or if there are no bill rows. Returns
    ''' False when no bill matches or the query fails. Example: bill ids 7 and 9 give "7,9", and the
    ''' query checks whether bill 7 or bill 9 has AcTrnasID equal to partyid.
    ''' </summary>
    Private Function IsPartyCanChange(ByVal partyid As Integer) As Boolean
        IsPartyCanChange = False
        Dim Sql As String = ""

        Dim dttar As New DataTable
        Dim strBillsIds As String = ""
        Try
            With flx_bills_entries
                For i As Integer = 1 To .Rows.Count - 1
                    ' Val keeps each id numeric, so a blank Billid becomes 0.
                    strBillsIds &= Val(.GetDataDisplay(i, fcolbills.Billid)) & ","
                Next
                If strBillsIds.Trim.Length > 0 Then
                    ' Drops the trailing comma that the loop leaves after the last id.
                    strBillsIds = Mid(strBillsIds, 1, strBillsIds.Length - 1)

                    Sql = "select * from billmaster where TrnasID in (" & strBillsIds & ") and (AcTrnasID=" & partyid & ");"

                    dttar = Services.ExecuteQuery(Sql, conn).Tables(0)
                    If dttar.Rows.Count > 0 Then
                        IsPartyCanChange = True
                    End If
                Else
                    IsPartyCanChange = True
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "IsPartyCanChange")
        Finally
            dttar.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Searches receipts with mnuType 401–499 in this company for the same cheque number and party,
    ''' excluding voucher vhid. The outputs are reset first so the caller never sees old values.
    ''' Returns 0 when there is no match or when an error occurs before any row is read.
    ''' </summary>
    Private Function ValidateCheque(ByVal chqno As String, ByVal vhid As Integer, ByRef chqRetVhid As Long, ByRef ChqAmount As Double, ByRef sRemark As String, ByVal iPartyID As Integer) As Long
        ValidateCheque = 0

        Dim Sql As String = ""
        Dim dtbl As New DataTable
        Dim dtblRet As New DataTable

        Try
            ChqAmount = 0
            chqRetVhid = 0
            sRemark = ""
            Sql = "select TrnasID,CHQ_RET from recdtrn where (recdtrn.mnuType BETWEEN 401 AND 499)" & _
                          " and (recdtrn.CHQ_NO='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(chqno) & "') and (recdtrn.AcTransID=" & iPartyID & ")" & _
                          " and (recdtrn.CompanyID=" & _coid.ToString & ") and (recdtrn.TrnasID<>" & vhid & ") order by recdtrn.TrnasID;"

            dtbl = Services.ExecuteQuery(Sql, conn).Tables(0)
            If dtbl.Rows.Count > 0 Then
                For Each rw As DataRow In dtbl.Rows
                    ' Rows come back in ascending TrnasID order and each one overwrites the
                    ' result, so the highest matching id is returned.
                    ValidateCheque = Val(rw.Item("TrnasID"))
                    ' chqRetVhid is reset for rows that are not returned, so it ends nonzero only
                    ' if the highest-id match has CHQ_RET = 1.
                    If Val(rw.Item("CHQ_RET")) = 1 Then
                        Sql = "select trnasid,Amount,Remarks from recdtrn where (recdtrn.mnutype between 401 and 499)" & _
                              " and (recdtrn.CHQ_NO='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(chqno) & "') AND (recdtrn.AcTransID=" & iPartyID & ") and (recdtrn.CHQ_RET='1') and (recdtrn.CompanyID=" & _coid.ToString & ")" & _
                              " and (recdtrn.TrnasID<>" & vhid & ") order by TransDate desc;"
                        ' The second query takes the most recent returned voucher by TransDate.
                        ' Its id can differ from the id this function returns.
                        dtblRet = Services.ExecuteQuery(Sql, conn).Tables(0)
                        If dtblRet.Rows.Count > 0 Then
                            chqRetVhid = Val(dtblRet.Rows(0).Item("TrnasID"))
                            ChqAmount = Val(dtblRet.Rows(0).Item("Amount"))
                            sRemark = dtblRet.Rows(0).Item("Remarks")
                        End If

                    Else
                        chqRetVhid = 0
                    End If
                Next
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ValidateCheque")
        Finally

            dtbl.Dispose()
            dtblRet.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Calls the shared transaction-date validator for this company and menu type. Returns False if
    ''' the call throws.
    ''' </summary>
    Private Function ValidateDate(ByVal pValue As String) As Boolean
        ValidateDate = False
        Try
            ValidateDate = validator.ValidateTrasactionDate(pValue, _coid, conn, _mnuType, True, False, True)
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateDate")
        End Try
    End Function
    ''' <summary>
    ''' If flx_bills_entries has only row 0, a new row for pRowid is appended. Otherwise the current
    ''' main row's party is compared with the party in bills row 1. If they differ and the user
    ''' confirms, Rows.Count = 1 removes every entry row before a new one is added. If the user
    ''' declines, focus returns to the main grid and the entries stay as they are.
    ''' </summary>
    Private Sub LoadEntries(ByVal pRowid As Integer)
        Try
            If flx_bills_entries.Rows.Count = 1 Then
                InsertNewRowAtLast(flx_bills_entries, pRowid)
            Else
                If Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid)) <> Val(flx_bills_entries.GetDataDisplay(1, fcolbills.partyid)) Then
                    If MessageBox.Show("Party has changed. Selected bill entries will be cleared." & vbNewLine & _
                                       "Are you sure you want to clear?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        flx_bills_entries.Rows.Count = 1
                        InsertNewRowAtLast(flx_bills_entries, pRowid)
                        flx_bills_entries.Focus()
                    Else
                        flx_main.Focus()
                    End If
                Else
                    ' When the party is unchanged, focus goes to the first entry's bno column so
                    ' the user can continue adjusting.
                    flx_bills_entries.Row = 1
                    flx_bills_entries.Col = fcolbills.bno
                    flx_bills_entries.Focus()
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadEntries")
        Finally
            ' The cursor is reset in Finally, whichever path was taken.
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' BillNo and Party can always be edited, since they are how a party gets set. Editing the date
    ''' column sends a period keystroke to the editor as it opens. Every other column is cancelled
    ''' while the row's partyid is 0.
    ''' </summary>
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.BeforeEdit
        With flx_main
            Select Case e.Col
                Case fcolMain.BillNo, fcolMain.Party

                Case fcolMain.dates
                    SendKeys.Send("{.}")

                Case Else
                    If Val(.GetDataDisplay(e.Row, fcolMain.partyid)) = 0 Then
                        e.Cancel = True
                    End If
            End Select
        End With
    End Sub
#End Region
End Class
