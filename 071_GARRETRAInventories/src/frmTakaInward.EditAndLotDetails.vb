' Handles the mill and main-account pickers, lot-based reconciliation of received quantities, and
' a lot-details popup for the inward entry form. Typing the first character into either account
' box opens the account lister, and the chosen row's id goes into the box's Tag; txt_Account.Tag
' then acts as the mill id for every query below, together with _CompanyID. SetLOTClearance and
' LoadLOTDetails read through the form's shared conn. EditUpdate and Deldata each open their own
' conn1 to recompute or reverse the Rpcs/rqty/RShort totals and the upd flag on billmaster.
' ShowLOTDetails opens the gp_lotd popup, and LoadLOTDetails fills it from a challan number.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

#Region "Account lister filter"

    Private Sub txt_Account_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Account.TextChanged
        Dim mdt As New DataTable
        Try
            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0
                _TDSPercentage = 0
                _SDays = 0
            ElseIf txt_Account.Text.Length = 1 Then
                Dim strlist As New accountLister.listerfrm
                ' Only row 0 of the returned table is used. An empty table leaves the Tag at 0, so
                ' the account counts as not chosen.
                mdt = strlist.LoadLister(Me.MdiParent, 0, _
                                       txt_Account.Text, "0", _CompanyID, conn, _
                                    0, txt_MainAc.Tag, 0, "", 0, False)

                If mdt.Rows.Count > 0 Then
                    txt_Account.Tag = mdt.Rows(0).Item("TrnasID")
                    txt_Account.Text = mdt.Rows(0).Item("Account")
                    ' MILL_PERC is refreshed on every pick, even in edit mode, unlike the values
                    ' set inside the EditMode check below.
                    MILL_PERC = Val(mdt.Rows(0).Item("PERCENTAGE"))

                    ' Focus skips the voucher box when it is read-only and goes straight to the
                    ' bill number.
                    If txt_VucherNo.ReadOnly Then
                        txt_Bill.Focus()
                    Else
                        txt_VucherNo.Focus()
                    End If
                    ' In edit mode, the TDS percentage, _SDays, default grid cells and misc info
                    ' already loaded for the record are kept rather than overwritten by the
                    ' account's master values.
                    If EditMode = False Then
                        _TDSPercentage = Val(mdt.Rows(0).Item("TDSPER"))
                        _SDays = Val(mdt.Rows(0).Item("SDAYS"))
                        flx_Misc_Defalt.Item(4, 1) = mdt.Rows(0).Item("Account")

                        If ALLOW_DESPATCH_DETAILS Then
                            ' The city cell is filled only when despatch details are enabled.
                            flx_Misc.Item(1, 7) = mdt.Rows(0).Item("CityName")
                        End If
                        SetAccountMiscInfo(txt_Account.Tag)

                    End If


                Else
                    txt_Account.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            ' mdt was replaced by the lister's result, so this disposes the returned table. When
            ' no lister ran, it disposes the empty one created above.
            mdt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the account handler for the main account and also caches its id and name in
    ''' _mnuMasterAcID and _mnuAccountName. The form caption uses the voucher number as it stands at
    ''' the moment of the pick.
    ''' </summary>
    Private Sub txt_MainAc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_MainAc.TextChanged
        Dim mdt As New DataTable
        Try
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                Dim strlist As New accountLister.listerfrm
                mdt = strlist.LoadLister(Me.MdiParent, 0, txt_MainAc.Text, "0", _CompanyID, conn, _
                                          0, txt_Account.Tag, 0, "", 0, False)

                If mdt.Rows.Count > 0 Then
                    txt_MainAc.Tag = mdt.Rows(0).Item("TrnasID")
                    txt_MainAc.Text = mdt.Rows(0).Item("Account")
                    _mnuMasterAcID = txt_MainAc.Tag
                    _mnuAccountName = txt_MainAc.Text


                    If EditMode = False Then
                        Me.Text = "New Mill Inward Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                    Else
                        Me.Text = "Mill Inward Entry Edit of Voucher [" & txt_VucherNo.Text & "]"
                    End If
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            mdt.Dispose()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' For one lot of mill pmillid in company pcoid, returns each outward taka row of trtype GOUT
    ''' with what is still outstanding. That is the outward dpcs and dqty less the cpcs and cqty of
    ''' every inward taka linked through contakarow, excluding bill inwardid so the bill being
    ''' edited is not counted against itself. Example: outward 1 pc and 100 qty, with other inwards
    ''' totalling 0 pc and 60 qty, gives dpcs 1 and dqty 40. Rows where dpcs + dqty is 0 are
    ''' dropped. On error, Exceptions is called and whatever dt holds is returned.
    ''' </summary>
    Public Function SetLOTClearance(ByVal pLOTNO As String, ByVal pmillid As Integer, ByVal pcoid As Integer, ByVal inwardid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim selectQuery As String = ""
        Try
            selectQuery = "SELECT " & _
                   "IFNULL(OUTWARD.dpcs, 0) - IFNULL(SUM(INWARD.cpcs), 0) AS dpcs," & _
                    "IFNULL(OUTWARD.dqty, 0) - IFNULL(SUM(INWARD.cqty), 0) AS dqty, " & _
                   "OUTWARD.trnasid,OUTWARD.trtype,OUTWARD.takarow,OUTWARD.ubillid," & _
                    "OUTWARD.uid,OUTWARD.contakarow,OUTWARD.taka, " & _
                   "OUTWARD.itemcode,OUTWARD.billid,OUTWARD.lotno,OUTWARD.cpcs,OUTWARD.cqty,OUTWARD.ppcs,OUTWARD.pqty, " & _
                   "OUTWARD.spcs,OUTWARD.sqty,OUTWARD.pcs,OUTWARD.qty,OUTWARD.SHORT,OUTWARD.SHRT_PER, " & _
                   "OUTWARD.rate,OUTWARD.amount, OUTWARD.tp,OUTWARD.WEIGHT,OUTWARD.CHKMTRS,OUTWARD.CHKKG,OUTWARD.MTRSDIFF,OUTWARD.KGDIFF,OUTWARD.WASTE" & _
                                " " & _
                   "FROM billmaster INNER JOIN takas OUTWARD ON (billmaster.TrnasID = OUTWARD.billid) " & _
                   "LEFT OUTER JOIN takas INWARD ON (INWARD.contakarow = OUTWARD.takarow AND INWARD.billid <>" & inwardid & ")" & _
                    " WHERE (billmaster.CoID = " & pcoid & ") AND " & _
                    " (billmaster.AcTrnasID = " & pmillid & ") AND " & _
                    " (OUTWARD.lotno = @lotno) AND " & _
                    " (OUTWARD.trtype = '" & "GOUT" & "')  " & _
                    " GROUP BY OUTWARD.takarow HAVING (dpcs + dqty) <>0 " & _
                    "ORDER BY takarow;"

            Using da As New MySqlDataAdapter(selectQuery, mysqlconn)
                ' A Nothing lot number is sent as an empty string.
                da.SelectCommand.Parameters.AddWithValue("@lotno", If(pLOTNO, ""))
                da.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetLOTTAKAs")
        Finally
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Recomputes received totals for every lot entered in the grid. For each non-blank lotno, it
    ''' finds this account's 3200–3299 bills holding that lot and sums pcs, qty and short over the
    ''' lot's rows in 4101–4199 bills. It writes those sums into Rpcs, rqty and RShort of the lot's
    ''' rows in each found bill, then sets upd='1' on any found bill that has a row where qty equals
    ''' rqty + rshort. Example: received rows of 4 and 6 pcs, 400 and 590 qty, and 10 and 0 short
    ''' give 10, 990 and 10. A row of qty 1000 then matches 990 + 10, so its bill is flagged.
    ''' </summary>
    Private Sub EditUpdate()
        Dim selectquery As String = ""
        Dim dttrans As New DataTable
        Dim dtupda As New DataTable
        Dim dtout As New DataTable
        Try
            Using conn1 As New MySqlConnection(Services.GetConnectionString)
                conn1.Open()
                dttrans.Clear()


                For i = 1 To flx_Entry.Rows.Count - 1

                    If flx_Entry.GetDataDisplay(i, "lotno").Trim.Length > 0 Then
                        dttrans.Clear()
                        ' Because this query joins btrans, a bill holding several rows of the lot
                        ' appears once per row, so the update and flag steps below repeat for it
                        ' with the same values.
                        selectquery = " select a.trnasid " & _
                                      " from billmaster a " & _
                                      " left join btrans b on a.`TrnasID` = b.`BILLTRANSID` " & _
                                      " where(a.actrnasid = " & txt_Account.Tag & " And a.coid = " & _CompanyID & ")" & _
                                       " and b.lotno =  @lotno" & _
                                       " and a.menutype between 3200 and 3299  ;"
                        Using da As New MySqlDataAdapter(selectquery, conn1)
                            da.SelectCommand.Parameters.AddWithValue("@lotno", flx_Entry.GetDataDisplay(i, "lotno"))
                            da.Fill(dttrans)
                        End Using

                        If dttrans.Rows.Count > 0 Then

                            For Each dr As DataRow In dttrans.Rows
                                dtout.Clear()
                                ' The sums depend only on the account, company and lot, not on dr,
                                ' so every bill found for a lot receives the same totals.
                                selectquery = " select ifnull(sum(b.pcs),0) pcs, ifnull(sum(b.qty),0) qty, ifnull(sum(b.`SHORT`),0) short  " & _
                                              " from billmaster a " & _
                                              " left join btrans b on a.`TrnasID` = b.`BILLTRANSID` " & _
                                              " where(a.actrnasid = " & txt_Account.Tag & " And a.coid = " & _CompanyID & ") " & _
                                              " and b.lotno = @lotno" & _
                                              " and a.menutype between 4101 and 4199; "
                                Using da As New MySqlDataAdapter(selectquery, conn1)
                                    da.SelectCommand.Parameters.AddWithValue("@lotno", flx_Entry.GetDataDisplay(i, "lotno"))
                                    da.Fill(dtout)
                                End Using
                                If dtout.Rows.Count > 0 Then
                                    Services.ExecuteQuery("update btrans set Rpcs = " & dtout.Rows(0).Item("PCS") & _
                                                          ", rqty = " & dtout.Rows(0).Item("Qty") & _
                                                          ", RShort = " & dtout.Rows(0).Item("SHORT") & _
                                                          " where lotno =  '" & MySqlHelper.EscapeString(flx_Entry.GetDataDisplay(i, "lotno")) & "'" & _
                                                          " and billtransid in ( " & dr.Item("trnasid") & ")", True, conn1)

                                    dtupda.Clear()
                                    ' A single fully covered row is enough to flag the bill. Other
                                    ' rows of the bill may still be short.
                                    selectquery = " select a.*" & _
                                                  " from btrans  a " & _
                                                  " left join billmaster b on a.`BILLTRANSID` = b.`TrnasID` " & _
                                                  " where a.qty = (a.rqty + a.rshort)" & _
                                                  " and b.trnasid = " & dr.Item("trnasid") & _
                                                  " and b.menutype between 3200 and 3299"
                                    Using da As New MySqlDataAdapter(selectquery, conn1)
                                        da.Fill(dtupda)
                                    End Using
                                    If dtupda.Rows.Count > 0 Then

                                        With dtupda.Rows

                                            For j As Integer = 0 To .Count - 1
                                                ' One update is sent per matching row. Several
                                                ' matching rows in one bill set the same flag
                                                ' repeatedly.
                                                Services.ExecuteQuery("update billmaster set upd ='1' where Trnasid=" & dtupda.Rows(j)("BillTransid").ToString & ";", True, conn1)
                                            Next
                                        End With

                                    End If

                                Else
                                    MessageBox.Show(" LotNo " & flx_Entry.GetDataDisplay(i, "lotno") & "  is not Updated " & vbCrLf & " Please Contact Software Vendor", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            Next
                        End If

                    End If

                Next
            End Using


        Catch ex As Exception

            MessageBox.Show(ex.Message(), "EditUpdate")
        Finally
            dttrans.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reverses an inward bill's effect before its rows go away. It reads the bill's own btrans
    ''' rows, so it must run while they still exist. With select *, the row also carries the
    ''' billmaster columns, which supply AcTrnasid.
    ''' </summary>
    Private Sub Deldata(ByVal NewBillMasterTransID As Integer)
        Dim selectquery As String = ""
        Dim dttrans As New DataTable
        Try
            Using conn1 As New MySqlConnection(Services.GetConnectionString)
                conn1.Open()
                dttrans.Clear()
                selectquery = " select * from btrans a " & _
                              " left join billmaster b on b.trnasid = a.BillTransid " & _
                              " where a.billtransid = " & NewBillMasterTransID & ";"
                Using da As New MySqlDataAdapter(selectquery, conn1)
                    da.Fill(dttrans)
                End Using

                If dttrans.Rows.Count > 0 Then

                    With dttrans.Rows

                        For j As Integer = 0 To .Count - 1

                            ' Subtracts this inward row's own pieces, metres and short from every
                            ' 3200–3299 dispatch row of the same lot for the account, mirroring
                            ' how EditUpdate writes one total to each. Rpcs 10 less an inward row
                            ' of 4 leaves 6.
                            Services.ExecuteQuery("update btrans set " & _
                                                  "Rpcs = Rpcs - " & dttrans.Rows(j).Item("PCS") & _
                                                  ", rqty = rqty - " & dttrans.Rows(j).Item("qty") & _
                                                  ", RShort = RShort - " & dttrans.Rows(j).Item("Short") & _
                                                  " where lotno =  '" & MySqlHelper.EscapeString(dttrans.Rows(j).Item("lotno").ToString) & "'" & _
                                                  " and billtransid in ( select trnasid from billmaster where actrnasid = " & dttrans.Rows(j).Item("AcTrnasid") & _
                                                  " and coid  = " & _CompanyID & _
                                                  " and menutype between 3200 and 3299) ;", True, conn1)

                            ' upd is reset on the bill named by the row's out_bill_id. This is a
                            ' different lookup from the lot and account match used in the update
                            ' above.
                            Services.ExecuteQuery("update billmaster set upd ='0' where Trnasid=" & dttrans.Rows(j).Item("out_bill_id").ToString & ";", True, conn1)

                        Next

                    End With

                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "DelData", MessageBoxButtons.OK)

        End Try
    End Sub

