' Records bill-level adjustments on this form: the brokerage for a bill, the add/less rows typed
' into the flxal grid, and the journal and GARRETRA postings made from them. ManageBill_AL
' branches on cmb_postjv. "NO" writes each positive-amount grid row into bill_add_less_trans,
' while "YES" builds one journal voucher and posts each positive row as a journal line plus a
' GARRETRA row. WriteOffBill first deletes what an earlier save produced and then calls
' ManageBill_AL again. UpdateNETAMOUNT rewrites the bill totals and the bill's two ALCODE=0
' GARRETRA rows. txt_bill.Tag carries the bill id and flxal.Tag carries the voucher id between
' these methods.
Imports GARRETRA.Common.Common
Imports GARRETRA.Common.comfunc
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Accounts.SASBL
Imports GARRETRA.Listers.Listers
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel

Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Save Brokerage"
    ''' <summary>
    ''' A positive amount inserts or updates the single brokerage row keyed by the bill id in
    ''' txt_bill.Tag. Zero, a negative value or non-numeric text (Val gives 0) deletes that row
    ''' instead. If the date text does not parse, the exception is reported through Exceptions and
    ''' nothing is written.
    ''' </summary>
    Private Sub SaveBrokerage()
        Dim qry As String = String.Empty
        Dim id As Integer = Val(txt_bill.Tag)
        Dim brokeamt As Double = Val(txtBrokerage.Text)
        Dim brokedt As String = ""

        Try
            If brokeamt > 0 Then
                ' The date is stored as dd/MM/yyyy text, not as a date value, so other code
                ' reading brok_dt sees that string form.
                brokedt = Date.Parse(txtBrokDate.Text).ToString("dd/MM/yyyy")

                ' A Nothing result from IsEntryExist is taken to mean the bill has no brokerage
                ' row yet, which chooses the insert; any other result chooses the update.
                If IsNothing(comnFunc.IsEntryExist("brokerage", "billid", "billid", id, conn, "")) Then
                    qry = "insert into brokerage (billid,brok_dt,brok_amt) values (@billid,@brok_dt,@brok_amt); commit;"
                Else
                    qry = "update brokerage set brok_dt=@brok_dt,brok_amt=@brok_amt where (billid=@billid); commit;"
                End If

                Using cmd As New MySqlCommand(qry, conn)
                    cmd.Parameters.AddWithValue("@billid", id)
                    cmd.Parameters.AddWithValue("@brok_dt", brokedt)
                    cmd.Parameters.AddWithValue("@brok_amt", brokeamt)

                    cmd.ExecuteNonQuery()
                End Using

            Else
                ' id came from Val, so it is always a number when it is concatenated into the
                ' delete.
                qry = "delete from brokerage where (billid=" & id & "); commit;"
                comnFunc.ExecuteQry(qry, conn)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SaveBrokerage")
        End Try
    End Sub

#End Region

