' Handles edits in the payment voucher's main grid: it checks each value the user enters and moves
' the cursor to the next column they need to fill. flx_main_StartEditParty stores the party text
' before an edit starts, so that flx_main_AfterEdit can put it back when IsPartyCanChange rejects
' a new party that doesn't match the bills listed in flx_bills_entries. The AfterEdit handler
' branches on the edited column, and each of the voucher, bill, party, amount, date, remarks and
' cheque columns has its own database lookup or check through Services and conn. ValidateCheque
' finds earlier vouchers that used the same cheque number on the same main account and reports a
' returned-cheque voucher, which the cheque branch can copy into the row. The amount and cheque
' branches can click btn_Save themselves, so finishing those entries saves the voucher at once.
Imports GARRETRA.Options
Imports GARRETRA.Common
Imports GARRETRA.Common.Common


Imports RaldaDor

Imports System.Windows.Forms.TextBox

Imports AccountLister
Imports C1.Win.C1FlexGrid.CellMergeEnum
Imports C1.Win.C1FlexGrid.FlexDataSource

Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Party display text captured when an edit of the party column starts; the party branch of
    ''' flx_main_AfterEdit writes it back when the newly chosen party is rejected.
    ''' </summary>
    Private _partyBeforeEdit As String = ""

    ''' <summary>
    ''' Only party-column edits update the stored text, so it always holds the value from the most
    ''' recent party edit.
    ''' </summary>
    Private Sub flx_main_StartEditParty(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.StartEdit
        If e.Col = fcolMain.Party Then
            _partyBeforeEdit = flx_main.GetDataDisplay(e.Row, fcolMain.Party)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the given party may be set on the row: either flx_bills_entries has no
    ''' bill rows, or at least one listed bill has that party as its AcTrnasID in billmaster.
    ''' Example: bills 12 and 15 listed with partyid 7 gives TrnasID in (12,15) and AcTrnasID=7, and
    ''' any returned row allows the change. If an exception occurs, the error is reported and False
    ''' is returned.
    ''' </summary>
    Private Function IsPartyCanChange(ByVal partyid As Integer) As Boolean
        Dim res As Boolean = False
        Dim sql As String = ""
        Dim dtparty As New DataTable
        Dim allbillsid As String = ""
        Try
            ' Row 0 is the header, so data starts at row 1; Val turns a blank or non-numeric bill
            ' id into 0 in the list.
            For i = 1 To flx_bills_entries.Rows.Count - 1
                allbillsid = allbillsid & Val(flx_bills_entries.GetDataDisplay(i, fcolbills.Billid)) & ","
            Next
            If allbillsid.Trim.Length > 0 Then
                ' Removes the trailing comma the loop leaves, so "12,15," becomes "12,15".
                allbillsid = Mid(allbillsid, 1, allbillsid.Length - 1)
                sql = "select * from billmaster where TrnasID in (" & allbillsid & ") and (AcTrnasID=" & partyid & ");"
                dtparty = Services.ExecuteQuery(sql, conn).Tables(0)

                res = dtparty.Rows.Count > 0
            Else
                ' With only the header row there are no bills to conflict with, so any party is
                ' accepted.
                res = True
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "IsPartyCanChange")
        Finally
            dtparty.Dispose()
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Returns the TrnasID of the last matching recdtrn voucher (ordered by TrnasID) with mnuType
    ''' between 301 and 399, the same cheque number, main account (txt_mainac.Tag) and company,
    ''' excluding vhid itself; returns 0 when nothing matches or the query fails. The ByRef outputs
    ''' are reset first and filled only when a matching voucher has CHQ_RET = 1.
    ''' </summary>
    Private Function ValidateCheque(ByVal chqno As String, ByVal vhid As Integer, ByRef chqRetVhid As Long, ByRef ChqAmount As Double, ByRef sRemark As String) As Long
        Dim vhno As Long = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim dt1 As New DataTable

        Try
            ChqAmount = 0 : chqRetVhid = 0 : sRemark = ""
            ' The cheque number is escaped before it goes into the SQL text, and Nothing is
            ' treated as an empty string.
            Dim chqnoSql As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(chqno, ""))
            sql = "select TrnasID,CHQ_RET from recdtrn where (recdtrn.mnuType BETWEEN 301 AND 399) and (recdtrn.CHQ_NO='" & chqnoSql & "') and (recdtrn.mnuAcTransID=" & Val(txt_mainac.Tag) & ") and (recdtrn.CompanyID=" & _coid.ToString & ") and (recdtrn.TrnasID<>" & vhid & ") order by recdtrn.TrnasID;"
            dt = Services.ExecuteQuery(sql, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                ' Each row overwrites vhno, and a row without CHQ_RET = 1 resets chqRetVhid to 0,
                ' so only the last row decides both. Example: rows 40 (CHQ_RET 1) then 52 (CHQ_RET
                ' 0) give vhno 52 and chqRetVhid 0.
                For a1 As Integer = 0 To dt.Rows.Count - 1
                    vhno = Val(dt.Rows(a1)("TrnasID"))
                    If Val(dt.Rows(a1)("CHQ_RET")) = 1 Then
                        ' Takes the newest returned-cheque voucher by TransDate, whichever loop
                        ' row triggered the query, so the id, amount and remarks come from that
                        ' newest entry.
                        sql = "select trnasid,Amount,Remarks from recdtrn where (recdtrn.mnutype between 301 and 399) and (recdtrn.CHQ_NO='" & chqnoSql & "') AND (recdtrn.mnuAcTransID=" & Val(txt_mainac.Tag) & ") and (recdtrn.CHQ_RET='1') and (recdtrn.CompanyID=" & _coid.ToString & ") and (recdtrn.TrnasID<>" & vhid & ") order by TransDate desc;"
                        dt1 = Services.ExecuteQuery(sql, conn).Tables(0)
                        If dt1.Rows.Count > 0 Then
                            chqRetVhid = Val(dt1.Rows(0)("TrnasID"))
                            ChqAmount = Val(dt1.Rows(0)("Amount"))
                            sRemark = dt1.Rows(0)("Remarks")
                        End If
                    Else
                        chqRetVhid = 0
                    End If
                Next
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "ValidateCheque")
        Finally
            dt.Dispose()
            dt1.Dispose()
        End Try
        Return vhno
    End Function

    ''' <summary>
    ''' Branches on the edited column and sets flx_main.Col to steer the cursor. The +1/+2/+3
    ''' offsets in the bill and party branches both land on or skip the acalias column, which relies
    ''' on fcolMain placing Party right after BillNo and acalias right after Party.
    ''' </summary>
    Private Sub flx_main_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.AfterEdit
        Dim sAlias As String = ""
        Dim moveNext As Boolean = False

        If e.Col = fcolMain.voucher Then
            ' A zero, negative or non-numeric voucher number is refused and the cell is reset to
            ' 0.
            If Val(flx_main.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                MessageBox.Show("Invalid Voucher Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                flx_main.Item(e.Row, e.Col) = 0
            ElseIf Services.EntryExist("recdtrn", "VoucherNo=" & Val(flx_main.GetDataDisplay(e.Row, e.Col)) & " AND mnuType=" & _mnuType & " AND CompanyID=" & _coid & " AND TrnasID<>" & Val(txt_Slip.Tag), conn, False) > 0 Then
                MessageBox.Show("Referred Voucher number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                flx_main.Item(e.Row, e.Col) = flx_main.GetDataDisplay(e.Row, fcolMain.oldVoucher)
            Else
                flx_main.Col = e.Col + 1
            End If
        ElseIf e.Col = fcolMain.BillNo Then
            ' A blank or "0" bill number just moves on; any other text is searched as a purchase
            ' bill.
            If flx_main.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 AndAlso flx_main.GetDataDisplay(e.Row, e.Col).Trim <> "0" Then
                Dim dt As New DataTable
                Try
                    Dim showHinwAgnstBillBalanceAmount As Boolean = False
                    Dim showGroupBills As Boolean = False
                    ' Both option flags count as on only when equal to "1"; they go to the bill
                    ' search here and to the lister if several bills match.
                    Using GetOption As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                        showGroupBills = GetOption.CO_SHWALL_GRPCO_BILLS = "1"
                        showHinwAgnstBillBalanceAmount = GetOption.CO_PAY_SHOW_HINW_BIL = "1"
                    End Using
                    dt = Services.SearchBill(flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo), RaldaDor.Services.Fetch.BillTypes.PurchaseBill, _coid, conn,
                                             showGroupBills, showHinwAgnstBillBalanceAmount, 0, True, False).Tables(0)
                    ' No match clears the row's party, party id and alias and resets the bill
                    ' number to "0".
                    If dt.Rows.Count = 0 Then
                        MessageBox.Show("Referred Bill, " & flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo) & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        flx_main.Item(e.Row, fcolMain.Party) = ""
                        flx_main.Item(e.Row, fcolMain.partyid) = 0
                        flx_main.Item(e.Row, fcolMain.BillNo) = "0"
                        flx_main.Item(e.Row, fcolMain.acalias) = ""
                        flx_main.Col = e.Col + 1
                    ElseIf dt.Rows.Count = 1 Then
                        For Each dr As DataRow In dt.Rows
                            flx_main.Item(e.Row, fcolMain.partyid) = dr("AccTransID")
                            flx_main.Item(e.Row, fcolMain.Party) = dr("AcName")
                            flx_main.Item(e.Row, fcolMain.BillNo) = dr("Bill")
                            flx_main.Item(e.Row, fcolMain.remarks) = ""
                            sAlias = GetAcAlias(dr("AccTransID"))
                            ' An empty GetAcAlias result or "|" means there is no alias choice, so
                            ' the account name becomes the alias and the cursor skips past the
                            ' alias column; otherwise the result becomes that cell's combo list
                            ' and the cursor stops there.
                            If sAlias.Trim.Length > 0 Then
                                If sAlias.Trim = "|" Then
                                    flx_main.Item(e.Row, fcolMain.acalias) = dr("AcName")
                                    flx_main.Col = e.Col + 3
                                Else
                                    flx_main.GetCellRange(e.Row, fcolMain.acalias).StyleNew.ComboList = sAlias
                                    flx_main.Col = e.Col + 2
                                End If
                            Else
                                flx_main.Item(e.Row, fcolMain.acalias) = dr("AcName")
                                flx_main.Col = e.Col + 3
                            End If
                        Next
                    Else
                        ' The lister is opened for SUNDRY_CREDITORS and pre-filtered by the typed
                        ' bill text; each row it returns is written to the same cells, so with
                        ' several rows the last one wins.
                        Dim dtAccTrans As New DataTable
                        Dim dtLister As New accountLister.listerfrm
                        Dim searchSubBills As Boolean = False
                        Try
                            With dtLister
                                dtAccTrans = .LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.SUNDRY_CREDITORS, flx_main.GetDataDisplay(e.Row, e.Col).Trim, COMPANY_DESIMALS_FORMAT, _coid, conn, 0, "", accountLister.listerfrm.BillEnum.NON_GROUP_SUB, "", accountLister.listerfrm.BillStatEnum.ALL_BILLS, searchSubBills, False, _AcYear, False, False, showHinwAgnstBillBalanceAmount)
                            End With
                            For Each dr As DataRow In dtAccTrans.Rows
                                flx_main.Item(e.Row, fcolMain.partyid) = dr("TrnasID")
                                flx_main.Item(e.Row, fcolMain.Party) = dr("account")
                                flx_main.Item(e.Row, fcolMain.BillNo) = dr("Bill")
                                flx_main.Item(e.Row, fcolMain.remarks) = ""
                                sAlias = GetAcAlias(dr("TrnasID"))
                                If sAlias.Trim.Length > 0 Then
                                    If sAlias.Trim = "|" Then
                                        flx_main.Item(e.Row, fcolMain.acalias) = dr("account")
                                        flx_main.Col = e.Col + 3
                                    Else
                                        flx_main.GetCellRange(e.Row, fcolMain.acalias).StyleNew.ComboList = sAlias
                                        flx_main.Col = e.Col + 2
                                    End If
                                Else
                                    flx_main.Item(e.Row, fcolMain.acalias) = dr("account")
                                    flx_main.Col = e.Col + 3
                                End If
                            Next
                        Catch ex As Exception
                            ' Lister failures are shown in a Bill Loader message box here instead
                            ' of going through Exceptions.
                            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Finally
                            dtAccTrans.Dispose()
                            dtLister.Dispose()
                        End Try
                    End If
                Catch ex As Exception
                    Call Exceptions(ex.Message, "flx_Entry_AfterEdit:Search Bill")
                Finally
                    dt.Dispose()
                End Try
            Else
                flx_main.Col = e.Col + 1
            End If
        ElseIf e.Col = fcolMain.Party Then
            ' The current party id and the pre-edit party text are kept so that a rejected choice
            ' can be restored.
            Dim pid As Integer = Val(flx_main.GetDataDisplay(e.Row, fcolMain.partyid)) 'partyid
            Dim paty As String = _partyBeforeEdit
            Dim dtLister As New DataTable
            Try
                ' The lister searches on the typed text and only its first row is used; if it
                ' returns no rows, the typed text stays in the cell and the cursor does not move.
                dtLister = ShowPartyLister(flx_main.GetDataDisplay(e.Row, e.Col))
                If dtLister.Rows.Count > 0 Then
                    ' The chosen party must agree with the bills already listed in
                    ' flx_bills_entries.
                    If IsPartyCanChange(dtLister.Rows(0)("TrnasID")) Then
                        flx_main.Item(e.Row, fcolMain.partyid) = dtLister.Rows(0)("TrnasID")
                        flx_main.Item(e.Row, fcolMain.Party) = dtLister.Rows(0)("Account")
                        sAlias = GetAcAlias(dtLister.Rows(0)("TrnasID"))
                        If sAlias.Trim.Length > 0 Then
                            If sAlias.Trim = "|" Then
                                flx_main.Item(e.Row, fcolMain.acalias) = dtLister.Rows(0)("Account")
                                flx_main.Col = e.Col + 2
                            Else
                                flx_main.GetCellRange(e.Row, fcolMain.acalias).StyleNew.ComboList = sAlias
                                flx_main.Col = e.Col + 1
                            End If
                        Else
                            flx_main.Item(e.Row, fcolMain.acalias) = dtLister.Rows(0)("Account")
                            flx_main.Col = e.Col + 2
                        End If
                    Else
                        MessageBox.Show("Invalid party account. Check the party of the selected bills.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        flx_main.Item(e.Row, fcolMain.partyid) = pid
                        flx_main.Item(e.Row, fcolMain.Party) = paty
                    End If
                    ' Refits the row height to the text now in the cell.
                    flx_main.AutoSizeRow(e.Row)
                End If
            Catch ex As Exception
                Call Exceptions(ex.Message, "flx_Entry_AfterEdit : ShowPartyLister")
            Finally
                dtLister.Dispose()
            End Try
        ElseIf e.Col = fcolMain.amt Then
            ' The amount is handled only when the row's date is valid; otherwise the cursor is
            ' sent back to the date column.
            If ValidateDate(flx_main.GetDataDisplay(e.Row, fcolMain.dates)) Then 'This has validated date?
                ErrProvdr.SetError(DateMaskedTextBox2, "")
                If Val(flx_main.GetDataDisplay(e.Row, e.Col)) > 0 Then
                    ' A row that re-presents a returned cheque (nonzero chqret_vhid) skips bill
                    ' adjustment and is saved at once.
                    If Val(flx_main.Item(e.Row, fcolMain.chqret_vhid)) <> 0 Then
                        flx_main.Item(e.Row, fcolMain.adjbill) = "0"
                        btn_Save.PerformClick()
                    Else
                        ' Yes is the default button when a bill number is present, and No
                        ' otherwise.
                        If MessageBox.Show("Do you want to adjust this payment with any Bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(IIf(flx_main.GetDataDisplay(e.Row, fcolMain.BillNo).Trim.Length > 0, MessageBoxDefaultButton.Button1, MessageBoxDefaultButton.Button2), MessageBoxDefaultButton)) = DialogResult.Yes Then
                            flx_main.Item(e.Row, fcolMain.adjbill) = "1"
                            Call LoadEntries(flx_main.GetDataDisplay(e.Row, fcolMain.rowid))
                        Else
                            ' Even when the user answers No, adjbill is set to "1" if
                            ' flx_bills_entries already has bill rows below its header.
                            If flx_bills_entries.Rows.Count > 1 Then
                                flx_main.Item(e.Row, fcolMain.adjbill) = "1"
                            Else
                                flx_main.Item(e.Row, fcolMain.adjbill) = "0"
                            End If
                            If flx_main.GetDataDisplay(e.Row, fcolMain.remarks).Trim.Length = 0 Then flx_main.Item(e.Row, fcolMain.remarks) = ""
                            btn_Save.PerformClick()
                        End If
                    End If
                Else
                    ' When CAL_CHQ_AMT_FRM_PAY is set, a zero or invalid amount is not an error:
                    ' the row is flagged for adjustment and its entries are loaded through
                    ' LoadEntries.
                    If CAL_CHQ_AMT_FRM_PAY Then 'Try to find cheque amount 
                        flx_main.Item(e.Row, fcolMain.adjbill) = "1"
                        Call LoadEntries(flx_main.GetDataDisplay(e.Row, fcolMain.rowid))
                    Else
                        MessageBox.Show("Invalid amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                flx_main.Col = fcolMain.dates
            End If 'This has validated date?
        ElseIf e.Col = fcolMain.dates Then
            moveNext = False
            ' An invalid date keeps the cursor on the date column.
            If Not ValidateDate(flx_main.GetDataDisplay(e.Row, e.Col)) Then
                flx_main.Col = e.Col
            ElseIf Date.Parse(flx_main.GetDataDisplay(e.Row, e.Col)).DayOfWeek = DayOfWeek.Sunday Then
                ' A Sunday date needs confirmation, with No as the default; declining leaves the
                ' cursor in place and moveNext False.
                If MessageBox.Show("Your selected day of date is Sunday. Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    flx_main.Col = e.Col + 1
                    moveNext = True
                End If
            Else
                flx_main.Col = e.Col + 1
                moveNext = True
            End If
            ' Once the date is accepted and CO_PAY_VH_CL_DT_SME is "1", the row date is copied
            ' into DateMaskedTextBox2.
            If moveNext Then
                Using GetOption As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                    If GetOption.CO_PAY_VH_CL_DT_SME = "1" Then
                        DateMaskedTextBox2.Text = flx_main.GetDataDisplay(e.Row, fcolMain.dates)
                    End If
                End Using
            End If
        ElseIf e.Col = fcolMain.remarks Then
            ' Remarks are copied to user_remk, and then the cursor jumps back to the amount
            ' column.
            flx_main.Item(e.Row, fcolMain.user_remk) = flx_main.GetDataDisplay(e.Row, fcolMain.remarks)
            flx_main.Col = fcolMain.amt
        ElseIf e.Col = fcolMain.chqno Then
            ' Only numeric cheque numbers are checked for earlier use; anything else just moves
            ' on.
            If IsNumeric(flx_main.GetDataDisplay(e.Row, fcolMain.chqno)) Then
                Dim chqRetVid As Long = 0
                Dim chqAmount As Double = 0
                Dim remarks As String = ""
                ' The row's trid is passed so that the row's own voucher is left out of the
                ' search.
                Dim retvhno As Integer = ValidateCheque(flx_main.GetDataDisplay(e.Row, fcolMain.chqno).Trim, Val(flx_main.GetDataDisplay(e.Row, fcolMain.trid)), chqRetVid, chqAmount, remarks)
                If retvhno > 0 Then
                    ' A cheque already used on a voucher that isn't marked returned shows that
                    ' earlier voucher through ShowChequeInfo and leaves the cursor where it is.
                    If chqRetVid = 0 Then
                        Call ShowChequeInfo(True, flx_main.GetDataDisplay(e.Row, fcolMain.chqno), retvhno)
                    Else
                        ' Yes copies the returned voucher's id, remarks and amount (formatted
                        ' "0.00") into the row, sets adjbill to "0" and saves; No clears the row's
                        ' cheque fields.
                        If MessageBox.Show("You are about to representing the returned cheque." & vbCrLf & "Are you sure you want to transfer adjustments to this voucher from returned cheque voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            flx_main.Item(e.Row, fcolMain.chqret_vhid) = chqRetVid
                            flx_main.Item(e.Row, fcolMain.remarks) = remarks
                            flx_main.Item(e.Row, fcolMain.amt) = chqAmount.ToString("0.00")
                            flx_main.Item(e.Row, fcolMain.adjbill) = "0"
                            btn_Save.PerformClick()
                        Else
                            flx_main.Item(e.Row, fcolMain.chqret_vhid) = 0
                            flx_main.Item(e.Row, fcolMain.chqno) = ""
                            flx_main.Item(e.Row, fcolMain.remarks) = ""
                            flx_main.Item(e.Row, fcolMain.amt) = 0.ToString("0.00")
                        End If
                    End If
                Else
                    flx_main.Col = e.Col + 1
                End If
            Else
                flx_main.Col = e.Col + 1
            End If
        Else
            ' Any other column just advances the cursor by one.
            flx_main.Col = flx_main.Col + 1

            If moveNext Then
                Using GetOption As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                    If GetOption.CO_PAY_VH_CL_DT_SME = "1" Then
                        DateMaskedTextBox2.Text = flx_main.GetDataDisplay(e.Row, fcolMain.dates)
                    End If
                End Using
            End If
        End If
    End Sub

End Class
