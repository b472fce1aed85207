' A receipt-voucher form moves between saved receipts, shows an account's details in a floating
' panel, and moves bill adjustments from a returned-cheque voucher to a new one.
' GetNextTransaction finds the neighbouring record and writes its slip or voucher number into a
' text box. The prev/next handlers then load that record with LoadSlipData or LoadVoucher and call
' ManagePreNextButns. ShiftAdjustmentsfrmRetChque moves and renumbers detail rows, then rebuilds
' each affected bill's received totals through GetTotalReceipt. The closing structures group
' Integer fields named after grid columns.
Imports System.Drawing.Printing
Imports RaldaDor.modFillCombos
Imports C1.Win.C1FlexGrid
Imports System.Text
Imports GARRETRA.Listers
Imports MIVOTOR
Imports System.Data.SqlClient
Imports GARRETRA.Common.comfunc
Imports DevExpress.Utils.Menu
Imports accountLister

Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the TrnasID of the adjacent recdtrn row, or 0 if none is found or an error occurs.
    ''' Rows are limited to the current _coid and _mnuType. As a side effect it fills txt_Slip (slip
    ''' mode) or txt_vno (voucher mode) and blanks the other box; the callers read that box to load
    ''' the record.
    ''' </summary>
    Private Function GetNextTransaction(Optional MoveForward As Boolean = True) As Integer
        Dim varTransId As Integer = 0
        Dim varacid As Integer = 0
        Dim stSql As String = ""
        Dim sdr As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim prtyid As Integer = 0
        Dim voucher As Integer = 0

        Try
            If rb_movslips.Checked Then
                ' Val gives 0 for empty or non-numeric text. With an empty box, moving forward
                ' finds the lowest slip above 0 and moving back finds nothing. With slip 15,
                ' forward returns the smallest slip greater than 15.
                voucher = Val(txt_Slip.Text)
                If MoveForward Then
                    stSql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE slip>" & voucher.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY slip LIMIT 1;"
                Else
                    stSql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE slip<" & voucher.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY slip DESC LIMIT 1;"
                End If
            Else
                ' Row 0 or less is treated as having no selected voucher row, so the user is
                ' prompted and 0 is returned before any query runs.
                If flx_main.Row <= 0 Then
                    MessageBox.Show("Select a Voucher Data Row.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return 0
                Else
                    voucher = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))
                    prtyid = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))
                    If MoveForward Then
                        ' The party option adds an AcTransID filter using the party id from the
                        ' selected row, so only vouchers of that same account are stepped through.
                        If chk_movparty.Checked Then
                            stSql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE AcTransID=" & prtyid & " AND VoucherNo>" & voucher.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo LIMIT 1;"
                        Else
                            stSql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE VoucherNo>" & voucher.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo LIMIT 1;"
                        End If
                    Else
                        If chk_movparty.Checked Then
                            stSql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE AcTransID=" & prtyid & " AND VoucherNo<" & voucher.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                        Else
                            stSql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE VoucherNo<" & voucher.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                        End If
                    End If
                End If
            End If
            ' With LIMIT 1 the loop reads at most one row. If no neighbour exists, the text boxes
            ' are left unchanged and 0 is returned.
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(stSql, Me.conn)
                sdr = cmd.ExecuteReader
                Do While sdr.Read
                    If sdr.HasRows Then
                        ' A null first column skips the row, so the text boxes are not touched and
                        ' the result stays 0.
                        If Not sdr.IsDBNull(0) Then
                            If rb_movslips.Checked Then
                                txt_vno.Text = ""
                                txt_Slip.Text = sdr.GetString("SlipNo")
                            Else
                                txt_Slip.Text = ""
                                txt_vno.Text = sdr.GetString("VoucherNo")
                            End If
                            varTransId = sdr.GetInt32("TrnasID")
                        End If
                    End If
                Loop
            End Using
        Catch ex As Exception
            ' Returning 0 on failure makes both click handlers skip loading.
            varTransId = 0
            Exceptions(ex.Message, "GetNextTransaction")
        Finally
            ' The reader is closed here because the Using block disposes only the command; this
            ' runs even after an exception.
            If Not IsNothing(sdr) Then sdr.Close()
        End Try

        Return varTransId
    End Function

    Private Sub btn_prev_Click(sender As Object, e As EventArgs) Handles btn_prev.Click
        ' The button stays disabled while the neighbour is found and loaded, which blocks repeated
        ' clicks. It is re-enabled before ManagePreNextButns, so that call has the final say on
        ' its state.
        btn_prev.Enabled = False
        Dim nxtID As Integer = GetNextTransaction(False)
        If nxtID > 0 Then
            If rb_movslips.Checked Then
                LoadSlipData(False)
            Else
                ' LoadVoucher receives the voucher number that GetNextTransaction has just written
                ' into txt_vno.
                LoadVoucher(txt_vno.Text)
            End If
        End If
        btn_prev.Enabled = True
        ManagePreNextButns()
    End Sub

    Private Sub rb_movslips_CheckedChanged(sender As Object, e As EventArgs) Handles rb_movslips.CheckedChanged
        ' Slip navigation builds its query without the party filter, so the party option is
        ' cleared and locked while slip mode is on.
        If rb_movslips.Checked Then
            chk_movparty.Enabled = False
            chk_movparty.Checked = False
        Else
            chk_movparty.Enabled = True
        End If
        ManagePreNextButns()
    End Sub

    Private Sub chk_movparty_CheckedChanged(sender As Object, e As EventArgs) Handles chk_movparty.CheckedChanged
        ManagePreNextButns()

    End Sub

    Private Sub btn_next_Click(sender As Object, e As EventArgs) Handles btn_next.Click
        ' The button's caption selects the mode. If the caption text is changed, this branch is
        ' never taken and a click always navigates instead.
        If btn_next.Text = "&New [Ctrl+PgUp]" Then
            EditMode = False
            DTABLE_BILLS.Clear()
            DTBLE_RECEIPTS.Clear()
            ALIST_BILLS.Clear()
            ' Setting Rows.Count to 1 keeps only the first row of each grid and drops all entered
            ' rows.
            Me.flx_main.Rows.Count = 1
            Me.flx_bills_entries.Rows.Count = 1
            Me.flx_old_recipts.Rows.Count = 1
            Me.flx_rec_entry.Rows.Count = 1

            ' A fresh slip number is assigned before the blank row is appended to flx_main.
            txt_Slip.Text = GenerateSlipNo()

            Me.Text = "New Receipt Vouchers of " & _mnuName

            InsertNewRowAtLast(Me.flx_main, 1)
            ' After starting a new receipt, the button stays disabled; this branch does not call
            ' ManagePreNextButns.
            btn_next.Enabled = False
            chk_movparty.Checked = False
        Else
            btn_next.Enabled = False
            Dim nxtID As Integer = GetNextTransaction()
            If nxtID > 0 Then
                If rb_movslips.Checked Then
                    LoadSlipData(False)
                Else
                    LoadVoucher(txt_vno.Text)
                End If
            End If
            btn_next.Enabled = True
            ManagePreNextButns()
        End If
    End Sub

    ''' <summary>
    ''' An acid of 0 always hides the panel, whatever mshow is. Otherwise the panel is placed 2 px
    ''' right of the active control and 5 px below its bottom edge. For example, a control at Top
    ''' 100 with Height 20 puts the panel at Top 125.
    ''' </summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, acid As Integer)
        Try
            If acid = 0 Then
                pnl_acinfo.Visible = False
                Exit Sub
            End If

            If mshow Then
                GetAcInfo(acid, Me.conn)

                pnl_acinfo.Left = Me.ActiveControl.Left + 2
                pnl_acinfo.Top = Me.ActiveControl.Top + Me.ActiveControl.Height + 5
                pnl_acinfo.Visible = True
            Else
                pnl_acinfo.Visible = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        End Try
    End Sub

    Private Sub GetAcInfo(acid As Integer, conn As MySql.Data.MySqlClient.MySqlConnection)
        Try

            ' Each returned row overwrites the same labels, so the last row wins. Only ADDRESS is
            ' null-guarded. A DBNull in another column fails the text assignment; that error goes
            ' to Exceptions, and labels set earlier in the row stay filled.
            For Each dr As DataRow In Services.GetAccountMasterShower(acid, conn).Rows
                Me.LBL_PARTY_INFO.Text = dr("ACNAME")
                Me.LBL_ADDRESS.Text = IIf(IsDBNull(dr("ADDRESS")), "", dr("ADDRESS"))
                Me.LBL_CODE.Text = dr("CODE")
                Me.PanLabel.Text = dr("PAN")
                Me.TinLabel.Text = dr("TIN")
                Me.LBL_BROKER.Text = dr("BROKER")
                Me.lbl_trans.Text = dr("TRANS")
                Me.lbl_phone.Text = dr("PHONE")
                Me.lbl_remarks.Text = dr("AcTERMS").ToString.Trim.ToUpper
                ' Values pass through Val and are shown with two decimals, so 2.5 displays as 2.50
                ' and a non-numeric value as 0.00.
                Me.lbl_INF_dhara.Text = Val(dr("AcDHARA")).ToString("0.00")
                Me.lbl_intrate.Text = Val(dr("int_perc")).ToString("0.00")
                Me.ExceptionNoLabel.Text = dr("AcExiseNO")
                Me.LBL_DISCTRICT.Text = dr("district")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetAcInfo")
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Moves every recdtrn_trans row from slip retchqvhid to slip newvhid and moves the partentry
    ''' flag between the two vouchers. It then recomputes received totals for the bills involved and
    ''' shifts previous-year adjustments. It returns True only if every step completes without an
    ''' exception.
    ''' </summary>
    Private Function ShiftAdjustmentsfrmRetChque(retchqvhid As Integer, newvhid As Integer, chqDate As DateTime, chqno As String) As Boolean
        Dim stQry As String = ""
        Dim dTable As New System.Data.DataTable
        Dim count As Integer = 0
        Dim nwtrnid As String = ""
        Dim trnsid As String = ""
        Dim billids As New ArrayList
        Dim cramount As Double = 0
        Dim sRecDt As String = ""
        Dim sRecVhNo As Integer = 0
        ' The cheque number is escaped for use inside a quoted SQL literal; a Nothing value
        ' becomes an empty string.
        Dim varChqNo As String = If(chqno Is Nothing, "", MySql.Data.MySqlClient.MySqlHelper.EscapeString(chqno))

        Try
            ' Any rows already on the new slip are deleted first, so running the shift again does
            ' not leave duplicates.
            stQry = "delete from recdtrn_trans where (SlipID=" & newvhid & "); commit;"
            Services.ExecuteQuery(stQry, True, conn)

            stQry = "select * from recdtrn_trans where (SlipID=" & retchqvhid & ") order by TrnasID;"
            dTable = Services.ExecuteQuery(stQry, conn).Tables(0)
            For Each dr As DataRow In dTable.Rows
                ' Only rows with TypeID 0 contribute bill ids for the later total recalculation;
                ' all rows are moved.
                If Val(dr("TypeID")) = 0 Then
                    billids.Add(dr("BillID"))
                End If
                trnsid = dr("TrnasID")
                count = count + 1
                ' The new key is the voucher id padded to 12 digits, a dot, then the running count
                ' padded to 3. For voucher 4521, the third row gets 000000004521.003. Rows are
                ' renumbered in TrnasID order.
                nwtrnid = Format(newvhid, Replace(Space(12), " ", "0")) & "." & Format(count, Replace(Space(3), " ", "0"))
                stQry = "update recdtrn_trans set SlipID=" & newvhid & ",billorchqdate='" & chqDate.ToString("yyyy/MM/dd") & "',SlipID=" & newvhid & ",TrnasID='" & nwtrnid & "',Slip='" & newvhid & "' where (TrnasID='" & trnsid & "'); commit;"
                Services.ExecuteQuery(stQry, True, conn)
            Next
            ' Both partentry updates are sent in one ExecuteQuery call: the returned voucher is
            ' set to 0 and the new one to 1.
            stQry = "update recdtrn set partentry='0' where (trnasid=" & retchqvhid & "); commit;"
            stQry = stQry & "update recdtrn set partentry='1' where (trnasid=" & newvhid & "); commit;"
            Services.ExecuteQuery(stQry, True, conn)

            For i As Integer = 0 To billids.Count - 1
                sRecVhNo = 0
                ' sRecVhNo is reset for each bill because GetTotalReceipt leaves it unchanged when
                ' the bill has no receipt rows.
                cramount = GetTotalReceipt(CInt(billids(i)), sRecDt, sRecVhNo)
                stQry = "update billmaster set upd='1',RecPayAmount=" & cramount & ",RECD_DT='" & sRecDt & "',RECD_VH=" & sRecVhNo & ",RECD_CHQ='" & varChqNo & "' where (trnasid=" & billids(i) & "); commit;"
                ' The bill_add_less_trans link is re-pointed only when the billmaster update
                ' reports success.
                If Services.ExecuteQuery(stQry, True, conn) Then
                    stQry = "update bill_add_less_trans set recpay_id=" & newvhid & " where (recpay_id=" & retchqvhid & ") and (billtransid=" & billids(i) & ") and (TTYPE='BILL'); commit;"
                    Services.ExecuteQuery(stQry, True, conn)
                End If
            Next
            _ComnFnc.ShiftPreviousYearAdjustedPaymentVoucher(_AcYear, retchqvhid, newvhid, conn)
            ShiftAdjustmentsfrmRetChque = True
        Catch ex As Exception
            ' Each earlier statement is committed on its own, so a failure here returns False with
            ' the earlier changes already applied.
            ShiftAdjustmentsfrmRetChque = False
            Exceptions(ex.Message, "ShiftAdjustmentsfrmRetChque")
        Finally
            billids = Nothing
            dTable.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sums cramount over the bill's typeid -1 rows and reports the latest BillOrChqDate and the
    ''' highest voucher number through the ByRef arguments. The left join plus ifnull gives a
    ''' voucher number of 0 when no recdtrn row matches.
    ''' </summary>
    Private Function GetTotalReceipt(billid As Integer, ByRef recdDt As String, ByRef recdVhno As Integer) As Double
        Dim amt As Double = 0
        Dim stQry As String = ""
        Dim dTable As New System.Data.DataTable
        Try
            ' A fixed fallback date is set first, so recdDt always holds a yyyy/MM/dd string even
            ' when no receipt rows exist.
            recdDt = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
            stQry = "select sum(recdtrn_trans.cramount) as amt,max(recdtrn_trans.BillOrChqDate) as BillOrChqDate, ifnull(max(recdtrn.VoucherNo),0) as VoucherNo from recdtrn_trans left join recdtrn on (recdtrn.TrnasID=recdtrn_trans.SlipID) where (recdtrn_trans.billid=" & billid & ") and (recdtrn_trans.typeid=-1) group by recdtrn_trans.billid;"
            dTable = Services.ExecuteQuery(stQry, conn).Tables(0)
            ' With no matching rows, the amount stays 0 and recdVhno keeps the caller's value.
            If dTable.Rows.Count > 0 Then
                amt = Val(dTable.Rows(0)("amt"))
                recdDt = Date.Parse(dTable.Rows(0)("BillOrChqDate")).ToString("yyyy/MM/dd")
                recdVhno = Val(dTable.Rows(0)("VoucherNo"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetTotalReceipt")
        Finally
            dTable.Dispose()
        End Try
        Return amt
    End Function

    ''' <summary>
    ''' Struct for Flex chield
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure fchild
        ''' <summary>
        ''' Every field is an Integer.
        ''' </summary>
        Dim srno As Integer
        Dim bno As Integer
        Dim taxamt As Integer
        Dim party As Integer
        Dim oldrec As Integer
        Dim rg As Integer
        Dim dcnote As Integer
        Dim tds As Integer
        Dim bamt As Integer
        Dim recamt As Integer
        Dim bal As Integer
        Dim chqbal As Integer
        Dim trid As Integer
        Dim rowid As Integer
        Dim Billid As Integer
        Dim partyid As Integer
        Dim fullpaid As Integer
        Dim menutype As Integer
        Dim voucher As Integer
        Dim eptid As Integer
        Dim bill_AL_Post_JV As Integer
        Dim tot_al As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim days As Integer
        Dim bcd As Integer
        Dim bremark As Integer
    End Structure

    Private Structure fentry
        Dim srno As Integer
        Dim types As Integer
        Dim remarks As Integer
        Dim rate As Integer
        Dim onamt As Integer
        Dim amt As Integer
        Dim bbal As Integer
        Dim rowid As Integer
        Dim Billid As Integer
        Dim alid As Integer
        Dim alacid As Integer
        Dim alacpost As Integer
        Dim alformula As Integer
        Dim alcalwithbill As Integer
        Dim alBehavior As Integer
        Dim alout_kind As Integer
    End Structure

    Private Structure BillDataGridColumns
        Dim vhno As Integer
        Dim bdt As Integer
        Dim days As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim dhara As Integer
        Dim paydays As Integer
        Dim duedt As Integer
        Dim transport As Integer
        Dim nocases As Integer
        Dim terms As Integer
        Dim remark As Integer
    End Structure

    Private Structure flxold
        Dim SrNo As Integer
        Dim Vno As Integer
        Dim Slip As Integer
        Dim ChqNo As Integer
        Dim BankName As Integer
        Dim RcvdAmt As Integer
        Dim rowid As Integer
        Dim RcvdDate As Integer
        Dim menutype As Integer
        Dim coid As Integer
        Dim current As Integer
        Dim billid As Integer
    End Structure

    ''' <summary>
    ''' Its voucher and partyid field names match the fcolMain members that GetNextTransaction
    ''' passes to flx_main as column indexes.
    ''' </summary>
    Private Structure fmastercol
        Dim SrNo As Integer
        Dim BillNo As Integer
        Dim Party As Integer
        Dim dates As Integer
        Dim chqno As Integer
        Dim bank As Integer
        Dim amt As Integer
        Dim remarks As Integer
        Dim partyid As Integer
        Dim voucher As Integer
        Dim trid As Integer
        Dim rowid As Integer
        Dim adjbill As Integer
        Dim oldVoucher As Integer
        Dim user_remk As Integer
        Dim autopost As Integer
        Dim chqRetrn As Integer
        Dim chqret_vhid As Integer
    End Structure

    ''' <summary>
    ''' Like the other structures here, it holds only Integer fields.
    ''' </summary>
    Private Structure lstadless
        Dim vhno As Integer
        Dim billno As Integer
        Dim bdate As Integer
        Dim rate As Integer
        Dim desc As Integer
        Dim alid As Integer
    End Structure
End Class
