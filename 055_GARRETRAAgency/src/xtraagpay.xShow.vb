' Handles the agency payment form's display, bill grid loading, bill day counts, keyboard
' shortcuts and deletion of a saved payment voucher with its linked database rows. xShow sets the
' MDI parent, ids and control tags, then initializes controls and lists, and closes the form if
' either step fails. Control tags carry shared state: TXT_DATE.Tag holds the saved slip id (0 for
' an unsaved voucher), flx_entry.Tag a broker code, and TXT_BROK.Tag a billmaster id. Deletion
' runs in a fixed order: voucher tables, RemoveUPD, RG voucher rollback, optional
' ResetClearInvoices, grid row removal, FinalUpdates, then agency list and tally updates.
Imports System.Data.Common
Imports GARRETRA.Common.Enumerations
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Printer
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Partial Public Class xtraagpay
    Inherits XtraForm

    ''' <summary>
    ''' Appends one row to flx_bills from a bill DataRow, copying its columns and deriving a GST
    ''' percentage, then refreshes the totals through SetBillInfoTotals.
    ''' </summary>
    Private Sub LoadBillInfo(pdRow As DataRow)

        ' The row is added before the Try, so it stays in the grid even when a later step throws.
        Dim lRow As Integer = flx_bills.Rows.Add.Index
        Dim ldblAmt As Double = 0
        Dim ldblGST As Double = 0
        Dim ldblGSTP As Double = 0

        Try

            With flx_bills
                .Redraw = False
                ' Val yields 0 for non-numeric text, so a blank taxable amount or GST leaves the
                ' percentage at 0.
                ldblAmt = Val(pdRow("TAXBLE_AMT"))
                ldblGST = Val(pdRow("GST"))

                ' The serial is the grid row index padded to three digits, e.g. row 7 shows "007".
                .Item(lRow, fcolbills.srno) = Format(lRow, "000")
                .Item(lRow, fcolbills.billid) = pdRow("BillID")
                .Item(lRow, fcolbills.bno) = pdRow("BillOrCheqNo")
                .Item(lRow, fcolbills.amt) = pdRow("dramount")
                .Item(lRow, fcolbills.days) = pdRow("TotalDays")
                .Item(lRow, fcolbills.pcs) = pdRow("tot_pcs")
                .Item(lRow, fcolbills.qty) = pdRow("tot_qty")
                .Item(lRow, fcolbills.remarks) = pdRow("BILL_TERMS")
                .Item(lRow, fcolbills.ddr) = pdRow("BILL_STATUS")
                .Item(lRow, fcolbills.gamt) = ldblAmt
                .Item(lRow, fcolbills.disc) = pdRow("DISC_AMT")
                .Item(lRow, fcolbills.rd) = pdRow("RD_AMT")
                .Item(lRow, fcolbills.brok) = pdRow("BRK_AMT")
                .Item(lRow, fcolbills.gst) = ldblGST

                ' Both values must be positive, which avoids dividing by a zero taxable amount.
                ' Example: taxable 3000 and GST 149.99 give 4.9997, rounded to 5.00.
                If ldblAmt > 0 And ldblGST > 0 Then
                    ldblGSTP = Math.Round(ldblGST / ldblAmt * 100, 2, MidpointRounding.AwayFromZero)
                End If

                .Item(lRow, fcolbills.gst_perc) = ldblGSTP

                .Item(lRow, fcolbills.remarks) = ""

                .Redraw = True
            End With

            ' Totals are recomputed after every added row, so callers loading many bills pay for
            ' one totals pass per row.
            SetBillInfoTotals()
        Catch ex As Exception
            ' Redraw is restored here because the failure may have happened while drawing was
            ' suspended inside the With block.
            flx_bills.Redraw = True
            XtraMessageBox.Show("[LoadBillInfo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' For every entry row of typeid 0, counts the days from its bill/cheque date to a reference
    ''' date and writes that count into the matching flx_bills row by bill id.
    ''' </summary>
    Private Sub SetBillDays()
        Dim ldtChcq As Date
        Dim ldtBill As Date
        Dim li_days As Integer = 0
        Dim li_billid As Integer = 0
        Dim li_r As Integer = 0

        Try
            ' Config tag blcq_frmpur set to 1 takes the reference date from TXT_DD_DATE; any other
            ' value uses the voucher date in TXT_DATE.
            If Val(_CNFGREADER.GetTagValue(Enumerations.ConfigTags.blcq_frmpur, _CONN, 0)) = 1 Then
                ldtChcq = Date.Parse(TXT_DD_DATE.Text)
            Else
                ldtChcq = Date.Parse(TXT_DATE.Text)
            End If


            With flx_entry
                For lrow As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(lrow, fcolent.typeid)) = 0 Then
                        ' Date.Parse throws on unparsable text; the catch then shows the error and
                        ' rows after the failing one keep their old day counts.
                        ldtBill = Date.Parse(.GetDataDisplay(lrow, fcolent.bchqdt))
                        ' Example: bill dated 01/03 and reference date 15/03 give 14; a bill dated
                        ' after the reference date gives a negative count.
                        li_days = DateDiff(DateInterval.Day, ldtBill, ldtChcq)
                        li_billid = Val(.GetDataDisplay(lrow, fcolent.billid))
                        ' FindRow searches the billid column from row 1 and returns -1 when no row
                        ' matches, so the check below skips unmatched bills and the header row.
                        li_r = flx_bills.FindRow(li_billid, 1, fcolbills.billid, False, True, False)
                        If li_r > 0 Then
                            flx_bills.SetData(li_r, fcolbills.days, li_days)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetBillDays]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the form as an MDI child for the given menu type, year, user and company. It resets
    ''' ids and tags, loads the company period, and prepares controls and lists before showing the
    ''' form.
    ''' </summary>
    Public Shadows Sub xShow(ByVal parant As Form, ByVal menutype As Integer, ByVal acyear As String, ByVal userid As Integer, LOADING_FROM_LEDGER As Boolean, coid As Integer)
        Me.MdiParent = parant

        Me.Text = "Agency - Payment"

        Me.MENU_TYPE = menutype
        Me.COMPANY_ID = coid
        txt_grp_name.Text = ""
        txt_sgp.Text = ""
        Me.USER_ID = userid
        Me.LEDGER_TALLIED = "0"
        Me._LOAD_FRM_LEDGER = False
        'SET MISILLANEOUS TAGS OF CONTROLS.
        TXT_DATE.Tag = 0
        txt_slip.Tag = 0
        flx_entry.Tag = 0
        gpbx_main.Tag = ""
        CcoItem.Tag = 0

        Me.AC_YEAR = acyear
        ' The account period bounds come from the company record through validator on the shared
        ' connection.
        Me.AC_DT_FROM = validator.GetCompanyPediodStart(coid, _CONN, 0, "")
        Me._accountToDate = validator.GetCompanyPediodEnd(coid, _CONN, 0, "")
        TXT_DATE.Value = Now.Date.ToString("dd/MM/yyyy")

        ' A failed initialization releases resources and closes the form before it is ever shown.
        If Not Me.InitializeCtrls Then
            Me.CloseMe()
            Me.Close()
            Return
        End If

        If Not Me.RefreshALLists Then
            Me.CloseMe()
            Me.Close()
            Return
        End If

        ' When the form is not opened from the ledger, an empty row is added at the end so entry
        ' can start at once.
        If LOADING_FROM_LEDGER = False Then
            Me.InsertRowAtLast(False)
        End If


        Me.Show()
        ' Grid columns are set up after Show, once the form is displayed.
        Me.SetGrdCols()
    End Sub

    ''' <summary>
    ''' Releases helper references, disposes the add/less table and the base form, and closes the
    ''' connection. Exceptions are swallowed, and the Finally block closes the connection even when
    ''' disposal fails.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me._READER = Nothing
            Me._DELETED_BILL_IDS = Nothing
            Me._DELETED_RGPAID_BILL_IDS = Nothing
            Me._CTRLBINDNG = Nothing
            Me._CNFGREADER = Nothing
            Me._COMNFUNC = Nothing
            Me.validator = Nothing
            Me.DTBLE_ADDLESS.Dispose()
            Me._SERVICES = Nothing

            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(Me._CONN) = False Then
                ' The connection is closed only when it is not already closed.
                If Me._CONN.State <> ConnectionState.Closed Then Me._CONN.Close()
            End If
        End Try
    End Sub

    Private Sub agpayinv_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub

    ''' <summary>
    ''' For every bill row (typeid 0, nonzero billid) in the entry grid, clears the payment fields
    ''' on its billmaster record. After each successful reset it clears the Tallied and Slips flags
    ''' on its agency rows in menu types 10001 to 10099.
    ''' </summary>
    Private Sub RemoveUPD()
        Dim li_bcd As Integer = Val(flx_entry.Tag)
        Dim ls_Sql As String = ""
        Dim DTBLE_MASTER As New DataTable

        Try

            ' Looks for transaction rows still stored for this broker and slip.
            ls_Sql = "SELECT * FROM recdtrn_trans_ag WHERE Broker='" & li_bcd.ToString & "' AND SlipID=" & Val(Me.TXT_DATE.Tag) & ";"
            Using ldpt = New MySqlDataAdapter(ls_Sql, _CONN)
                ldpt.Fill(DTBLE_MASTER)
            End Using

            ' If any such rows remain, nothing is reset. The delete path removes them first, so
            ' the reset only runs once the voucher's transactions are gone.
            If DTBLE_MASTER.Rows.Count > 0 Then Exit Sub

            With Me.flx_entry
                For i As Int32 = 1 To .Rows.Count - 1
                    Dim ldbl As Double = Val(.GetDataDisplay(i, fcolent.typeid))
                    If ldbl = 0 Then
                        'UPD master record if exists against the party master record.

                        If Val(.GetDataDisplay(i, fcolent.billid)) = 0 Then Continue For
                        ls_Sql = "UPDATE billmaster SET Upd='0',RecPayAmount=0,SlipVoucher=0,RG_AMT=0,RG_PAID=0,TOT_AL=0,act_recamt=0,bremark='' WHERE TrnasID=" & Val(.GetDataDisplay(i, fcolent.billid)) & "; commit;"
                        ' The agency flags are cleared only when the billmaster update succeeded,
                        ' so the two tables stay in step for each bill.
                        If _SERVICES.ExecuteQuery(ls_Sql, True, _CONN) = True Then
                            ls_Sql = "UPDATE garretra_agency SET Tallied='0',Slips='0' WHERE (BillID=" & Val(.GetDataDisplay(i, fcolent.billid)) & ") AND (MenuType BETWEEN 10001 AND 10099); commit;"
                            _SERVICES.ExecuteQuery(ls_Sql, True, _CONN)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveUPD]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DTBLE_MASTER.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+PageUp/PageDown move between vouchers, and Ctrl+Alt+Shift+S starts the auto update.
    ''' Other combinations fall through to single-key shortcuts that click the matching buttons.
    ''' Shift+Alt+Delete removes the voucher.
    ''' </summary>
    Private Sub agpayinv_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And Not e.Alt And Not e.Shift And e.KeyCode = Keys.PageUp Then
            MoveVouchers(True)
        ElseIf e.Control And Not e.Alt And Not e.Shift And e.KeyCode = Keys.PageDown Then
            MoveVouchers(False)
        ElseIf e.Control And e.Alt And e.Shift And e.KeyCode = Keys.S Then
            StartAutoUpdate()
        Else
            If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then Me.btn_Close.PerformClick()
            If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then Me.btn_refresh.PerformClick()

            If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.P Then Me.btn_print.PerformClick()
            If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.W Then Me.btn_preview.PerformClick()
            If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then Me.btn_save.PerformClick()

            If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F1 Then
                Dim xtrp As New xtraChngParty
                xtrp.xShow(Me.MdiParent, _CONN, COMPANY_ID)
            End If

            If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
                ' Escape acts as Back only while the second tab page is selected.
                If TAB_CTRL.SelectedTabPageIndex = 1 Then Me.BTN_BACK.PerformClick()
            End If

            If Not e.Control And e.Shift And e.Alt And e.KeyCode = Keys.Delete Then

                ' An unsaved voucher has no slip id; with a broker selected, the only removal
                ' offered is of that broker's previous adjustments.
                If Val(Me.TXT_DATE.Tag) = 0 Then
                    If Val(flx_entry.Tag) <> 0 Then
                        If XtraMessageBox.Show("Are you sure you want to remove previous adjustments?", My.Application.Info.Title, _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            DeletePreviousAdj(CInt(flx_entry.Tag))
                        End If
                    End If
                    Exit Sub
                End If

                'check the commission bill is generated of this bill.
                If Me.CheckSalesBillGenerated() = True Then
                    XtraMessageBox.Show("You can't delete this Payment." & vbCrLf & "Commission bill already generated of this Payment.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If XtraMessageBox.Show("Are you sure you want to remove this Payment Voucher?", My.Application.Info.Title & " - Confirm Delete", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    Dim ls_bIDs As String = ""
                    Dim li_FoundAt As Integer = 0
                    Dim Sql As String = "delete from recdtrn_ag where trnasid=" & Val(Me.TXT_DATE.Tag) & ";"
                    ' Each delete must succeed before the next step runs; a failure stops the
                    ' sequence.
                    If _SERVICES.ExecuteQuery(Sql, True, _CONN) = False Then Exit Sub
                    Sql = "delete from recdtrn_trans_ag where slipid=" & Val(Me.TXT_DATE.Tag) & ";"
                    If _SERVICES.ExecuteQuery(Sql, True, _CONN) = False Then Exit Sub

                    'remove UPD maintianed against the bills of this voucher.
                    RemoveUPD()

                    'rollback the rg voucher if rg voucher created against the accounted bills of this voucher.
                    Me.UpdateRGParcelVoucher()

                    ' Invoices are reset only when the PUR_FIFO config tag is 1.
                    If Val(_CNFGREADER.GetTagValue(Enumerations.ConfigTags.PUR_FIFO, _CONN, 0)) = 1 Then
                        ResetClearInvoices()
                    End If

                    'removing selected rows and refresh the default grid.
                    Me.RemoveSelRows(Me.flx_entry, True)

                    With Me
                        ' Agency list rows and tallies are changed only after FinalUpdates(True)
                        ' succeeds.
                        If Me.FinalUpdates(True) Then
                            'removing data from company menu lsit.
                            Sql = "delete from garretra_agency where menutype=" & MENU_TYPE & " and companyid=" & Val(.CcoItem.Tag) & " and slipid=" & Val(.TXT_DATE.Tag) & ";"
                            If _SERVICES.ExecuteQuery(Sql, True, _CONN) = True Then

                                ' The reset tally value "0" is written into every agency row
                                ' linked to the grid's entries.
                                Me.LEDGER_TALLIED = "0"
                                ''update self list
                                With Me.flx_entry
                                    For lrow As Int32 = 1 To .Rows.Count - 1
                                        Dim ldblTYPEID As Double = Val(.GetDataDisplay(lrow, fcolent.typeid))

                                        ' Bill rows (typeid 0) match agency rows by BillID under
                                        ' menu type 10001. Commission rows (-1) and other types
                                        ' match the menu type range from 3001 to this form's
                                        ' MENU_TYPE, plus the bcd from temp_id and the row's slip
                                        ' id.
                                        If ldblTYPEID = 0 Then
                                            'agpay bill.
                                            Sql = "UPDATE garretra_agency SET Tallied='" & Me.LEDGER_TALLIED & "' WHERE BillID=" & Val(.GetDataDisplay(lrow, fcolent.billid)) & " AND MenuType=10001;"
                                            Me._SERVICES.ExecuteQuery(Sql, True, _CONN)

                                        ElseIf ldblTYPEID = -1 Then
                                            'agent commission bill.
                                            ls_bIDs = "(MenuType BETWEEN 3001" & _
                                                    " AND " & Me.MENU_TYPE.ToString & ") AND (bcd=" & Val(.GetDataDisplay(lrow, fcolent.temp_id)).ToString & ")" & _
                                                    " AND (slipid=" & Val(.GetDataDisplay(lrow, fcolent.slipid)).ToString & ")"
                                            Sql = "UPDATE garretra_agency SET Tallied='" & Me.LEDGER_TALLIED & "' WHERE " & ls_bIDs & ";"
                                            Me._SERVICES.ExecuteQuery(Sql, True, _CONN)

                                        Else
                                            ls_bIDs = "(MenuType BETWEEN 3001" & _
                                                    " AND " & Me.MENU_TYPE.ToString & ") AND (bcd=" & Val(.GetDataDisplay(lrow, fcolent.temp_id)).ToString & ")" & _
                                                    " AND (slipid=" & Val(.GetDataDisplay(lrow, fcolent.slipid)).ToString & ")"
                                            Sql = "UPDATE garretra_agency SET Tallied='" & Me.LEDGER_TALLIED & "' WHERE " & ls_bIDs & ";"
                                            Me._SERVICES.ExecuteQuery(Sql, True, _CONN)

                                        End If
                                    Next
                                End With

                                '' reset all charges and voucher number against the RG BILL.
                                Sql = "delete from billmaster where (TrnasID=" & Val(Me.TXT_BROK.Tag) & ") and (MenuType=2201); commit;"
                                Sql = Sql & "delete from ctrans where (BILLTRANSID=" & Val(Me.TXT_BROK.Tag) & "); commit;"
                                Sql = Sql & "update postreg set payid=0 where (payid=" & Val(Me.TXT_DATE.Tag) & "); commit;"
                                If _SERVICES.ExecuteQuery(Sql, True, _CONN) = True Then
                                    XtraMessageBox.Show("Payment voucher has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Me.Close()
                                End If
                            End If
                        End If
                    End With
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Takes the slip id from the first recdtrn_trans_ag row whose broker column equals the
    ''' argument. It deletes that slip's transaction and header rows, then clears the form; when no
    ''' row is found nothing happens.
    ''' </summary>
    Private Sub DeletePreviousAdj(billid As Integer)
        Dim ls_sql As String = ""
        Dim ldt As New DataTable
        Dim li_slipid As Integer = 0
        Try
            ls_sql = "select slipid from recdtrn_trans_ag where (broker=" & billid & ");"
            ' GetData replaces the table created above, and the Finally block disposes the
            ' returned one.
            ldt = _COMNFUNC.GetData(ls_sql, _CONN, False)
            If ldt.Rows.Count > 0 Then
                li_slipid = ldt.Rows(0)("SlipID")
                ls_sql = "delete from recdtrn_trans_ag where (slipid=" & li_slipid & "); commit;"
                ls_sql = ls_sql & "delete from recdtrn_ag where (trnasid=" & li_slipid & "); commit;"
                If _COMNFUNC.ExecuteQry(ls_sql, _CONN) = True Then
                    XtraMessageBox.Show("Previous adjustments have been removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ClearValues(True)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DeletePreviousAdj]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(ldt) = False Then
                ldt.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a btrans row with MENU_TYPE 200 to 299 names the purchase bill in
    ''' TXT_BROK.Tag and its billmaster row exists, showing that sale voucher number and company. A
    ''' purchase id of 0 returns False without querying.
    ''' </summary>
    Private Function CheckSalesBillGenerated() As Boolean
        Dim ans As Boolean = False
        Dim ls_sql As String = ""
        Dim purid As Integer = Val(TXT_BROK.Tag)
        Dim ldt As New DataTable
        Dim li_trnasid As Integer = 0
        Dim ls_billno As String = ""
        Dim ls_coname As String = ""
        Dim ls_msg As String = ""
        Try
            If purid > 0 Then
                ls_sql = "select BILLTRANSID from btrans where (MENU_TYPE between 200 and 299) and (PUR_BILL_ID=" & purid & ") limit 1;"
                ldt = _SERVICES.ExecuteQuery(ls_sql, _CONN).Tables(0)
                If ldt.Rows.Count > 0 Then
                    ' Only the first matching sale bill is reported because the query is limited
                    ' to one row.
                    li_trnasid = ldt.Rows(0)("BILLTRANSID")
                    ls_sql = "select billmaster.voucherno as vhno,companymaster.coname as coname from billmaster inner join companymaster on (billmaster.coid = companymaster.trnasid) where (billmaster.trnasid = " & li_trnasid & ");"
                    ldt.Clear()
                    ldt = _SERVICES.ExecuteQuery(ls_sql, _CONN).Tables(0)
                    If ldt.Rows.Count > 0 Then
                        ans = True
                        ls_billno = ldt.Rows(0)("VHNO")
                        ls_coname = ldt.Rows(0)("CONAME")
                        ls_msg = "You can't remove this Payment Voucher." & vbCrLf & vbCrLf & "Sale Bill found that generated from this voucher." & vbCrLf
                        ls_msg = ls_msg & "Sale Voucher Number: " & ls_billno & vbCrLf
                        ls_msg = ls_msg & "Company : " & ls_coname & vbCrLf & vbCrLf
                        ls_msg = ls_msg & "If you want to remove, remove the item of this payment from sale bill first."
                        XtraMessageBox.Show(ls_msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any error also returns True, so a failed check blocks the deletion instead of
            ' allowing it.
            ans = True
            XtraMessageBox.Show("[CheckSalesBillGenerated]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ldt.Dispose()
        End Try
        Return ans
    End Function

    ''' <summary>
    ''' For every unsaved entry row (trid 0) of bill type (typeid 0), resets the billmaster payment
    ''' fields in menu types 10001 to 10099. It sets act_recamt to the row's amount and recd_dt to a
    ''' fixed date, then clears the Tallied and Slips flags on the bill's agency rows.
    ''' </summary>
    Private Sub ResetClearInvoices()
        Dim ls_sql As String = ""
        Dim li_bid As Integer = 0
        Dim ldbl_amt As Double = 0

        Try

            With flx_entry

                ' A grid holding only the header row has nothing to reset.
                If .Rows.Count <= 1 Then Exit Sub

                For lrow = 1 To .Rows.Count - 1

                    If Val(.GetDataDisplay(lrow, fcolent.trid)) = 0 Then

                        If Val(.GetDataDisplay(lrow, fcolent.typeid)) = 0 Then

                            li_bid = Val(.GetDataDisplay(lrow, fcolent.billid))
                            ldbl_amt = Val(.GetDataDisplay(lrow, fcolent.amt))

                            ls_sql = "update billmaster set upd='0'," & _
                                "recpayamount=0," & _
                                "slipvoucher=0," & _
                                "rg_amt=0,rg_paid=0,tot_al=0," & _
                                "act_recamt=" & ldbl_amt & "," & _
                                "bremark='',recd_dt='1979/05/26' where (menutype between 10001 and 10099) and (trnasid=" & li_bid & ");" & _
                                " commit; update garretra_agency set tallied='0',slips='0' where (billid=" & li_bid & ") and (menutype between 10001 and 10099); commit;"
                            ' Each bill is reset by its own batch, and a failed batch does not
                            ' stop the remaining rows.
                            _COMNFUNC.ExecuteQry(ls_sql, _CONN)
                        End If

                    End If

                Next

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ResetClearInvoices]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

End Class
