' Lets a purchase bill form pick from pending order bills: a lister panel shows the reference
' account's open orders, and checking one loads its items with the pieces and quantity still
' unbilled. Typing an order number in nedit_porder opens the lister through ShowVoucherLister,
' which fills the voucher grid with GetRefVouchers and, for a specific number, the item grid with
' GetVoucherItems. SetOrderVoucherClearance writes the takacleared flag that GetRefVouchers
' filters on, so an order leaves the list once its balance reaches zero. Other routines delete the
' current bill, save a column width and show a party info panel. All queries use the form's shared
' conn connection.
Imports GARRETRA.Sales
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.ComponentModel
Imports GARRETRA.Options.Interface
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

#Region "Purchase Bill func"

    ''' <summary>
    ''' Loads one order bill's items into flx_inw_items and returns True only when the bill has
    ''' items. Each row carries what is still open: ordered PCS and QTY minus the totals already
    ''' billed in btrans for the same bill and item code. For example, 50 pcs ordered and 30 billed
    ''' shows 20. When vhno is above zero, each loaded row is checked; otherwise each is unchecked.
    ''' </summary>
    Private Function GetVoucherItems(ByVal billid As Integer, Optional ByVal vhno As Integer = 0) As Boolean
        GetVoucherItems = False
        Dim SQLstring As String = ""
        Dim TblGetVhs As New DataTable
        Dim RowIndex As Integer = flx_inw_items.Rows.Count - 1

        Dim tmp_ctrans As String = "ctrans"
        Try
            Cursor = Cursors.WaitCursor
            ' Keeps only the header row, so each call replaces the grid's items rather than
            ' appending to them.
            flx_inw_items.Rows.Count = 1
            SQLstring = "SELECT IFNULL(`accountmaster`.AcName,'ACCOUNT NOT FOUND') AS PARTY, " _
            & "`billmaster`.TrnasID AS BILL_ID,BILLMASTER.`VoucherNo` as VOUCHER, billmaster.`Bill` as jchallan," _
            & "(gt.PCS - IFNULL(SUM(btrans.PCS), 0)) AS PCS, (gt.QTY - IFNULL(SUM(btrans.QTY), 0)) AS QTY," _
            & "gt.trnasid as UID,gt.* FROM " & tmp_ctrans & " gt " _
            & "LEFT JOIN btrans ON (gt.BILLTRANSID = btrans.TAKATRANSID) AND (gt.ITEMCODE = btrans.ITEMCODE)" _
            & " LEFT OUTER JOIN `billmaster` ON (gt.BILLTRANSID = `billmaster`.TrnasID)" _
            & " LEFT OUTER JOIN `accountmaster` ON (`billmaster`.AcTrnasID = `accountmaster`.TrnasID)" _
            & " WHERE (`billmaster`.TrnasID = " & billid _
            & " ) GROUP BY gt.BILLTRANSID, gt.`ITEMCODE` order by gt.`SRNO`;"
            Using da As New MySqlDataAdapter(SQLstring, conn)
                da.Fill(TblGetVhs)
            End Using

            If TblGetVhs.Rows.Count > 0 Then
                With flx_inw_items
                    .Redraw = False
                    For Each DRow As DataRow In TblGetVhs.Rows
                        RowIndex = .Rows.Add().Index

                        For ColIndex As Integer = 0 To .Cols.Count - 1

                            ' Column names are upper-cased and every case label is upper case, so
                            ' grid names match in any letter case.
                            Select Case .Cols(ColIndex).Name.ToUpper
                                Case "srno".ToUpper

                                    ' Provisional number from the row index; SetGrdSrNos renumbers
                                    ' the grid after the loop.
                                    .Item(RowIndex, ColIndex) = Format(RowIndex, "000")

                                Case "sel".ToUpper

                                    If vhno > 0 Then
                                        .SetCellCheck(RowIndex, .Cols("sel").Index, CheckEnum.Checked)
                                    Else
                                        .SetCellCheck(RowIndex, .Cols("sel").Index, CheckEnum.Unchecked)
                                    End If

                                Case "TAKATRANSID"

                                    ' The order bill's TrnasID goes into TAKATRANSID, which
                                    ' RemovevhListerItems matches on and SetOrderVoucherClearance
                                    ' later reads from flx_Entry.
                                    .Item(RowIndex, ColIndex) = DRow.Item("BILL_ID")

                                Case "PCS"

                                    .Item(RowIndex, ColIndex) = DRow.Item("PCS")

                                Case "QTY"

                                    .Item(RowIndex, ColIndex) = DRow.Item("QTY")

                                Case Else

                                    ' Every other grid column must have a same-named field in the
                                    ' query result; a missing one throws, and the catch returns
                                    ' False.
                                    .Item(RowIndex, ColIndex) = DRow.Item(.Cols(ColIndex).Name)


                            End Select
                        Next

                    Next

                    SetGrdSrNos(flx_inw_items)
                    .Redraw = True
                End With

                GetVoucherItems = True
            Else


                MessageBox.Show("There are no Items in this referred voucher.", My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            GetVoucherItems = False
            Exceptions(ex.Message, "GetVoucherItems")
        Finally
            TblGetVhs.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Recomputes the cleared flag of each order bill referenced by the entry grid. Duplicate and
    ''' non-positive TAKATRANSID values are skipped, so each bill is checked once. The IDs become an
    ''' IN list: ids 12 and 15 give "12,15" once the trailing comma is trimmed. Order bills that
    ''' return no ctrans rows get no update.
    ''' </summary>
    Private Sub SetOrderVoucherClearance()
        Dim strQuery As String = ""
        Dim takaIDs As New ArrayList
        Dim takaID As Integer = 0
        Dim strIDs As String = ""
        Dim Tbl_V_Info As New DataTable

        Try

            With flx_Entry
                For RoW As Integer = 1 To .Rows.Count - 1
                    ' Val turns a blank or non-numeric cell into 0, and the check below then drops
                    ' it.
                    takaID = Val(.GetDataDisplay(RoW, "TAKATRANSID"))
                    If (Not takaIDs.Contains(takaID)) Then
                        If (takaID > 0) Then takaIDs.Add(takaID)
                    End If
                Next
            End With

            If (takaIDs.Count > 0) Then
                For c As Integer = 0 To takaIDs.Count - 1
                    strIDs += takaIDs(c).ToString & ","
                Next
                strIDs = Mid(strIDs, 1, strIDs.Length - 1)


                ' BAL adds the remaining PCS and the remaining QTY of each order item and totals
                ' them per order bill. An order counts as cleared only when that sum is zero or
                ' less. For example, 10 pcs and 100 qty ordered, with 10 pcs and 100 qty billed,
                ' gives 0.
                strQuery = "SELECT SUM(t.BAL) AS BAL, t.BILL_ID FROM (SELECT ((ctrans.PCS - IFNULL(SUM(btrans.PCS), 0))+(ctrans.QTY - IFNULL(SUM(btrans.QTY), 0))) as BAL, ctrans.`BILLTRANSID` AS BILL_ID FROM ctrans" _
                & " LEFT OUTER JOIN btrans ON (ctrans.TRNASID = btrans.uid)" _
                & " WHERE (ctrans.`BILLTRANSID` in (" & strIDs _
                & ")) GROUP BY ctrans.TRNASID) t GROUP BY t.BILL_ID;"

                Using da As New MySqlDataAdapter(strQuery, conn)
                    da.Fill(Tbl_V_Info)
                End Using

                ' A bill set to '1' no longer meets the TAKACLEARED = '0' filter in
                ' GetRefVouchers; setting '0' brings a partly billed order back into the list.
                For Each DRow As DataRow In Tbl_V_Info.Rows
                    If Val(DRow.Item("BAL")) <= 0 Then
                        strQuery = "UPDATE billmaster SET takacleared='1' WHERE TrnasID=" & DRow.Item("BILL_ID") & ";commit;"
                    Else
                        strQuery = "UPDATE billmaster SET takacleared='0' WHERE TrnasID=" & DRow.Item("BILL_ID") & ";commit;"
                    End If
                    Services.ExecuteQuery(strQuery, True, conn)
                Next

            End If


        Catch ex As Exception

            Exceptions(ex.Message, "SetVoucherClearance")
        Finally
            Tbl_V_Info.Dispose()
            takaIDs = Nothing
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Drops every item row that belongs to order bill pbillid. Rows are marked as selected in one
    ''' pass and removed in a second pass, so the index scan is not disturbed by removals.
    ''' </summary>
    Private Sub RemovevhListerItems(ByVal pbillid As Integer)
        Try
            With flx_inw_items
                For Rw As Integer = 1 To .Rows.Count - 1
                    If (Val(.GetDataDisplay(Rw, "TAKATRANSID")) = pbillid) Then
                        .Rows(Rw).Selected = True
                    Else
                        .Rows(Rw).Selected = False
                    End If
                Next
                For Each rw As Row In .Rows.Selected
                    .Rows.Remove(rw)
                Next

                ' Only the header row is left, so there is nothing to take over and the select
                ' link is disabled.
                If .Rows.Count <= 1 Then
                    ll_select.Enabled = False
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RemovevhListerItems")
        End Try
    End Sub

    ''' <summary>
    ''' Counts checked SEL cells in the item grid, from row 1 so the header is skipped; returns 0 if
    ''' anything throws.
    ''' </summary>
    Private Function GetToatlItemSelected() As Integer
        GetToatlItemSelected = 0
        Try
            With Me.flx_inw_items
                For Rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(Rw, .Cols("SEL").Index) = CheckEnum.Checked Then
                        GetToatlItemSelected += 1
                    End If
                Next
            End With

        Catch ex As Exception
            GetToatlItemSelected = 0
            Exceptions(ex.Message, "GetToatlItemSelected")
        End Try
    End Function

    Private Sub flx_inw_items_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_items.AfterEdit
        With Me.flx_inw_items
            ' The link's state comes from IsItemSelected, which reads the check boxes of
            ' flx_inw_vhers.
            If (e.Col = grdcol.sel) Then

                ll_select.Enabled = IsItemSelected()

            End If
        End With
    End Sub

    Private Sub txt_ref_vhno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nedit_porder.Validating
        ' Skipped while an order is being loaded, so filling the box does not reopen the lister.
        If LOADING_ORDER Then Exit Sub
        ' Val gives 0 for blank or non-numeric text, and 0 lists every pending order instead of a
        ' single voucher.
        ShowVoucherLister(True, Val(nedit_porder.Text))
    End Sub

    Private Sub flx_inw_vhers_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_vhers.BeforeEdit
        ' Only the sel check box can be edited; an edit on any other column is cancelled and the
        ' cursor returns to sel.
        If (e.Col <> grdcol.sel) Then
            flx_inw_vhers.Col = grdcol.sel : e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub ll_cancel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_cancel.LinkClicked
        ShowVoucherLister(False, 0)
    End Sub

    ''' <summary>
    ''' Always empties both lister grids and disables the select link first, so no items from an
    ''' earlier order linger. When showing, the panel becomes visible only if GetRefVouchers found
    ''' orders; when hiding, focus goes back to the entry grid.
    ''' </summary>
    Private Sub ShowVoucherLister(ByVal mShow As Boolean, Optional ByVal vhno As Integer = 0)
        Try
            ll_select.Enabled = False
            flx_inw_vhers.Rows.Count = 1
            flx_inw_items.Rows.Count = 1

            If (mShow) Then
                gp_vhlister.BringToFront()
                flx_inw_vhers.Rows.Count = 1

                If GetRefVouchers(vhno) Then
                    gp_vhlister.Visible = True

                    ' True when GetRefVouchers found and checked the requested voucher, so the
                    ' link is ready without a further click.
                    ll_select.Enabled = IsItemSelected()


                    flx_inw_vhers.Focus()
                End If
            Else


                gp_vhlister.SendToBack()
                gp_vhlister.Visible = False
                flx_Entry.Focus()
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ShowVoucherLister")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the order bills posted to REFERENCE_ACCOUNT_ID in the voucher grid, oldest bill date
    ''' first, optionally limited to voucher number vhno. The inner join drops bills whose account
    ''' row is missing. For a new bill (txt_Bill.Tag of 0) only uncleared orders are listed; for a
    ''' saved bill, orders already referenced by that bill's btrans rows are listed as well, even
    ''' when cleared. Returns True whenever at least one order is found.
    ''' </summary>
    Private Function GetRefVouchers(Optional ByVal vhno As Integer = 0) As Boolean
        GetRefVouchers = False
        Dim SQLstring As String = ""
        Dim TblGetVhs As New DataTable
        Dim Row_I As Integer = 0
        Dim totalamt As String = ""

        Try
            Cursor = Cursors.WaitCursor
            SQLstring = "SELECT BILLMASTER.VOUCHERNO AS VH_NO, BILLMASTER.BILLDATE AS CH_DATE,BILLMASTER.BILL AS CHALLAN," _
                    & " ACCOUNTMASTER.ACNAME AS PARTY,BILLMASTER.CHALLN AS PARTY_CH,BILLMASTER.TRNASID AS BILL_ID," _
                    & " IFNULL(MENUMASTER.MENUDESC,'MENU NOT FOUND') AS MENU_NAME,BILLMASTER.MENUTYPE AS MENU_TYPE," _
                    & "BILLMASTER.AcTrnasID as PARTY_ID" _
                    & " FROM BILLMASTER" _
                    & " INNER JOIN ACCOUNTMASTER ON (BILLMASTER.ACTRNASID=ACCOUNTMASTER.TRNASID)" _
                    & " LEFT JOIN MENUMASTER ON (BILLMASTER.MENUTYPE=MENUMASTER.MENUTYPE)" _
                    & " WHERE " & IIf(vhno = 0, "", "BILLMASTER.VOUCHERNO=" & vhno & " AND ") _
                    & " (BILLMASTER.MNUACTRANSID = " & REFERENCE_ACCOUNT_ID & " ) AND " &
                    IIf(Val(txt_Bill.Tag) = 0,
                        " (BILLMASTER.TAKACLEARED = '0') ",
                        "((BILLMASTER.TAKACLEARED = '0') OR BILLMASTER.TRNASID IN (SELECT A.TRNASID FROM BILLMASTER A LEFT JOIN BTRANS B ON A.TRNASID = B.PUR_BILL_ID WHERE B.BILLTRANSID= " & Val(txt_Bill.Tag) & " )) ") _
                    & "ORDER BY BILLMASTER.BILLDATE;"

            Using da As New MySqlDataAdapter(SQLstring, conn)
                da.Fill(TblGetVhs)
            End Using

            flx_inw_vhers.Rows.Count = 1
            If TblGetVhs.Rows.Count > 0 Then

                With flx_inw_vhers

                    ' Grows the grid by the result count in one step, so rows 1 to N can be
                    ' written by index.
                    .Rows.Count += TblGetVhs.Rows.Count
                    .Redraw = False
                    For Each DRow As DataRow In TblGetVhs.Rows
                        Row_I += 1
                        .Item(Row_I, grdcol.srno) = Format(Row_I, "000")
                        ' Shows the first ten characters of the date's text form.
                        .Item(Row_I, grdcol.orderdt) = Mid(DRow.Item("CH_DATE"), 1, 10)
                        .Item(Row_I, grdcol.ordervh) = DRow.Item("CHALLAN")
                        .Item(Row_I, grdcol.vendor) = DRow.Item("PARTY")

                        .Item(Row_I, grdcol.billid) = DRow.Item("BILL_ID")
                        .Item(Row_I, grdcol.menu) = DRow.Item("MENU_NAME")
                        .Item(Row_I, grdcol.menutype) = DRow.Item("MENU_TYPE")
                        .Item(Row_I, grdcol.vendorid) = DRow.Item("PARTY_ID")

                    Next
                    .Redraw = True

                    If vhno > 0 Then
                        ' Exact, case-insensitive text match in the billid column of the bill id
                        ' returned for vhno. Returns -1 when nothing matches, and then no items are
                        ' loaded.
                        Dim rwix As Integer = .FindRow(TblGetVhs.Rows(0).Item("BILL_ID").ToString, 1, grdcol.billid, False, True, False)

                        If rwix > 0 Then
                            .Row = rwix
                            .TopRow = rwix
                            .SetCellCheck(rwix, grdcol.sel, CheckEnum.Checked)


                            ' Passing vhno makes GetVoucherItems check every loaded item.
                            GetVoucherItems(Val(.GetDataDisplay(rwix, grdcol.billid)), vhno)
                        End If

                    End If
                End With

                GetRefVouchers = True
            Else
                GetRefVouchers = False
                If vhno = 0 Then
                    MessageBox.Show("There are no pending orders.", My.Application.Info.Title, MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Referred Voucher does not exist.", My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            GetRefVouchers = False
            Exceptions(ex.Message, "GetRefVouchers")
        Finally
            TblGetVhs.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Stops at the first checked row in the voucher grid; returns False when none is checked or on
    ''' error.
    ''' </summary>
    Private Function IsItemSelected() As Boolean
        IsItemSelected = False
        Try
            With Me.flx_inw_vhers
                For Rw As Integer = 1 To .Rows.Count - 1
                    If (.GetCellCheck(Rw, grdcol.sel) = CheckEnum.Checked) Then
                        IsItemSelected = True : Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            IsItemSelected = False
            Exceptions(ex.Message, "IsItemSelected")
        End Try
    End Function

    ''' <summary>
    ''' Deletes the current bill (id in txt_Bill.Tag) and its dependent data. A desc1 cell whose
    ''' display colour is not black marks an entry linked to outward or inward records; any such row
    ''' aborts with a warning, and the Finally block still clears the progress display and the
    ''' cursor. The master row is deleted for this company and menu type only. The item, add/less,
    ''' taka and general removals follow. An exception at any step skips the rest and returns False.
    ''' </summary>
    Private Function RemovePurchaseVoucher() As Boolean
        RemovePurchaseVoucher = False
        Dim mqry As String = ""


        Try
            Cursor = Cursors.WaitCursor

            ShowProcess(True, "Removing Voucher...")
            For rw As Integer = 1 To flx_Entry.Rows.Count - 1
                If (flx_Entry.GetCellRange(rw, flx_Entry.Cols("desc1").Index).StyleDisplay.ForeColor <> Color.Black) Then
                    MessageBox.Show("Could not delete this Bill. There are some entries connected with Outward/Inward.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            Next

            mqry = "DELETE FROM billmaster WHERE TrnasID=" & txt_Bill.Tag &
                    " AND CoID=" & _CompanyID &
                    " AND MenuType=" & _mnuType
            Services.ExecuteQuery(mqry, True, conn)


            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.Items, txt_Bill.Tag, _CompanyID, conn, 0)
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, txt_Bill.Tag, _CompanyID, conn, 0)
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.TakaEntries, txt_Bill.Tag, _CompanyID, conn, 0)
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill, txt_Bill.Tag, _mnuType, _CompanyID, 0, 0, conn)

            ' Final sweep of all bill data for this id, with 0 passed in the company argument.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.All, txt_Bill.Tag, 0, conn, 0)

            RemovePurchaseVoucher = True
        Catch ex As Exception

            Exceptions(ex.Message, "RemovePurchaseVoucher")
        Finally
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Saves one column width through the stored procedure Update_inputdesign_child_ColWidths,
    ''' together with the current screen width. The call runs inside a transaction that the Finally
    ''' block commits when the call succeeded and rolls back when it threw. The return value is the
    ''' flag that decides between the two.
    ''' </summary>
    Private Function UpdateEPTColumns(ByVal mTransID As Integer, ByVal mMasterTID As Integer, ByVal NewColWidth As Integer) As Boolean
        UpdateEPTColumns = False
        Dim SQLCmd As MySqlCommand = Nothing, sqlTrans As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            SQLCmd = conn.CreateCommand()
            sqlTrans = conn.BeginTransaction()
            SQLCmd.CommandTimeout = conn.ConnectionTimeout
            SQLCmd.CommandType = CommandType.StoredProcedure
            SQLCmd.CommandText = "Update_inputdesign_child_ColWidths"
            SQLCmd.Transaction = sqlTrans
            SQLCmd.Parameters.AddWithValue("pScreenW", _ScreenWidth)

            SQLCmd.Parameters.AddWithValue("pTrnasID", mTransID)
            SQLCmd.Parameters.AddWithValue("pMasterTransID", mMasterTID)
            SQLCmd.Parameters.AddWithValue("pColWidth", NewColWidth)
            SQLCmd.ExecuteNonQuery()

            UpdateEPTColumns = True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateEPTColumns # Hidden Call")
        Finally
            If sqlTrans IsNot Nothing Then
                If UpdateEPTColumns Then sqlTrans.Commit() Else sqlTrans.Rollback()
            End If
            If SQLCmd IsNot Nothing Then SQLCmd.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

#Region "Account / Package / Menu Infos"

    ''' <summary>
    ''' An account id of 0 always hides the panel, whatever mshow says. When showing, the panel is
    ''' placed 2 pixels right of the focused control and 5 pixels below its bottom edge.
    ''' </summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, ByVal acid As Integer)
        Try
            If (acid = 0) Then
                pnl_acinfo.Visible = False : Exit Sub
            End If
            If mshow Then
                GetAcInfo(acid, conn)
                pnl_acinfo.Left = ActiveControl.Left + 2
                pnl_acinfo.Top = ActiveControl.Top + ActiveControl.Height + 5
                pnl_acinfo.Visible = True
            Else
                pnl_acinfo.Visible = False
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the party labels from the account lookup; if several rows come back, the last one
    ''' wins, and with no rows the labels keep their previous text.
    ''' </summary>
    Private Sub GetAcInfo(ByVal acid As Integer, ByVal conn As MySqlConnection)
        Try
            For Each RW As DataRow In Services.GetAccountMasterShower(acid, conn).Rows
                lbl_party.Text = RW.Item("ACNAME")
                LBL_ADDRESS.Text = RW.Item("ADDRESS")
                LBL_CODE.Text = RW.Item("CODE")
                lbl_pan.Text = RW.Item("PAN")
                lbl_tin.Text = RW.Item("AcExiseNO")
                LBL_BROKER.Text = RW.Item("BROKER")
                lbl_trans.Text = RW.Item("TRANS")
                lbl_phone.Text = RW.Item("PHONE")
            Next

        Catch ex As Exception
            Exceptions(ex.Message, "GetAcInfo")
        Finally

        End Try
    End Sub

    Private Sub txt_Account_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Account.GotFocus, txt_MainAc.GotFocus
        ' The account id is read from the Tag of whichever account box got focus.
        ShowAccountInf(True, Val(sender.tag))
    End Sub

    Private Sub txt_Account_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Account.LostFocus, txt_MainAc.LostFocus
        ShowAccountInf(False, 0)
    End Sub
#End Region

    ''' <summary>
    ''' Clears the first-run flag for account text changes before existing bills are refreshed.
    ''' </summary>
    Private Sub PurchaseIxvezoBasicFrm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        FirstRun_for_textChange_AccountList = False
        Call RefreshExistedBills()
    End Sub

End Class