#Region "LOT Details"
    ''' <summary>
    ''' Draws a rule from just right of the lbl_inw caption to 5 pixels short of the group's right
    ''' edge, 8 pixels below the label's top.
    ''' </summary>
    Private Sub gp_filters_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawLine(Pens.DodgerBlue, lbl_inw.Left + lbl_inw.Width + 2, lbl_inw.Top + 8, gp_lotd.Width - 5, lbl_inw.Top + 8)
    End Sub

    ''' <summary>
    ''' Acts as a modal popup: while gp_lotd is shown, the form's other input areas and buttons are
    ''' disabled. Opening is refused while no mill account is chosen, but closing is always allowed.
    ''' </summary>
    Private Sub ShowLOTDetails(ByVal mShow As Boolean)
        If mShow Then
            If Val(txt_Account.Tag) = 0 Then
                MessageBox.Show("Mill account should be referred.", My.Application.Info.Title, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If
        gpBx_Head_1.Enabled = Not mShow
        gpBx_Entry.Enabled = Not mShow
        pnl_odr_lst.Enabled = Not mShow
        flx_Misc.Enabled = Not mShow
        flx_Misc_Defalt.Enabled = Not mShow
        flx_ItemList.Enabled = Not mShow
        gpBx_AddLess.Enabled = Not mShow
        btn_Close.Enabled = Not mShow
        btn_Next.Enabled = Not mShow
        btn_Previous.Enabled = Not mShow
        btn_Print.Enabled = Not mShow
        btn_Save.Enabled = Not mShow
        btn_Refresh.Enabled = Not mShow
        If mShow Then
            ' 102 is the compact height with no inward grid. LoadLOTDetails enlarges the group to
            ' 291 when inwards exist.
            gp_lotd.Height = 102
            ' The division yields a Double, which VB rounds when assigning it to the Integer Left
            ' and Top, centring the group on the form.
            gp_lotd.Left = (Me.Width - gp_lotd.Width) / 2
            gp_lotd.Top = (Me.Height - gp_lotd.Height) / 2
            gp_lotd.BringToFront()
            gp_lotd.Visible = True
            txt_lotd_challn.Focus()
            txt_lotd_challn.SelectAll()
        Else
            gp_lotd.Visible = False
            flx_Entry.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Closes the popup and re-enables the form controls.
    ''' </summary>
    Private Sub btn_lotd_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowLOTDetails(False)
    End Sub
    Private Sub txt_challn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 13 is Enter. The Boolean result of LoadLOTDetails is not used here.
        If Asc(e.KeyChar) = 13 Then
            LoadLOTDetails()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the challan typed in txt_lotd_challn among this mill's 1100–1199 bills in the
    ''' company and fills the popup from the first match. It returns True only when a bill is found.
    ''' OUT_PCS and OUT_QTY are summed from the bill's own btrans rows. The IN_ totals come from
    ''' btrans rows whose OUT_BILL_ID points at the bill, and INWARD holds the first such inward
    ''' bill id, or 0.
    ''' </summary>
    Private Function LoadLOTDetails() As Boolean
        LoadLOTDetails = False
        Dim mSQLQuery As String = ""
        Dim mdt1 As New DataTable
        Try
            ' Exit Function here still runs the Finally block, which only resets the cursor, so
            ' the early return leaves nothing in a bad state.
            If txt_lotd_challn.Text.Trim.Length = 0 Then
                MessageBox.Show("Invalid Grey Challan reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            Me.Cursor = Cursors.WaitCursor
            mSQLQuery = "SELECT " & _
                    "billmaster.TrnasID AS OUT_ID," & _
                        "accountmaster.AcName AS MILL," & _
                        "(SELECT btrans.PARTY FROM btrans WHERE (btrans.BILLTRANSID = OUT_ID) LIMIT 1) AS WEAVER, " & _
                        "billmaster.lotno AS LOT," & _
                        "ifnull((SELECT btrans.`BILLTRANSID` FROM btrans WHERE (btrans.`OUT_BILL_ID` = OUT_ID) LIMIT 1),0) AS INWARD, " & _
                        "ifnull((SELECT SUM(btrans.PCS) FROM btrans WHERE (btrans.`BILLTRANSID` = OUT_ID)),0) AS OUT_PCS, " & _
                        "ifnull((SELECT SUM(btrans.QTY) FROM btrans WHERE (btrans.`BILLTRANSID` = OUT_ID)),0) AS OUT_QTY, " & _
                        "IFNULL(SUM(INWARD.`PCS`),0) AS IN_PCS,IFNULL(SUM(INWARD.`QTY`),0) AS IN_QTY, " & _
                        "IFNULL(SUM(INWARD.`SHORT`),0) AS IN_SHORT, IFNULL(SUM(INWARD.`SHRT_PER`),0) AS IN_SHRT_PER " & _
                    "FROM billmaster LEFT JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
                    "LEFT JOIN `btrans` INWARD ON (INWARD.`OUT_BILL_ID` = billmaster.TrnasID) " & _
                    "WHERE (billmaster.AcTrnasID = " & Val(txt_Account.Tag) & ") AND " & _
                        "(billmaster.Bill = @bill) AND " & _
                        "(billmaster.CoID = " & _CompanyID & ") AND " & _
                        "(billmaster.MenuType BETWEEN 1100 AND 1199) GROUP BY billmaster.`TrnasID`;"
            ' Unlike EditUpdate and Deldata, this uses the form's shared conn rather than opening
            ' its own.
            Using da As New MySqlDataAdapter(mSQLQuery, conn)
                da.SelectCommand.Parameters.AddWithValue("@bill", txt_lotd_challn.Text)
                da.Fill(mdt1)
            End Using
            If mdt1.Rows.Count > 0 Then
                ' The challan Tag keeps the outward bill id, and the lot Tag keeps the lot as
                ' loaded, separate from any text the user then types.
                txt_lotd_challn.Tag = mdt1.Rows(0).Item("OUT_ID")
                txt_lotd_mill.Text = mdt1.Rows(0).Item("MILL")
                txt_lotd_weaver.Text = mdt1.Rows(0).Item("WEAVER").ToString
                txt_lotd_lot.Text = mdt1.Rows(0).Item("LOT")
                txt_lotd_lot.Tag = mdt1.Rows(0).Item("LOT").ToString
                txt_lotd_pcs.Text = mdt1.Rows(0).Item("IN_PCS")
                txt_lotd_mtrs.Text = Val(mdt1.Rows(0).Item("IN_QTY")).ToString("0.00")
                txt_lotd_short.Text = Val(mdt1.Rows(0).Item("IN_SHORT")).ToString("0.00")
                ' The short percentage is short ÷ (short + qty) × 100. Example: short 20 and qty
                ' 980 give 2.00. When both are 0, the division is skipped and 0.00 is shown.
                If Val(mdt1.Rows(0).Item("IN_SHORT")) + Val(mdt1.Rows(0).Item("IN_QTY")) = 0 Then
                    txt_lotd_shrt_perc.Text = (0).ToString("0.00")
                Else
                    txt_lotd_shrt_perc.Text = ((Val(mdt1.Rows(0).Item("IN_SHORT")) / (Val(mdt1.Rows(0).Item("IN_SHORT")) + Val(mdt1.Rows(0).Item("IN_QTY")))) * 100).ToString("0.00")
                End If
                txt_lotd_outpcs.Text = mdt1.Rows(0).Item("OUT_PCS")
                txt_lotd_outmtrs.Text = Val(mdt1.Rows(0).Item("OUT_QTY")).ToString("0.00")
                ' Three states are handled. A lot with inwards is shown read-only and loads the
                ' inward grid. A lot without inwards stays editable with OK visible at compact
                ' height. No lot at all is editable too, but this branch leaves the group height
                ' as it was.
                If mdt1.Rows(0).Item("LOT").ToString.Trim.Length > 0 Then
                    If Val(mdt1.Rows(0).Item("INWARD")) > 0 Then
                        btn_lotd_ok.Visible = False
                        txt_lotd_lot.ReadOnly = True
                        txt_lotd_lot.BackColor = Color.White
                        gp_lotd.Height = 291
                        gp_lotd.Text = "Add/Show LOT Details [Press Ctrl+Enter / Double click on Inward details to load]"
                        lbl_inw.Text = "Inwards [Press Enter Key to return to Challan Input]"
                        LoadLOTInward(Val(mdt1.Rows(0).Item("OUT_ID")))
                        flx_lotd.Enabled = True
                        flx_lotd.Focus()
                    Else
                        btn_lotd_ok.Visible = True
                        txt_lotd_lot.ReadOnly = False
                        txt_lotd_lot.BackColor = Color.White
                        gp_lotd.Height = 102
                        gp_lotd.Text = "Add/Show LOT Details"
                        lbl_inw.Text = "Inwards"
                        flx_lotd.Enabled = False
                        txt_lotd_lot.Focus()
                    End If
                Else
                    btn_lotd_ok.Visible = True
                    txt_lotd_lot.ReadOnly = False
                    txt_lotd_lot.BackColor = Color.White
                    gp_lotd.Text = "Add/Show LOT Details"
                    flx_lotd.Enabled = False
                    txt_lotd_lot.Focus()
                End If
                ' The group is re-centred after its height may have changed above.
                gp_lotd.Left = (Me.Width - gp_lotd.Width) / 2
                gp_lotd.Top = (Me.Height - gp_lotd.Height) / 2
                LoadLOTDetails = True
            Else
                ' A Tag of 0 marks the challan as not found.
                txt_lotd_challn.Tag = 0
                MessageBox.Show("Referred challan doesn't exist. Check Mill, Challan and Company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_lotd_challn.SelectAll()
                txt_lotd_challn.Focus()
            End If
        Catch ex As Exception
            LoadLOTDetails = False
            Exceptions(ex.Message, "LoadLOTDetails")
        Finally
            mdt1.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

#End Region

End Class