#Region "GetHasteID"
    ''' <summary>
    ''' Returns the trnasid of the first hastemaster row whose hastedesc matches. It returns 0 when
    ''' there is no match (after a message box) or when the query throws. A Nothing argument is
    ''' searched as an empty description.
    ''' </summary>
    Private Function GetHasteID(haste As String) As Integer
        Dim tid As Integer = 0

        Dim qry As String = "select trnasid from hastemaster where (hastedesc='" & MySqlHelper.EscapeString(If(haste, "")) & "')"

        Dim dt As New DataTable
        Try

            dt = Services.ExecuteQuery(qry, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                tid = Val(dt.Rows(0)("TrnasID"))
            Else
                MessageBox.Show("Haste notr found.", My.Application.Info.Title, MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetHasteID")
        Finally
            dt.Dispose()
        End Try

        Return tid
    End Function
#End Region

#Region "WriteOffBill"

    ''' <summary>
    ''' The deletes run in a fixed order: add/less rows, GARRETRA BADJ rows, then the journal master
    ''' and its lines. After that, ManageBill_AL saves the current grid again, so the old rows must
    ''' be gone first or they would be duplicated. Each statement commits on its own, so a failure
    ''' midway keeps the deletes already done. The function returns True only if every step finished
    ''' without an exception.
    ''' </summary>
    Private Function WriteOffBill() As Boolean
        Dim ret As Boolean = False
        Dim qry As String = ""
        Try
            ' Add/less rows saved through this path carry the negated bill id in recpay_id. For
            ' example, bill 57 is stored as -57, which matches the argument passed to
            ' ManageBill_AL below.
            qry = "delete from bill_add_less_trans where (recpay_id=" & Val(txt_bill.Tag) * -1 & "); commit;"
            Services.ExecuteQuery(qry, True, conn)

            ' This matches only rows written by SaveIntoGARRETRA, which always uses menu type 501
            ' and type BADJ.
            qry = "delete from garretra where (companyid=" & COMPANYID & ") and (al_type='badj') and (bill='" & MySqlHelper.EscapeString(txt_bill.Text) & "') and (billid=" & Val(txt_bill.Tag) & ") and (menutype=501); commit;"
            Services.ExecuteQuery(qry, True, conn)

            ' flxal.Tag must still hold the voucher id from the last "YES" save. An empty Tag
            ' gives 0, so no voucher row is matched.
            qry = "delete from journaltrn where trnasid=" & Val(flxal.Tag) & ";commit;"
            Services.ExecuteQuery(qry, True, conn)

            qry = "delete from journaltrn_trans where mastertransid=" & Val(flxal.Tag) & ";commit;"
            Services.ExecuteQuery(qry, True, conn)

            ' newrecid is used only by the "NO" branch of ManageBill_AL; the "YES" branch ignores
            ' it.
            ManageBill_AL(Val(txt_bill.Tag) * -1)
            ret = True

        Catch ex As Exception
            Exceptions(ex.Message, "WriteOffBill")
        End Try

        Return ret
    End Function
#End Region


