' Handles edits in the main payment grid. A StartEdit handler saves the Party text before editing
' begins, and the AfterEdit handler then checks the edited column, fills related cells in the same
' row and moves the grid's current column forward. Bill numbers are looked up through a bill
' search, or a lister when several bills match. Party changes are checked against the bills
' already listed in flx_bills_entries by IsPartyCanChange. Cheque numbers go through
' ValidateCheque, which can offer to carry a returned cheque's details into the row. Amount edits
' either load bill adjustment entries or trigger the save button.
Imports System.Data
Imports System.Drawing
Imports GARRETRA.Common.Connection
Imports GARRETRA.Options
Imports GARRETRA.Transactions.Common
Imports GARRETRA.Transactions.TransactionBO
Imports GARRETRA.Validator

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

#Region "Parts of GARRETRA"

#Region "Column of Master Grid"
#End Region

#End Region

    ''' <summary>
    ''' Party display text saved when editing of the Party column starts; AfterEdit puts it back if
    ''' the newly chosen party is rejected. It is only written for that column, so it may still hold
    ''' text from an earlier row.
    ''' </summary>
    Private _partyBeforeEdit As String = ""

    ''' <summary>
    ''' StartEdit fires before the editor opens, so the saved text is the value the user started
    ''' from.
    ''' </summary>
    Private Sub flx_main_StartEditParty(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.StartEdit
        If e.Col = fcolMain.Party Then
            _partyBeforeEdit = flx_main.GetDataDisplay(e.Row, fcolMain.Party)
        End If
    End Sub

    ''' <summary>
    ''' Branches on the edited column. Each branch checks the new value, writes the cells that
    ''' depend on it in the same row and sets flx_main.Col to move focus; several branches exit
    ''' early. Offsets such as e.Col + 2 count columns from the edited one, so they depend on the
    ''' grid's column order.
    ''' </summary>
    Private Sub flx_main_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_main.AfterEdit
        Dim sarray As String = ""
        Dim datediff As Double = 0
        ' Set to True only in the dates branch once a date is accepted; it then decides whether
        ' the date is copied to DateMaskedTextBox2.
        Dim flgDateSno As Boolean = False
        Dim sAdjustMessage As String = ""
        ' Every path through the voucher check ends in Exit Sub, so voucher edits never reach the
        ' column chain below. The lookup excludes the transaction in txt_Slip.Tag, so a voucher
        ' keeping its own number is not reported as a duplicate.
        If e.Col = fcolMain.voucher Then
            If Val(flx_main.GetDataDisplay(e.Row, e.Col)) > 0 Then
                If Services.EntryExist("recdtrn", "VoucherNo=" & Val(flx_main.GetDataDisplay(e.Row, e.Col)) & " AND mnuType=" & _mnuType & " AND CompanyID=" & _coid & " AND TrnasID<>" & Val(txt_Slip.Tag), conn, False) > 0 Then
                    MessageBox.Show("Referred Voucher number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A duplicate number is replaced with the value held in the oldVoucher column.
                    flx_main(e.Row, e.Col) = flx_main.GetDataDisplay(e.Row, fcolMain.oldVoucher)
                    Exit Sub
                End If
                flx_main.Col = e.Col + 1
                Exit Sub
            Else
                MessageBox.Show("Invalid Voucher Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Val gives 0 for empty or non-numeric text, so zero, negative and non-numeric
                ' input all reset the cell to 0.
                flx_main(e.Row, e.Col) = 0
                Exit Sub
            End If
        End If
        If e.Col = fcolMain.BillNo Then
            ' A blank bill number, or "0", skips the search and just advances one column.
            If flx_main.GetDataDisplay(e.Row, e.Col).Trim.Length > 0 AndAlso flx_main.GetDataDisplay(e.Row, e.Col).Trim <> "0" Then
                Dim dtSch As DataTable = New DataTable
                Try
                    Dim flgGrpBill As Boolean = False : Dim flgHideInw As Boolean = False
                    ' Both option flags count as on only when the stored value is "1". They are
                    ' passed to the search and also to the lister used for multiple matches.
                    Using gOpt As GetOption = New GetOption(_coid, _AcYear, conn, "defaultsas")
                        flgGrpBill = (gOpt.CO_SHWALL_GRPCO_BILLS = "1")
                        flgHideInw = (gOpt.CO_PAY_SHOW_HINW_BIL = "1")
                    End Using

                    dtSch = Services.SearchBill(flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo), RaldaDor.Services.Fetch.BillTypes.PurchaseBill, _coid, conn, flgGrpBill, flgHideInw, 0, True, False).Tables(0)

                    ' With no match the party, party id and alias cells are cleared and the bill
                    ' is reset to "0", so the row never keeps a party from an earlier bill.
                    If dtSch.Rows.Count = 0 Then
                        MessageBox.Show("Referred Bill, " & flx_main.GetDataDisplay(flx_main.Row, fcolMain.BillNo) & " does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        flx_main(e.Row, fcolMain.Party) = "" : flx_main(e.Row, fcolMain.partyid) = 0 : flx_main(e.Row, fcolMain.BillNo) = "0" : flx_main(e.Row, fcolMain.acalias) = ""
                        flx_main.Col = e.Col + 1
                    ElseIf dtSch.Rows.Count = 1 Then
                        For Each dr As DataRow In dtSch.Rows
                            flx_main(e.Row, fcolMain.partyid) = dr("AccTransID")
                            flx_main(e.Row, fcolMain.Party) = dr("AcName")
                            flx_main(e.Row, fcolMain.BillNo) = dr("Bill")
                            flx_main(e.Row, fcolMain.remarks) = ""
                            ' The alias string decides how the alias is set. Empty or just "|"
                            ' means there is nothing to choose, so the account name is used and
                            ' focus skips to e.Col + 3. Any other value becomes the alias cell's
                            ' combo list, and focus stops at e.Col + 2 so the user can pick from
                            ' it.
                            sarray = GetAcAlias(dr("AccTransID"))
                            If sarray.Trim.Length > 0 Then
                                If sarray.Trim = "|" Then
                                    flx_main(e.Row, fcolMain.acalias) = dr("AcName")
                                    flx_main.Col = e.Col + 3
                                Else
                                    flx_main.GetCellRange(e.Row, fcolMain.acalias).StyleNew.ComboList = sarray
                                    flx_main.Col = e.Col + 2
                                End If
                            Else
                                flx_main(e.Row, fcolMain.acalias) = dr("AcName")
                                flx_main.Col = e.Col + 3
                            End If
                        Next
                    Else
                        ' Several matches open the lister, seeded with the typed text. Each row it
                        ' returns is written over the same grid row, so if it returns more than
                        ' one, the last row wins. Its fields are TrnasID and account, not the
                        ' search's AccTransID and AcName.
                        Dim dtLister As DataTable = New DataTable,
                            divLister As accountLister.listerfrm = New accountLister.listerfrm
                        Try
                            With divLister
                                dtLister = .LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.BILLS, flx_main.GetDataDisplay(e.Row, e.Col).Trim, COMPANY_DESIMALS_FORMAT, _coid, conn, 0, "", accountLister.listerfrm.BillEnum.Dealers, "", accountLister.listerfrm.BillStatEnum.Actual_e, False, False, _AcYear, False, False, flgHideInw)
                            End With
                            For Each dr As DataRow In dtLister.Rows
                                flx_main(e.Row, fcolMain.partyid) = dr("TrnasID")
                                flx_main(e.Row, fcolMain.Party) = dr("account")
                                flx_main(e.Row, fcolMain.BillNo) = dr("Bill")
                                flx_main(e.Row, fcolMain.remarks) = ""
                                sarray = GetAcAlias(dr("TrnasID"))
                                If sarray.Trim.Length > 0 Then
                                    If sarray.Trim = "|" Then
                                        flx_main(e.Row, fcolMain.acalias) = dr("account")
                                        flx_main.Col = e.Col + 3
                                    Else
                                        flx_main.GetCellRange(e.Row, fcolMain.acalias).StyleNew.ComboList = sarray
                                        flx_main.Col = e.Col + 2
                                    End If
                                Else
                                    flx_main(e.Row, fcolMain.acalias) = dr("account")
                                    flx_main.Col = e.Col + 3
                                End If
                            Next
                        Catch ex As Exception
                            ' Errors from the lister are shown here. The Finally block disposes
                            ' both the lister table and the lister form, whichever way the block
                            ' ends.
                            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Finally
                            dtLister.Dispose()
                            divLister.Dispose()
                        End Try
                    End If
                Catch ex As Exception
                    ' Failures in reading the options or searching are passed to Exceptions with a
                    ' context label, and the row is left as it was.
                    Exceptions(ex.Message, "flx_Entry_AfterEdit:Search Bill")
                Finally
                    dtSch.Dispose()
                End Try
            Else
                flx_main.Col = e.Col + 1
            End If


        ElseIf e.Col = fcolMain.Party Then
            ' The previous party id and the text saved at StartEdit are kept so both can be put
            ' back if the new party is refused.
            Dim party As Integer = Val(flx_main.GetDataDisplay(e.Row, fcolMain.partyid)), account As String = _partyBeforeEdit
            Dim dtParty As DataTable = New DataTable
            Try

                ' Only the first row returned by the lister is used. When it returns nothing, no
                ' cell is changed here.
                dtParty = ShowPartyLister(flx_main.GetDataDisplay(e.Row, e.Col))
                If dtParty.Rows.Count > 0 Then
                    ' A party is accepted when flx_bills_entries lists no bills, or when at least
                    ' one listed bill belongs to it.
                    If IsPartyCanChange(dtParty.Rows(0)("TrnasID")) Then

                        flx_main(e.Row, fcolMain.partyid) = dtParty.Rows(0)("TrnasID") : flx_main(e.Row, fcolMain.Party) = dtParty.Rows(0)("Account")
                        sarray = GetAcAlias(dtParty.Rows(0)("TrnasID"))
                        ' Same alias rules as the bill branch, with offsets counted from the Party
                        ' column.
                        If sarray.Trim.Length > 0 Then
                            If sarray.Trim = "|" Then
                                flx_main(e.Row, fcolMain.acalias) = dtParty.Rows(0)("Account")
                                flx_main.Col = e.Col + 2
                            Else
                                flx_main.GetCellRange(e.Row, fcolMain.acalias).StyleNew.ComboList = sarray
                                flx_main.Col = e.Col + 1
                            End If
                        Else
                            flx_main(e.Row, fcolMain.acalias) = dtParty.Rows(0)("Account")
                            flx_main.Col = e.Col + 2
                        End If
                    Else
                        MessageBox.Show("Invalid party account. Check the party of the selected bills.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        flx_main(e.Row, fcolMain.partyid) = party : flx_main(e.Row, fcolMain.Party) = account
                    End If
                    ' The row height is recalculated for the new party text, whether the party was
                    ' accepted or put back.
                    flx_main.AutoSizeRow(e.Row)
                End If
            Catch ex As Exception
                Exceptions(ex.Message, "flx_Entry_AfterEdit : ShowPartyLister")
            Finally
                dtParty.Dispose()
            End Try

        ElseIf e.Col = fcolMain.amt Then
            ' An amount is only handled when the row's date is valid; otherwise focus is sent back
            ' to the date column.
            If ValidateDate(flx_main.GetDataDisplay(e.Row, fcolMain.dates)) Then
                ErrProvdr.SetError(DateMaskedTextBox2, "")
                If Val(flx_main.GetDataDisplay(e.Row, e.Col)) > 0 Then
                    ' A row linked to a returned-cheque voucher (non-zero chqret_vhid) is saved
                    ' without bill adjustment and without asking.
                    If Val(flx_main(e.Row, fcolMain.chqret_vhid)) <> 0 Then
                        flx_main(e.Row, fcolMain.adjbill) = "0" : btn_Save.PerformClick()
                    ElseIf MessageBox.Show("Do you want to adjust this payment with any Bill?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(IIf(flx_main.GetDataDisplay(e.Row, fcolMain.BillNo).Trim.Length > 0, MessageBoxDefaultButton.Button1, MessageBoxDefaultButton.Button2), MessageBoxDefaultButton)) = DialogResult.Yes Then
                        ' adjbill "1" marks the row as adjusted, and LoadEntries is called with
                        ' the row id to load the bill entries for it.
                        flx_main(e.Row, fcolMain.adjbill) = "1" : LoadEntries(flx_main.GetDataDisplay(e.Row, fcolMain.rowid))
                    Else
                        ' Declining still marks the row adjusted if flx_bills_entries has rows
                        ' beyond row 0, the row its loops here skip.
                        If flx_bills_entries.Rows.Count > 1 Then
                            flx_main(e.Row, fcolMain.adjbill) = "1"
                        Else
                            flx_main(e.Row, fcolMain.adjbill) = "0"
                        End If
                        ' Remarks made only of spaces are stored as an empty string before saving.
                        If flx_main.GetDataDisplay(e.Row, fcolMain.remarks).Trim.Length = 0 Then flx_main(e.Row, fcolMain.remarks) = ""
                        btn_Save.PerformClick()
                    End If
                Else
                    ' For a zero or negative amount, when CAL_CHQ_AMT_FRM_PAY is on, the bill
                    ' entries are loaded instead of the amount being rejected.
                    If CAL_CHQ_AMT_FRM_PAY Then
                        flx_main(e.Row, fcolMain.adjbill) = "1" : LoadEntries(flx_main.GetDataDisplay(e.Row, fcolMain.rowid))
                        Exit Sub
                    Else
                        MessageBox.Show("Invalid amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                flx_main.Col = fcolMain.dates
            End If
        ElseIf e.Col = fcolMain.dates Then
            flgDateSno = False
            If Not ValidateDate(flx_main.GetDataDisplay(e.Row, e.Col)) Then
                flx_main.Col = e.Col
            ElseIf Date.Parse(flx_main.GetDataDisplay(e.Row, e.Col)).DayOfWeek = DayOfWeek.Sunday Then
                If MessageBox.Show("Your selected day of date is Sunday. Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    flx_main.Col = e.Col + 1 : flgDateSno = True
                End If
            Else
                flx_main.Col = e.Col + 1 : flgDateSno = True
            End If
            ' When the CO_PAY_VH_CL_DT_SME option is "1", an accepted row date is also copied into
            ' DateMaskedTextBox2.
            If flgDateSno Then
                Using gOpt As GetOption = New GetOption(_coid, _AcYear, conn, "defaultsas")
                    If gOpt.CO_PAY_VH_CL_DT_SME = "1" Then DateMaskedTextBox2.Text = flx_main.GetDataDisplay(e.Row, fcolMain.dates)
                End Using
            End If
        ElseIf e.Col = fcolMain.instdate Then
            ' An instrument date earlier than the row's date is replaced by the row's date. For
            ' example, a row date of the 10th with an instrument date of the 5th resets the
            ' instrument date to the 10th.
            If Date.Parse(flx_main.GetDataDisplay(e.Row, e.Col)) < Date.Parse(flx_main.GetDataDisplay(e.Row, fcolMain.dates)) Then
                MessageBox.Show("Date is not valid!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                flx_main(e.Row, e.Col) = flx_main.GetDataDisplay(e.Row, fcolMain.dates)
            Else
                flx_main.Col = e.Col + 1
            End If
        ElseIf e.Col = fcolMain.remarks Then
            ' The remarks are copied into user_remk, and focus jumps back to the amount column.
            flx_main(e.Row, fcolMain.user_remk) = flx_main.GetDataDisplay(e.Row, fcolMain.remarks)
            flx_main.Col = fcolMain.amt
        ElseIf e.Col = fcolMain.chqno Then
            ' Cheque numbers that are not numeric skip the lookup and simply advance.
            If IsNumeric(flx_main.GetDataDisplay(e.Row, fcolMain.chqno)) Then
                Dim nchqRetVhid As Long = 0, ChqAmount As Double = 0, sRemark As String = ""
                ' chqdDet is the id of the matching voucher with the highest TrnasID, or 0 if
                ' none. The ByRef arguments carry back returned-cheque details.
                Dim chqdDet As Integer = ValidateCheque(flx_main.GetDataDisplay(e.Row, fcolMain.chqno).Trim, Val(flx_main.GetDataDisplay(e.Row, fcolMain.trid)), nchqRetVhid, ChqAmount, sRemark)

                If chqdDet > 0 Then
                    ' The cheque is already used, but ValidateCheque reports no returned cheque,
                    ' so the existing cheque's info is shown and focus stays put.
                    If nchqRetVhid = 0 Then
                        ShowChequeInfo(True, flx_main.GetDataDisplay(e.Row, fcolMain.chqno), chqdDet)
                        Exit Sub
                    ElseIf MessageBox.Show("You are about to representing the returned cheque." & vbNewLine & "Are you sure you want to transfer adjustments to this voucher from returned cheque voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        flx_main(e.Row, fcolMain.chqret_vhid) = nchqRetVhid : flx_main(e.Row, fcolMain.remarks) = sRemark : flx_main(e.Row, fcolMain.amt) = ChqAmount.ToString("0.00")
                        flx_main(e.Row, fcolMain.adjbill) = "0" : btn_Save.PerformClick()
                    Else
                        flx_main(e.Row, fcolMain.chqret_vhid) = 0
                        flx_main(e.Row, fcolMain.chqno) = ""
                        flx_main(e.Row, fcolMain.remarks) = ""
                        flx_main(e.Row, fcolMain.amt) = (0).ToString("0.00")
                        Exit Sub
                    End If
                Else
                    flx_main.Col = e.Col + 1
                    Exit Sub
                End If
            Else
                flx_main.Col = e.Col + 1
                Exit Sub
            End If
        Else
            ' Any column not named above just advances one.
            flx_main.Col += 1
            If flgDateSno Then
                Using gOpt As GetOption = New GetOption(_coid, _AcYear, conn, "defaultsas")
                    If gOpt.CO_PAY_VH_CL_DT_SME = "1" Then DateMaskedTextBox2.Text = flx_main.GetDataDisplay(e.Row, fcolMain.dates)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a comma list of Billid values from rows 1 onward of flx_bills_entries, for example
    ''' "12,15," trimmed to "12,15". It then queries billmaster for any of those bills whose
    ''' AcTrnasID equals the party. It returns True when no bills are listed, and False if the query
    ''' throws.
    ''' </summary>
    Private Function IsPartyCanChange(ByVal partyid As Integer) As Boolean
        Dim flg As Boolean = False, sQ As String = "", dt As New DataTable, sBillIds As String = ""
        Try
            With flx_bills_entries
                For i As Integer = 1 To .Rows.Count - 1
                    sBillIds = sBillIds & .GetDataDisplay(i, fcolbills.Billid) & ","
                Next
            End With
            If sBillIds.Trim.Length > 0 Then
                ' Mid drops the trailing comma left by the loop.
                sBillIds = Mid(sBillIds, 1, sBillIds.Length - 1)

                sQ = "select * from billmaster where TrnasID in (" & sBillIds & ") and (AcTrnasID=" & partyid & ");"
                dt = Services.ExecuteQuery(sQ, conn).Tables(0)
                flg = dt.Rows.Count > 0
            Else
                flg = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "IsPartyCanChange")
        Finally
            dt.Dispose()
        End Try
        Return flg
    End Function

    ''' <summary>
    ''' Finds vouchers with menu types 301 to 399 that have the same cheque number, main account
    ''' (txt_mainac.Tag) and company, excluding vhid. It returns the TrnasID of the last row in
    ''' ascending TrnasID order, or 0 when none match. The ByRef outputs are cleared first, so
    ''' callers never see values from an earlier call.
    ''' </summary>
    Private Function ValidateCheque(chqno As String, vhid As Integer, ByRef chqRetVhid As Long, ByRef ChqAmount As Double, ByRef sRemark As String) As Long
        Dim iTransId As Long = 0 : Dim sQ As String = "" : Dim dt As New DataTable, dtCHQRet As New DataTable
        Try
            ChqAmount = 0 : chqRetVhid = 0 : sRemark = ""
            ' The cheque number is escaped before it goes into the query text; Nothing is treated
            ' as empty.
            Dim sChqNo As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(chqno, ""))
            sQ = "select TrnasID,CHQ_RET from recdtrn " & _
            "where (recdtrn.mnuType BETWEEN 301 AND 399) and (recdtrn.CHQ_NO='" & sChqNo & "')" & _
            " and (recdtrn.mnuAcTransID=" & Val(txt_mainac.Tag) & ")" & _
            " and (recdtrn.CompanyID=" & _coid.ToString & ")" & _
            " and (recdtrn.TrnasID<>" & vhid & ") " & _
            "order by recdtrn.TrnasID;"
            dt = Services.ExecuteQuery(sQ, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    iTransId = Val(dr("TrnasID"))
                    ' For each row with CHQ_RET = 1, the second query takes the latest returned
                    ' voucher by TransDate and fills the outputs. A later row that was not
                    ' returned resets only chqRetVhid, leaving the amount and remark. For example,
                    ' rows 40 (returned) and 55 (not returned) give 55 with chqRetVhid 0, so
                    ' AfterEdit shows the cheque info.
                    If Val(dr("CHQ_RET")) = 1 Then
                        sQ = "select trnasid,Amount,Remarks from recdtrn " & _
                        "where (recdtrn.mnutype between 301 and 399) and (recdtrn.CHQ_NO='" & sChqNo & "') " & _
                        "AND (recdtrn.mnuAcTransID=" & Val(txt_mainac.Tag) & ")" & _
                        " and (recdtrn.CHQ_RET='1')" & _
                        " and (recdtrn.CompanyID=" & _coid.ToString & ")" & _
                        " and (recdtrn.TrnasID<>" & vhid & ") " & _
                        "order by TransDate desc;"
                        dtCHQRet = Services.ExecuteQuery(sQ, conn).Tables(0)
                        If dtCHQRet.Rows.Count > 0 Then
                            chqRetVhid = Val(dtCHQRet.Rows(0)("TrnasID"))
                            ChqAmount = Val(dtCHQRet.Rows(0)("Amount"))
                            sRemark = dtCHQRet.Rows(0)("Remarks")
                        End If
                    Else
                        chqRetVhid = 0
                    End If
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateCheque")
        Finally
            dt.Dispose() : dtCHQRet.Dispose()
        End Try
        Return iTransId
    End Function

End Class
