' Handles the saving, clearance and manual-entry parts of a goods-out return form that records
' takas against a bill. The manual taka grid feeds CalTotal, and its totals are copied into the
' entry grid. SaveNonPurchaseTakas writes each non-zero manual row through the insert_takas
' procedure. SetVoucherClearance then uses GetBalanceToClearVoucher to flag each linked purchase
' bill as cleared or open. Checking or unchecking a voucher in flx_p_vhers adds taka rows through
' GetTakaRows or removes them through DeSelectItems. Several methods share the form's connection,
' REFERENCE_ACCOUNT_ID and _CompanyID.
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.comfunc

Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts one GOUT taka row per manual grid row whose quantity is above zero. The debit, stock
    ''' and plain pcs/qty fields all get the same grid values, and the check, purchase and short
    ''' fields are zero.
    ''' </summary>
    Private Sub SaveNonPurchaseTakas(pbillid As Integer)
        Dim tktr As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Saving Non-Purchase Taka..")
            Application.DoEvents()
            ' In edit mode the bill's existing taka entries are removed first, so saving again
            ' replaces them instead of adding to them.
            If EditMode Then
                Services.RemoveItemsFromBill(Fetch.RemoveWhatFromBill.TakaEntries, pbillid, 0, conn, 0)
            End If

            Using cmd As New MySqlCommand("insert_takas", conn)
                cmd.CommandTimeout = conn.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure

                ' Row 0 is the header. Column 1 holds pieces and column 2 holds quantity.
                For rCtr As Integer = 1 To flx_dout_takas.Rows.Count - 1
                    If Val(flx_dout_takas.GetDataDisplay(rCtr, 2)) > 0 Then
                        ' tktr counts only the rows that are saved, so skipped zero rows leave no
                        ' gaps in the suffix.
                        tktr += 1

                        cmd.Parameters.AddWithValue("ptrnasid", Services.GetMaxNo("takas", "trnasid", "", conn))
                        ' The key is the bill id padded to 15 digits, a dot, then the counter
                        ' padded to 3 digits. For example, bill 42 and the third saved row give
                        ' "000000000000042.003". puid is given the same value.
                        cmd.Parameters.AddWithValue("ptakarow", Format(pbillid, Replace(Space(15), " ", "0")) + "." + Format(tktr, Replace(Space(3), " ", "0")))
                        cmd.Parameters.AddWithValue("puid", Format(pbillid, Replace(Space(15), " ", "0")) + "." + Format(tktr, Replace(Space(3), " ", "0")))
                        cmd.Parameters.AddWithValue("ptrtype", "GOUT")
                        cmd.Parameters.AddWithValue("pbillid", pbillid)
                        cmd.Parameters.AddWithValue("plotno", txt_LotNo.Text.Trim.ToUpper)
                        cmd.Parameters.AddWithValue("pdpcs", Val(flx_dout_takas(rCtr, 1)))
                        cmd.Parameters.AddWithValue("pdqty", Val(flx_dout_takas(rCtr, 2)))
                        cmd.Parameters.AddWithValue("pcpcs", 0)
                        cmd.Parameters.AddWithValue("pcqty", 0)
                        cmd.Parameters.AddWithValue("pppcs", 0)
                        cmd.Parameters.AddWithValue("ppqty", 0)
                        cmd.Parameters.AddWithValue("pspcs", Val(flx_dout_takas(rCtr, 1)))
                        cmd.Parameters.AddWithValue("psqty", Val(flx_dout_takas(rCtr, 2)))
                        cmd.Parameters.AddWithValue("ppcs", Val(flx_dout_takas(rCtr, 1)))
                        cmd.Parameters.AddWithValue("pqty", Val(flx_dout_takas(rCtr, 2)))
                        cmd.Parameters.AddWithValue("pSHORT", 0)
                        cmd.Parameters.AddWithValue("pSHRT_PER", 0)
                        cmd.Parameters.AddWithValue("pcontakarow", "")
                        cmd.Parameters.AddWithValue("ptaka", 1)
                        ' Item code, rate and amount always come from row 1 of flx_Entry, so every
                        ' taka in this save shares them.
                        cmd.Parameters.AddWithValue("pitemcode", flx_Entry.GetDataDisplay(1, flx_Entry.Cols("ItemCode").Index))
                        cmd.Parameters.AddWithValue("prate", flx_Entry.GetDataDisplay(1, flx_Entry.Cols("RATE").Index))
                        cmd.Parameters.AddWithValue("pamount", flx_Entry.GetDataDisplay(1, flx_Entry.Cols("AMOUNT").Index))

                        cmd.Parameters.AddWithValue("ptp", 0)

                        cmd.Parameters.AddWithValue("pWEIGHT", 0)
                        cmd.Parameters.AddWithValue("pCHKMTRS", 0)
                        cmd.Parameters.AddWithValue("pCHKKG", 0)
                        cmd.Parameters.AddWithValue("pMTRSDIFF", 0)
                        cmd.Parameters.AddWithValue("pKGDIFF", 0)
                        cmd.Parameters.AddWithValue("pWASTE", 0)
                        cmd.Parameters.AddWithValue("pubillid", 0)
                        cmd.Parameters.AddWithValue("pTAKANO", 0)
                        cmd.Parameters.AddWithValue("pTP_DESC", "")
                        cmd.Parameters.AddWithValue("pPCHALN", "")
                        cmd.Parameters.AddWithValue("pBSRNO", 0)

                        cmd.ExecuteNonQuery()
                        ' The parameters are cleared after each execute, so the next row's
                        ' AddWithValue calls don't add the same names a second time.
                        cmd.Parameters.Clear()
                    End If
                Next
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SaveNonPurchaseTakas")
        Finally
            ' The commit is in Finally, so it runs whether the loop finished or an exception
            ' stopped it part way.
            Services.ExecuteQuery("commit;", True, conn)

            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns the rate column of the flx_Entry row whose TAKA column matches pTakarow, searching
    ''' from row 1. It returns 0 when no row matches or on error.
    ''' </summary>
    Private Function GetTakaRate(pTakarow As Integer) As Double
        GetTakaRate = 0
        Try
            Dim ri As Integer = Me.flx_Entry.FindRow(pTakarow.ToString, 1, flx_Entry.Cols("TAKA").Index, False, True, False)
            If ri >= 0 Then GetTakaRate = Val(flx_Entry.GetDataDisplay(ri, "rate"))
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaRate")
        End Try
    End Function

    Private Function GetTakaAmount(pTakarow As Integer) As Double
        GetTakaAmount = 0
        Try
            Dim ri As Integer = Me.flx_Entry.FindRow(pTakarow.ToString, 1, flx_Entry.Cols("TAKA").Index, False, True, False)
            If ri >= 0 Then GetTakaAmount = Val(flx_Entry.GetDataDisplay(ri, "Amount"))
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaAmount")
        End Try
    End Function

#Region "Control Order List Panel"
    ''' <summary>
    ''' The press point is stored relative to the panel, so the drag keeps that grip point under the
    ''' cursor.
    ''' </summary>
    Private Sub pnl_odr_lst_MouseDown(sender As Object, e As MouseEventArgs)
        _mousedown = True
        _mousepos = New Point(e.X, e.Y)
    End Sub

    Private Sub pnl_odr_lst_MouseMove(sender As Object, e As MouseEventArgs)
        If _mousedown = True Then
            ' The mouse position minus the grip offset gives the panel's new top-left corner in
            ' its own coordinates. It is mapped to the screen and then to the form. For example, a
            ' grip at (10,5) and a mouse at (30,25) move the panel by (20,20).
            pnl_odr_lst.Location = PointToClient(pnl_odr_lst.PointToScreen( _
            New Point(e.X - _mousepos.X, _
                      e.Y - _mousepos.Y)))

        End If
    End Sub

    Private Sub pnl_odr_lst_MouseUp(sender As Object, e As MouseEventArgs)
        _mousedown = False
    End Sub
#End Region

    ''' <summary>
    ''' Returns True when Services.GetPendingTakaItems gives back any rows for the voucher,
    ''' REFERENCE_ACCOUNT_ID and lot. It returns False when there are none or on error.
    ''' </summary>
    Private Function GetPurchaseBillStatus(pVoucher As Integer, pOutid As Integer, pLotNo As String) As Boolean
        GetPurchaseBillStatus = False
        Try
            Dim RecDtTbl As DataTable
            RecDtTbl = Services.GetPendingTakaItems(pVoucher, _CompanyID, REFERENCE_ACCOUNT_ID, pOutid, conn, pLotNo)

            If RecDtTbl.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            GetPurchaseBillStatus = False
            Exceptions(ex.Message, "GetPurchaseBillStatus")
        Finally
        End Try
    End Function

    ''' <summary>
    ''' For each distinct ubillid among the takas of newoutid, sets takacleared to '1' when nothing
    ''' remains to clear and to '0' otherwise. It then writes NET_AMOUNT into that bill's rg_paid.
    ''' </summary>
    Private Sub SetVoucherClearance(newoutid As Integer)

        Dim dt As New DataTable
        Dim sql As String = ""
        Dim chklang As Integer = 0

        Try
            ' A null ubillid becomes 0, so takas with no link are handled as bill 0.
            sql = "select ifnull(ubillid,0) as ubillid from takas where (billid=" & newoutid & ") group by ubillid;"
            dt = _ComnFunc.GetData(sql, conn, False)
            For Each r As DataRow In dt.Rows
                chklang = CType(r("ubillid"), Integer)
                If GetBalanceToClearVoucher(chklang) <= 0 Then
                    sql = "update billmaster set takacleared='1' where (trnasid=" & chklang & "); commit; "
                Else
                    sql = "update billmaster set takacleared='0' where (trnasid=" & chklang & "); commit; "
                End If
                ' Both updates go in one ExecuteQuery call, each followed by its own commit.
                sql = sql & "update billmaster set rg_paid=" & NET_AMOUNT & " where (trnasid=" & chklang & "); commit;"
                Services.ExecuteQuery(sql, True, conn)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherClearance")
        Finally
            dt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the total taka quantity of bill grypid minus the quantity of GOUT takas whose
    ''' ubillid points back to it. For example, 50+30 received and 80 returned give 0. If the bill
    ''' has no takas, the sum is null and ifnull gives 0.
    ''' </summary>
    Private Function GetBalanceToClearVoucher(grypid As Integer) As Double
        GetBalanceToClearVoucher = 0
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            ' The subquery totals GOUT quantity for each ubillid. The left join keeps bills with
            ' no returns, and ifnull then subtracts 0 for them.
            qry = "select ifnull(sum(takas.qty)-ifnull(t.qt,0),0) as bal from takas " & _
                  "Left Join (select sum(takas.qty) as qt,takas.ubillid as id from takas " & _
                  "where (takas.trtype='GOUT') group by takas.ubillid) t on (t.id=takas.billid) " & _
                  "where (takas.billid=" & grypid & ");"

            dt = Services.ExecuteQuery(qry, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                GetBalanceToClearVoucher = Val(dt.Rows(0).Item("bal"))
            Else
                GetBalanceToClearVoucher = 0
                grypid = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBalanceToClearVoucher")
        Finally
            dt.Dispose()
        End Try
    End Function

    Private Sub txt_REFAC_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Clearing the text resets Tag to 0. The lister opens only when the text is exactly one
    ''' character long, so further typing doesn't open it again.
    ''' </summary>
    Private Sub txt_PutchVhrs_TextChanged(sender As Object, e As EventArgs)
        Dim mdt As New DataTable
        Try
            If txt_REFAC.Text.Length = 0 Then
                txt_REFAC.Tag = 0
                Exit Sub
            End If
            ' The supplier lister is filtered by txt_Account's text and the main account tag. The
            ' first row it returns gives both the id and the shown name.
            If txt_REFAC.Text.Length <> 1 Then Exit Sub

            Dim obj As New accountLister.listerfrm
            mdt = obj.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.supplierlist, txt_Account.Text, "0", _CompanyID, conn, 0, Val(txt_MainAc.Tag))
            If mdt.Rows.Count <= 0 Then
                txt_REFAC.Tag = 0
                Exit Sub
            End If
            txt_REFAC.Tag = mdt.Rows(0).Item("TrnasID")
            txt_REFAC.Text = mdt.Rows(0).Item("Account")

            ' REFERENCE_ACCOUNT_ID is read later by GetPurchaseBillStatus when it looks up pending
            ' takas.
            REFERENCE_ACCOUNT_ID = Val(mdt.Rows(0).Item("TrnasID"))
            If txt_VucherNo.ReadOnly Then txt_Bill.Focus() Else txt_VucherNo.Focus()

        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            mdt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only the select column reacts. Checking a voucher loads its taka rows for the order held in
    ''' pnl_odr_lst.Tag. Unchecking it removes the rows whose PUR_BILL_ID equals that voucher's
    ''' billid.
    ''' </summary>
    Private Sub flx_p_vhers_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        If e.Col <> grdvhcol.sel Then Exit Sub
        If flx_p_vhers.GetCellCheck(e.Row, e.Col) = 1 Then
            Dim mLotNo As String = ""
            ' The lot filter is taken from flx_Entry at the same row index as the voucher row, and
            ' only when a lotno column exists and is visible. Otherwise an empty lot is passed.
            If Me.SearchColumns("lotno") Then
                If flx_Entry.Cols("lotno").Visible Then
                    mLotNo = Me.flx_Entry.GetDataDisplay(e.Row, "lotno")
                    Call GetTakaRows(CInt(pnl_odr_lst.Tag), CInt(Val(flx_p_vhers.GetDataDisplay(e.Row, Me.grdvhcol.vh))), False, mLotNo)
                Else
                    Call GetTakaRows(CInt(pnl_odr_lst.Tag), CInt(Val(flx_p_vhers.GetDataDisplay(e.Row, Me.grdvhcol.vh))), False, "")
                End If
            Else
                Call GetTakaRows(CInt(pnl_odr_lst.Tag), CInt(Val(flx_p_vhers.GetDataDisplay(e.Row, Me.grdvhcol.vh))), False, "")
            End If
        Else
            DeSelectItems(Val(flx_p_vhers.GetDataDisplay(e.Row, Me.grdvhcol.billid)))

        End If
    End Sub

    ''' <summary>
    ''' Matching rows are first marked as selected and then removed in a second pass, so no index
    ''' shifts during the scan. Any row that was already selected is removed as well. Redraw is off
    ''' while this runs.
    ''' </summary>
    Private Sub DeSelectItems(pbillid As Int32)
        Try
            With flx_taka_Entry
                .Redraw = False
                For i = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, "PUR_BILL_ID")) = pbillid Then
                        .Rows(i).Selected = True
                    End If
                Next
                ' .Rows.Selected is read after the marking pass, so it holds the marked rows along
                ' with any selected earlier.
                For Each r As C1.Win.C1FlexGrid.Row In .Rows.Selected
                    .Rows.Remove(r)
                Next
                .Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "DeSelectItems")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Only the select column can be edited in the voucher grid.
    ''' </summary>
    Private Sub flx_p_vhers_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        If e.Col <> grdvhcol.sel Then e.Cancel = True
    End Sub

    Private Sub txt_search_vh_Enter(sender As Object, e As EventArgs)
        txt_search_vh.SelectAll()
    End Sub

    Private Sub txt_search_vh_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Call SeachVh(txt_search_vh.Text)
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_search_vh_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Searches the vh column from row 1 for the search box text. A match moves the current row and
    ''' the top row to it and puts the cursor in the select column. No match shows a message and
    ''' returns -1, and so does an error.
    ''' </summary>
    Private Function SeachVh(mvh As String) As Integer
        SeachVh = -1
        Try
            If txt_search_vh.Text.Trim.Length <= 0 Then Exit Function
            SeachVh = Me.flx_p_vhers.FindRow(txt_search_vh.Text, 1, Me.grdvhcol.vh, False, True, False)
            ' A result of 0 would be the header row, so only values above 0 count as a match.
            If SeachVh > 0 Then
                Me.flx_p_vhers.Row = SeachVh
                Me.flx_p_vhers.TopRow = SeachVh
                Me.flx_p_vhers.Col = Me.grdvhcol.sel
            Else
                MessageBox.Show("Voucher does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
        Catch ex As Exception
            SeachVh = -1
        End Try
    End Function

    ''' <summary>
    ''' Closes the manual taka panel and copies its two totals into the current flx_Entry row's PCS
    ''' and QTY cells. Focus then goes to PARTY if that column exists, otherwise to rate.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Call ShowTakaManul(False, 0)
        With Me.flx_Entry
            For rctr = 1 To .Cols.Count - 1
                ' Each pass writes the same two cells, and only when those columns are found.
                If Me.FindColumn("PCS") >= 0 Then .Item(.Row, "PCS") = Val(flx_dout_tot.GetDataDisplay(0, 1))
                If Me.FindColumn("QTY") >= 0 Then .Item(.Row, "qty") = Val(flx_dout_tot.GetDataDisplay(0, 2))
            Next
            If FindColumn("PARTY") >= 0 Then
                .Col = .Cols("PARTY").Index
            Else
                .Col = .Cols("rate").Index
            End If
            .Focus()
        End With
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Call ShowTakaManul(False, 0)
    End Sub

#Region "Setting Taka Manaully"
    ''' <summary>
    ''' Editing the quantity column moves to the next row. On the last row it appends a new row with
    ''' a 3-digit serial, 1 piece and 0 quantity. For example, new row 4 gets "004". Totals are
    ''' recalculated after every edit.
    ''' </summary>
    Private Sub flx_dout_takas_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        If e.Col = 2 Then
            If flx_dout_takas.Rows.Count > 1 Then
                If e.Row <> flx_dout_takas.Rows.Count - 1 Then
                    flx_dout_takas.Row = e.Row + 1
                    flx_dout_takas.Col = 2
                Else
                    If Val(flx_dout_takas.GetDataDisplay(e.Row, 2)) = 0 Then Button1.Focus()
                    ' When the edited last row's quantity is 0, focus goes to Button1 first, but
                    ' the new row is still added after that.
                    flx_dout_takas.Row = flx_dout_takas.Rows.Add.Index
                    flx_dout_takas.Col = 2
                    flx_dout_takas.Item(flx_dout_takas.Row, 0) = flx_dout_takas.Row.ToString("000")
                    flx_dout_takas.Item(flx_dout_takas.Row, 1) = 1
                    flx_dout_takas.Item(flx_dout_takas.Row, 2) = 0
                End If
            End If
        End If
        Call CalTotal()
    End Sub

    ''' <summary>
    ''' Sums column 1 into the first total cell and column 2 into the second, shown with two
    ''' decimals. Rows with zero quantity are left out, just as SaveNonPurchaseTakas leaves them
    ''' out.
    ''' </summary>
    Private Sub CalTotal()
        Dim tqty As Integer = 0
        Dim tpcs As Double = 0
        Try
            With Me.flx_dout_takas
                For ctr = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(ctr, 2)) > 0 Then
                        tqty = tqty + Val(.GetDataDisplay(ctr, 1))
                        tpcs = tpcs + Val(.GetDataDisplay(ctr, 2))
                    End If
                Next
                Me.flx_dout_tot.Item(0, 1) = tqty
                Me.flx_dout_tot.Item(0, 2) = tpcs.ToString("0.00")
            End With
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Insert adds a first row only when the grid has nothing but its header. After that, rows are
    ''' added by AfterEdit.
    ''' </summary>
    Private Sub flx_dout_takas_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Insert Then
            If Me.flx_dout_takas.Rows.Count <= 1 Then
                Me.flx_dout_takas.Row = Me.flx_dout_takas.Rows.Add.Index
                Me.flx_dout_takas.Item(Me.flx_dout_takas.Row, 1) = 1
                Me.flx_dout_takas.Col = 2
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' A plain Enter with no modifier keys moves focus to the next control.
    ''' </summary>
    Private Sub CMB_MASTER_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Returns the TrnasID of the dyeingmstr row whose mname matches, or 0 when there is none or on
    ''' error. A Nothing name is searched as an empty string, and the name is escaped before it goes
    ''' into the SQL.
    ''' </summary>
    Private Function IsMasterExist(MasterName As String) As Int32
        IsMasterExist = 0
        Dim sql As String = "select TrnasID from dyeingmstr where (mname='" & MySqlHelper.EscapeString(If(MasterName, "")) & "');"
        Dim dt As New DataTable

        Try
            dt = Services.ExecuteQuery(sql, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                Return Val(dt.Rows(0).Item("TrnasID"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "IsMasterExist")
        Finally
            dt.Dispose()
        End Try
    End Function

End Class