#Region "Manage Bill Add/less"
    ''' <summary>
    ''' Row 0 of flxal is skipped and rows with a zero or non-numeric amount are ignored. Any
    ''' cmb_postjv text other than YES or NO makes the method do nothing. The wait cursor is
    ''' restored in Finally even when a save throws.
    ''' </summary>
    Private Sub ManageBill_AL(newrecid As Integer)
        Dim qry As String = ""

        Dim netamt As Double = 0
        Try

            Cursor = Cursors.WaitCursor

            If cmb_postjv.Text.ToUpper = "NO" Then

                Dim recid As Integer = Val(txt_bill.Tag)
                ' The current net amount is read once, and every row's outputamount is computed
                ' from that same base rather than chained. With a base of 1000, an ADD row of 50
                ' stores 1050, and a following LESS row of 20 stores 980, not 1030.
                Dim actualnetamt As Double = GetCurrentBillNetAmt(recid, 0)
                netamt = actualnetamt

                With flxal
                    For i As Integer = 1 To .Rows.Count - 1

                        If Val(.GetDataDisplay(i, fcolentry.amt)) > 0 Then

                            qry = "insert into `bill_add_less_trans` (`trnasid`, `billtransid`, `srno`, `description`, `postinaccount`, `rateamount`, `onamount`, `amount`, `remark`, `outputamount`, `altransid`, `actransid`, `expression`, `behavior`, `calwithbill`, `sourcevalue`, `aloutput`, `companyid`, ttype, `recpay_id`) values (" &
                                "@trnasid,@billtransid,@srno,@description,@postinaccount,@rateamount,@onamount,@amount,@remark,@outputamount," &
                                "@altransid,@actransid,@expression,@behavior,@calwithbill,@sourcevalue,@aloutput,@companyid,'BILL',@recpay_id); commit;"

                            Using cmd As New MySqlCommand(qry, conn)
                                ' trnasid and srno are fetched from the table before each insert,
                                ' and srno is numbered within this BillTransID only.
                                cmd.Parameters.AddWithValue("@trnasid", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                                cmd.Parameters.AddWithValue("@billtransid", Val(txt_bill.Tag))
                                cmd.Parameters.AddWithValue("@srno", Services.GetMaxNo("bill_add_less_trans", "SrNo", "BillTransID=" & Val(txt_bill.Tag).ToString, conn))
                                cmd.Parameters.AddWithValue("@description", .GetDataDisplay(i, fcolentry.types))
                                ' A row with no add/less id (zero, negative or blank) stores "-1"
                                ' in postinaccount; a row with an id stores "0".
                                cmd.Parameters.AddWithValue("@postinaccount", IIf(Val(.GetDataDisplay(i, fcolentry.alid)) <= 0, "-1", "0").ToString)
                                cmd.Parameters.AddWithValue("@rateamount", Val(.GetDataDisplay(i, fcolentry.rate)))
                                cmd.Parameters.AddWithValue("@onamount", Val(.GetDataDisplay(i, fcolentry.onamt)))
                                cmd.Parameters.AddWithValue("@amount", Val(.GetDataDisplay(i, fcolentry.amt)))
                                ' The remark is cut to its first 30 characters before storing.
                                cmd.Parameters.AddWithValue("@remark", Mid(.GetDataDisplay(i, fcolentry.remarks), 1, 30))
                                cmd.Parameters.AddWithValue("@outputamount", CDbl(IIf(.GetDataDisplay(i, fcolentry.alBehavior).ToUpper = "ADD", actualnetamt + Val(.GetDataDisplay(i, fcolentry.amt)), actualnetamt - Val(.GetDataDisplay(i, fcolentry.amt)))))
                                cmd.Parameters.AddWithValue("@altransid", Val(.GetDataDisplay(i, fcolentry.alid)))
                                cmd.Parameters.AddWithValue("@actransid", Val(.GetDataDisplay(i, fcolentry.alacid)))
                                cmd.Parameters.AddWithValue("@expression", .GetDataDisplay(i, fcolentry.alformula))
                                cmd.Parameters.AddWithValue("@behavior", .GetDataDisplay(i, fcolentry.alBehavior))
                                cmd.Parameters.AddWithValue("@calwithbill", .GetDataDisplay(i, fcolentry.alcalwithbill))
                                cmd.Parameters.AddWithValue("@sourcevalue", .GetDataDisplay(i, fcolentry.alsourcevalue))
                                cmd.Parameters.AddWithValue("@aloutput", .GetDataDisplay(i, fcolentry.aloutput))
                                cmd.Parameters.AddWithValue("@companyid", COMPANYID)
                                cmd.Parameters.AddWithValue("@recpay_id", newrecid)

                                cmd.ExecuteNonQuery()
                            End Using

                        End If
                    Next
                End With

            ElseIf cmb_postjv.Text.ToUpper = "YES" Then

                Dim accid As Integer = Val(txt_party.Tag)
                Dim jid As Integer = 0
                Dim genslipno As Integer = 0

                ' If grid row 1 is skipped for a non-positive amount, SaveMasterData is never
                ' called, and jvid keeps the voucher id already held in flxal.Tag.
                Dim jvid As Integer = Val(flxal.Tag)

                Dim pDebit As Boolean = False
                Dim serno As Integer = 1


                With flxal
                    For idx As Integer = 1 To .Rows.Count - 1

                        If Val(.GetDataDisplay(idx, fcolentry.amt)) > 0 Then

                            ' The side depends on the document type. For sales, ADD rows set
                            ' pDebit True. For purchases, ADD rows set it False. With neither
                            ' radio checked, menu types 201 to 299 follow the purchase rule and
                            ' every other type follows the sales rule. Any behaviour other than
                            ' ADD takes the opposite side.
                            If rb_sales.Checked = True Then
                                Select Case .GetDataDisplay(idx, fcolentry.alBehavior).ToString.ToUpper
                                    Case "add".ToUpper
                                        pDebit = True
                                    Case Else
                                        pDebit = False
                                End Select

                            ElseIf rb_purc.Checked = True Then

                                Select Case .GetDataDisplay(idx, fcolentry.alBehavior).ToString.ToUpper
                                    Case "add".ToUpper
                                        pDebit = False
                                    Case Else
                                        pDebit = True
                                End Select
                            Else
                                Select Case _MENUTYPE
                                    Case 201 To 299
                                        Select Case .GetDataDisplay(idx, fcolentry.alBehavior).ToString.ToUpper
                                            Case "add".ToUpper
                                                pDebit = False
                                            Case Else
                                                pDebit = True
                                        End Select
                                    Case Else
                                        Select Case .GetDataDisplay(idx, fcolentry.alBehavior).ToString.ToUpper
                                            Case "add".ToUpper
                                                pDebit = True
                                            Case Else
                                                pDebit = False
                                        End Select
                                End Select
                            End If

                            If idx = 1 Then
                                ' The voucher master is created only while handling grid row 1, so
                                ' every later row is added to that one voucher.
                                jvid = SaveMasterData(jid, genslipno, jvid)
                            End If

                            ' A voucher id of zero or less shows a message and stops the loop, and
                            ' rows already posted in this run stay saved.
                            If jvid > 0 Then
                                ' The voucher id is kept on the grid so WriteOffBill and
                                ' SaveIntoGARRETRA can refer to the same journal.
                                .Tag = jvid
                                ' When pDebit is True, "Credit" is passed here, and the same flag
                                ' goes to SaveIntoGARRETRA unchanged.
                                If SaveTransactionData(jvid, jid, .GetDataDisplay(idx, fcolentry.remarks), .GetDataDisplay(idx, fcolentry.alacid), accid, IIf(pDebit, "Credit", "Debit"), Val(.GetDataDisplay(idx, fcolentry.amt)), serno, .GetDataDisplay(idx, fcolentry.alid), .GetDataDisplay(idx, fcolentry.rate), .GetDataDisplay(idx, fcolentry.onamt), .GetDataDisplay(idx, fcolentry.bbal)) Then
                                    ' The GARRETRA row is written only when the journal line
                                    ' saved. serno advances only then, so line numbers stay
                                    ' consecutive across the lines that were saved.
                                    SaveIntoGARRETRA(.GetDataDisplay(idx, fcolentry.amt), .GetDataDisplay(idx, fcolentry.alBehavior), .GetDataDisplay(idx, fcolentry.alacid),
                        Val(txt_bill.Tag), .GetDataDisplay(idx, fcolentry.remarks), jid, txt_bill.Text, accid, "", Date.Parse("26/05/1979"), IIf(chkstst.Checked = True, "1", "0"), .GetDataDisplay(idx, fcolentry.alid),
                        .GetDataDisplay(idx, fcolentry.rate), .GetDataDisplay(idx, fcolentry.onamt), .GetDataDisplay(idx, fcolentry.bbal), pDebit, genslipno)
                                    serno = serno + 1
                                End If
                            Else
                                MessageBox.Show("Could not save the Journal Data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit For
                            End If

                        End If

                    Next
                End With


            Else
                'Nothing to do

            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ManageBill_AL")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region "Save Data into GARRETRA"

    ''' <summary>
    ''' Forwards one add/less line to Services.SaveGARRETRATransaction. It uses menu type 501 and
    ''' type "BADJ", the form's company and year, the date from txtmsk_Date, and the voucher id from
    ''' flxal.Tag. Exceptions are reported here and not rethrown, so ManageBill_AL goes on to the
    ''' next row.
    ''' </summary>
    Private Sub SaveIntoGARRETRA(alamt As Double, albehaviour As String, alacid As Integer, billid As Integer,
                            remarks As String, pVoucher As Integer, mbillno As String, mpartyid As Integer,
                            mchequeno As String, mchequedt As Date, ptallied As String,
                            alcode As Integer, alrate As Double, alonamount As Double,
                            billbalance As Double, pIsPartyDebit As Boolean, pslip As Integer)
        Try
            Services.SaveGARRETRATransaction(pVoucher, billid, mbillno, mpartyid, alacid, COMPANYID, 501, Date.Parse(txtmsk_Date.Text), alamt, 0,
                                        mchequeno, mchequedt, 0, billbalance, 0, remarks, "1", _UserID, pslip.ToString,
                                        Date.Parse("26/05/1979"), "0", alcode, alrate, alonamount, 0, Val(flxal.Tag),
                                        _ACYear, pIsPartyDebit, conn, 0, False, 0, False, 0, "", "BADJ", "", "", "0",
                                        Date.MinValue, False, 0)

        Catch ex As Exception
            Exceptions(ex.Message, "SaveIntoGARRETRA")
        End Try
    End Sub

#End Region

#Region "Update Bill Net Amount"

    ''' <summary>
    ''' A net amount of zero shows a message and leaves the database unchanged. Otherwise billmaster
    ''' gets both totals, and the two bill-level GARRETRA rows (RecType 1 and 2, ALCODE 0) get
    ''' actnetamt on opposite sides.
    ''' </summary>
    Private Sub UpdateNETAMOUNT()
        Dim netamt As Double = 0
        Dim actnetamt As Double = 0
        Dim qry As String = String.Empty
        Dim recid As Integer = 0

        Dim rddd As MySqlDataReader = Nothing

        Try

            netamt = GetCurrentBillNetAmt(txt_bill.Tag, actnetamt)
            If netamt = 0 Then
                MessageBox.Show("Invalid Net Amount. Bill can not be updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The text box shows the new amount before the update runs, even if the update later
            ' fails.
            txt_netamt.Text = netamt

            qry = "UPDATE billmaster SET NetAmount=" & netamt & ",ActualNetAmount=" & actnetamt & " WHERE TrnasID=" & Val(txt_bill.Tag) & ";commit;"
            If Services.ExecuteQuery(qry, True, conn) = True Then

                Dim dcmnd As MySqlCommand

                dcmnd = conn.CreateCommand()
                dcmnd.CommandTimeout = conn.ConnectionTimeout

                Dim i As Integer = 1

                ' The loop runs once for RecType 1 and once for RecType 2. If several rows match,
                ' the last TrnasID read wins. If none match, recid stays 0 and the update targets
                ' TrnasID 0.
                For i = 1 To 2

                    recid = 0
                    qry = "SELECT TrnasID FROM GARRETRA WHERE MenuType=" & txt_netamt.Tag & " AND BillID=" & txt_bill.Tag & " AND RecType=" & i & " AND ALCODE=0;"
                    dcmnd.CommandText = qry

                    rddd = dcmnd.ExecuteReader
                    While rddd.Read
                        recid = rddd.GetInt32(0)
                    End While
                    ' The reader must be closed before the next ExecuteReader or UPDATE, because a
                    ' MySqlConnection allows only one open reader at a time.
                    If Not IsNothing(rddd) Then rddd.Close()

                    ' For menu types 201 to 299, RecType 1 is credited and RecType 2 is debited;
                    ' other types are the reverse. For example, with menu type 250 and actnetamt
                    ' 1180, RecType 1 gets CrAmount 1180 and DrAmount 0.
                    Select Case Val(txt_netamt.Tag)
                        Case 201 To 299

                            If i = 1 Then
                                Services.ExecuteQuery("UPDATE GARRETRA SET CrAmount=" & actnetamt & ",DrAmount=0 WHERE (TrnasID=" & recid & ");commit;", True, conn)
                            Else
                                Services.ExecuteQuery("UPDATE GARRETRA SET DrAmount=" & actnetamt & ",CrAmount=0 WHERE (TrnasID=" & recid & ");commit;", True, conn)
                            End If

                        Case Else

                            If i = 1 Then
                                Services.ExecuteQuery("UPDATE GARRETRA SET DrAmount=" & actnetamt & ",CrAmount=0 WHERE (TrnasID=" & recid & ");commit;", True, conn)
                            Else
                                Services.ExecuteQuery("UPDATE GARRETRA SET CrAmount=" & actnetamt & ",DrAmount=0 WHERE (TrnasID=" & recid & ");commit;", True, conn)
                            End If
                    End Select

                Next

                ' The command is disposed only on the success path.
                dcmnd.Dispose()

            End If

        Catch ex As Exception
            Exceptions(ex.Message, "UpdateNETAMOUNT")
        Finally
            ' Closes the reader if an exception left it open during the loop.
            If Not IsNothing(rddd) Then rddd.Close()
        End Try

    End Sub

#End Region

#Region "Button Only"

#Region "Change Button Color"

    ''' <summary>
    ''' Entering Save, Cancel or Close turns its text red, and leaving the button turns it back to
    ''' black through the two handlers below.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub

    Private Sub btn_Save_Enter(sender As Object, e As System.EventArgs) Handles btn_Save.Enter, btn_cancel.Enter, btn_close.Enter
        ChangeBtnColorOnEnter(CType(sender, System.Windows.Forms.Button))
    End Sub

    Private Sub btn_Save_Leave(sender As Object, e As System.EventArgs) Handles btn_Save.Leave, btn_cancel.Leave, btn_close.Leave
        ChangeBtnColorOnLeave(CType(sender, System.Windows.Forms.Button))
    End Sub

#End Region


#End Region

    Private Sub tp_bills_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles tp_bills.Paint
        ' Each silver rule starts 2 pixels after a section label and sits 8 pixels below the
        ' label's top. It ends 8 pixels before the next label, or 8 pixels before the tab page's
        ' right edge.
        e.Graphics.DrawLine(Pens.Silver, lbl_bd.Left + lbl_bd.Width + 2, lbl_bd.Top + 8, lbl_rgd.Left - 8, lbl_bd.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_rgd.Left + lbl_rgd.Width + 2, lbl_rgd.Top + 8, tp_bills.Width - 8, lbl_rgd.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_ald.Left + lbl_ald.Width + 2, lbl_ald.Top + 8, tp_bills.Width - 8, lbl_ald.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_payd.Left + lbl_payd.Width + 2, lbl_payd.Top + 8, tp_bills.Width - 8, lbl_payd.Top + 8)
        e.Graphics.DrawLine(Pens.Silver, lbl_stst_msg.Left + lbl_stst_msg.Width + 2, lbl_stst_msg.Top + 8, tp_bills.Width - 8, lbl_stst_msg.Top + 8)

    End Sub

    ''' <summary>
    ''' Balance is recomputed whenever any of the three amount boxes validates.
    ''' </summary>
    Private Sub txt_tal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_rg.Validating, txt_tal.Validating, txt_trgp.Validating
        Balance()

    End Sub

    Private Sub txt_bill_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_bill.KeyPress
        ' Character code 13 is the Enter key, which loads the bill that was typed.
        If Asc(e.KeyChar) = 13 Then
            LoadBill()
        End If

    End Sub

    ''' <summary>
    ''' Save and the history link are enabled only when the bill text is not blank and a bill id is
    ''' already held in Tag.
    ''' </summary>
    Private Sub txt_bill_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_bill.Validating
        If txt_bill.Text.Trim.Length = 0 Then
            btn_Save.Enabled = False
            lnklbl_hist.Enabled = False
        Else
            If Val(txt_bill.Tag) <> 0 Then
                btn_Save.Enabled = True
                lnklbl_hist.Enabled = True
            Else
                lnklbl_hist.Enabled = False
                btn_Save.Enabled = False
            End If
        End If
    End Sub

#Region "Refresh Add/Less Description"
    Private Sub RefreshAddLess()

        Try

            Cursor = Cursors.WaitCursor
            ' The table is cleared before it is replaced. If GetAddLessMaster throws,
            ' DTBLE_ADDLESS is left empty.
            DTBLE_ADDLESS.Clear()
            DTBLE_ADDLESS = Services.GetAddLessMaster(conn)

        Catch ex As Exception
            Exceptions(ex.Message, "RefreshAddLess")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region "Load Add/Less Description"

    ''' <summary>
    ''' When acPostOnly is True, only descriptions with a nonzero AcTrnasID are listed; otherwise
    ''' every row with a non-empty description is listed. The leading "|" adds a blank first choice.
    ''' For example, Freight and Discount give "|Freight|Discount|". The combo list is cleared
    ''' first, so an empty table leaves no choices in the column.
    ''' </summary>
    Private Sub LoadAddLessDesc(acPostOnly As Boolean)

        flxal.Cols(fcolentry.types).ComboList = ""

        If DTBLE_ADDLESS.Rows.Count = 0 Then
            Exit Sub
        End If

        Dim strlist As String = "|"

        Dim foundRow() As DataRow


        Try

            Cursor = Cursors.WaitCursor

            If acPostOnly Then
                foundRow = DTBLE_ADDLESS.Select("AcTrnasID<>'0'")
            Else
                foundRow = DTBLE_ADDLESS.Select("ALDescptn<>''")
            End If

            If foundRow.Length > 0 Then
                For i As Integer = 0 To foundRow.Length - 1
                    strlist = strlist & foundRow(i).Item("ALDescptn") & "|"
                Next
            End If

            flxal.Cols(fcolentry.types).ComboList = strlist

        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDesc : Construction 1")
        Finally
            foundRow = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
