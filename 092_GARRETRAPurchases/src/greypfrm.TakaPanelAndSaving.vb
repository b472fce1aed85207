Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

' Types of the grey purchase form that its other pieces use and that are not in the checkout; the
' purchase form (purchasefrm.OrdersAndGST.vb) declares the same ones for itself.
Partial Public Class greypfrm

    ''' <summary>Column indexes of the pending voucher grid (flx_inw_vhers), set in greypfrm.EditMeNow.vb.</summary>
    Private Structure grdcols
        Dim srno As Integer
        Dim sel As Integer
        Dim orderdt As Integer
        Dim ordervh As Integer
        Dim vendor As Integer
        Dim billid As Integer
        Dim menu As Integer
        Dim menutype As Integer
        Dim vendorid As Integer
    End Structure

    ''' <summary>The entry pad's style: Normal, or CalWeight where the weight is worked out from the takas.</summary>
    Private Enum EPTStyleEnum
        Normal = 0
        CalWeight = 1
    End Enum

    ''' <summary>Column indexes of the add/less grid, as the purchase form keeps them.</summary>
    Private Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure

    ''' <summary>What RefreshAllData reloads.</summary>
    Private Enum EumRefresh As Integer
        All = 0
        EntryType = 1
        ItemList = 2
        Broker = 3
        Transporter = 4
        Haste = 5
        Checker = 6
        Godown = 7
    End Enum

End Class

' The grey purchase form's members that its other pieces call and that are not in the checkout:
' the taka panel (one row per piece of a taka line, kept in TAKA_TABLE until the bill is saved),
' loading the saved lines, the save itself and moving between vouchers.
Partial Public Class greypfrm

#Region "Taka panel"
    ''' <summary>
    ''' Lays out the taka entry grid: serial, pieces and metres, the piece columns (taka no.,
    ''' checked metres/kg, differences, weight, shortage, waste; shown when the entry pad has them),
    ''' a type, and the hidden keys (taka line, item, taken-out flag). TAKA_TABLE gets the same columns.
    ''' </summary>
    Private Sub SetTakaGrd()
        Dim cols As New List(Of String)({"SRNO", "PCS", "QTY", "TAKANO", "CHKMTRS", "CHKKG", "MTRSDIFF", "KGDIFF", "WEIGHT", "WTSHRT", "WASTE", "CTYPE", "TAKA", "ITEMCODE", "OK"})
        TAKA_TABLE = New DataTable
        With flx_taka_Entry
            .Rows.Count = 1 : .Rows.Fixed = 1
            .Cols.Count = cols.Count : .Cols.Fixed = 0
            For c As Integer = 0 To cols.Count - 1
                Dim nm As String = cols(c)
                .Cols(c).Name = nm
                .Cols(c).Caption = If(nm = "QTY", "Meters", If(nm = "CTYPE", "Type", StrConv(nm, VbStrConv.ProperCase)))
                .Cols(c).Visible = c < 3 OrElse nm = "CTYPE" OrElse (c < cols.Count - 3 AndAlso FindColumn(nm) >= 0)
                If FindColumn(nm) >= 0 AndAlso nm <> "PCS" AndAlso nm <> "QTY" Then .Cols(c).UserData = flx_Entry.Cols(nm).UserData
                If nm = "SRNO" Then .Cols(c).StyleNew.BackColor = _bckColor
                If nm <> "SRNO" AndAlso nm <> "CTYPE" Then .Cols(c).Format = If(nm = "PCS" OrElse nm = "TAKA" OrElse nm = "ITEMCODE" OrElse nm = "OK", "0", "0.000")
                TAKA_TABLE.Columns.Add(nm, If(nm = "SRNO" OrElse nm = "CTYPE", GetType(String), GetType(Double)))
            Next
        End With
        flx_taka_total.Rows.Count = 1 : flx_taka_total.Rows.Fixed = 0
        flx_taka_total.Cols.Count = cols.Count : flx_taka_total.Cols.Fixed = 0
        For c As Integer = 0 To cols.Count - 1
            flx_taka_total.Cols(c).Visible = flx_taka_Entry.Cols(c).Visible
        Next
    End Sub

    ''' <summary>Shows the taka panel for one taka line (its pieces, and one new row) or hides it.</summary>
    Private Sub ShowTakaEntry(ByVal pShow As Boolean, Optional ByVal pDesc As String = "", Optional ByVal pTaka As Integer = 0, Optional ByVal pItemCode As Integer = 0)
        If Not pShow Then
            pnl_odr_lst.Visible = False
            Exit Sub
        End If
        pnl_odr_lst.Tag = pTaka
        flx_taka_Entry.Tag = pItemCode
        lbl_taka.Text = "Takas of " & pDesc & " [" & pTaka & "]"
        pnl_odr_lst.BringToFront()
        GetTakaRows(pTaka, pItemCode)
    End Sub

    Private Sub RemoveTakaEntries(ByVal pTaka As Integer)
        For Each r As DataRow In TAKA_TABLE.Select("TAKA=" & pTaka)
            TAKA_TABLE.Rows.Remove(r)
        Next
    End Sub

    ''' <summary>The pieces of a taka line follow the item chosen on that line.</summary>
    Private Sub UpdateTakaTable(ByVal pTaka As Object, ByVal pRow As Integer)
        Dim item As Double = Val(flx_Entry.GetDataDisplay(pRow, "ITEMCODE"))
        For Each r As DataRow In TAKA_TABLE.Select("TAKA=" & Val(pTaka))
            r("ITEMCODE") = item
        Next
    End Sub

    ''' <summary>
    ''' Keeps the panel's pieces (rows with metres) as the taka line's pieces and puts their count
    ''' and metres on the line, whose formulas are then worked out again.
    ''' </summary>
    Private Sub SaveTakaRows(ByVal pTaka As Object)
        Dim taka As Integer = CInt(Val(pTaka))
        RemoveTakaEntries(taka)
        Dim pcs As Double = 0, qty As Double = 0
        With flx_taka_Entry
            For r As Integer = 1 To .Rows.Count - 1
                If Val(.GetDataDisplay(r, "QTY")) <= 0 Then Continue For
                Dim nr As DataRow = TAKA_TABLE.NewRow
                For Each col As DataColumn In TAKA_TABLE.Columns
                    Dim v As String = .GetDataDisplay(r, col.ColumnName)
                    nr(col) = If(col.DataType Is GetType(String), CObj(v), CObj(Val(v)))
                Next
                nr("TAKA") = taka
                nr("ITEMCODE") = Val(.Tag)
                TAKA_TABLE.Rows.Add(nr)
                pcs += Val(.GetDataDisplay(r, "PCS"))
                qty += Val(.GetDataDisplay(r, "QTY"))
            Next
        End With
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            If CInt(Val(flx_Entry.GetDataDisplay(r, "TAKA"))) = taka Then
                If FindColumn("PCS") >= 0 Then flx_Entry(r, "PCS") = pcs
                If FindColumn("QTY") >= 0 Then flx_Entry(r, "QTY") = qty
                EvaluatateFormulaAndTotals(r, flx_Entry)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Auto entry: repeats the metres (and weight) of row pRow for the remaining pieces of the
    ''' taka line (its PCS); returns the row to go on at, a new empty one after them.
    ''' </summary>
    Private Function AutoGenerateEntries(ByVal pRow As Integer, ByVal pTaka As Object, ByVal pItemCode As Object) As Integer
        Dim pieces As Integer = 0
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            If CInt(Val(flx_Entry.GetDataDisplay(r, "TAKA"))) = CInt(Val(pTaka)) Then pieces = CInt(Val(flx_Entry.GetDataDisplay(r, "PCS")))
        Next
        With flx_taka_Entry
            Dim filled As Integer = 0
            For r As Integer = 1 To .Rows.Count - 1
                If Val(.GetDataDisplay(r, "QTY")) > 0 Then filled += 1
            Next
            Dim last As Integer = pRow
            For n As Integer = filled + 1 To pieces
                last = .Rows.Add.Index
                For c As Integer = 1 To .Cols.Count - 1
                    .Item(last, c) = .Item(pRow, c)
                Next
            Next
            last = .Rows.Add.Index
            .Item(last, "TAKA") = pTaka
            .Item(last, "ITEMCODE") = pItemCode
            TakaTotals()
            Return last
        End With
    End Function

    ''' <summary>
    ''' Ideal weight (per 100 metres) for the line's item: the last one used with this party's
    ''' bills of the item, else the company's option.
    ''' </summary>
    Private Function GetPartyWeight() As Double
        Try
            Dim dt As DataTable = QueryTable(conn, "select b.idle_weight from billmaster b join btrans t on (t.billtransid=b.trnasid) " &
                                             "where b.actrnasid=@p0 and t.itemcode=@p1 and b.idle_weight>0 order by b.billdate desc, b.trnasid desc limit 1;",
                                             CInt(Val(txt_Account.Tag)), CInt(Val(numedt_we.Tag)))
            If dt.Rows.Count > 0 Then Return Val("" & dt.Rows(0)(0))
        Catch ex As Exception
        End Try
        Return Val(APP_OPTION.TR_GRP_WEIGHT_IDEAL)
    End Function
#End Region

#Region "Totals and grids"
    Private Function GetGrossAmt() As Double
        Return SumColumn(flx_Entry, "Amount")
    End Function

    Private Function GetTotalPcs() As Double
        Return SumColumn(flx_Entry, "PCS")
    End Function

    Private Function GetTotalQty() As Double
        Return SumColumn(flx_Entry, "QTY")
    End Function

    Private Function FindNextEditableCol(ByVal flxGrd As C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Return NextEditableCol(flxGrd, currentRow, currentCol, _bckColor)
    End Function

    Private Function SetMiscInfoGrd() As Boolean
        Try
            LayoutMiscGrids(flx_Misc, flx_Misc_Defalt, _bckColor)
            ' The LR date cell is a date shown as dd/MM/yyyy, as the other entry windows style it:
            ' the date box's text that txtmsk_Date_Validating puts in it is kept as a date, which
            ' SaveInBillMaster formats.
            Dim lrDate As CellStyle = flx_Misc.Styles.Add("LrDt")
            lrDate.DataType = GetType(Date)
            lrDate.Format = "dd/MM/yyyy"
            flx_Misc.SetCellStyle(0, 3, lrDate)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SetMiscInfoGrd")
        End Try
        Return False
    End Function

    Private Function SetMisc_DefaultGrd() As Boolean
        flx_Misc_Defalt(3, 1) = _SDays
        Return True
    End Function

    Private Sub SetHelpOnCtrls()
        hlpProvdr.SetHelpString(txt_MainAc, "Grey purchase account of this menu.")
        hlpProvdr.SetHelpString(txt_Account, "Weaver / supplier of the grey. Type its first letter to list the accounts.")
        hlpProvdr.SetHelpString(txt_Bill, "Supplier's bill number.")
        hlpProvdr.SetHelpString(flx_Entry, "Taka lines. F9 opens the pieces of the current taka.")
        hlpProvdr.SetHelpString(flx_taka_Entry, "Pieces of the taka: metres per piece; Auto Entry repeats a piece.")
        hlpProvdr.SetHelpString(numedt_we, "Ideal weight per 100 metres, for the weight shortage.")
    End Sub
#End Region

#Region "Loading"
    ''' <summary>Puts the saved item lines (btrans) of the bill into the entry grid and works out their totals.</summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        Try
            FillGridByName(flx_Entry, Services.LoadBillTransactions(BillTransID, conn, "").Tables(0))
            For r As Integer = 1 To flx_Entry.Rows.Count - 1
                EvaluatateFormulaAndTotals(r, flx_Entry)
            Next
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillTransactions")
        End Try
        Return False
    End Function

    ''' <summary>Puts the saved add/less lines of the bill into the add/less grid.</summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        Try
            Dim dt As DataTable = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn).Tables(0)
            If dt.Rows.Count > 0 Then FillGridByName(flx_AddLess, dt)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
        End Try
        Return False
    End Function
#End Region

#Region "Saving"
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Try
            If _ComnFunc.IsVoucherLocked(Val(txt_Bill.Tag), conn, _CompanyID, _AcYear) Then Exit Sub
            If Val(txt_Account.Tag) <= 0 OrElse Not IsDate(txtmsk_Date.Text) OrElse GetGrossAmt() <= 0 Then
                MessageBox.Show("Invalid entries found. Check the account, date and taka lines.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            btn_Save.Enabled = False
            CalculateNETAmount(True)
            Dim billID As Integer
            If EditMode Then
                billID = CInt(Val(txt_Bill.Tag))
                If Not UpdateBillMaster(billID) Then Exit Sub
            Else
                billID = SaveInBillMaster(CInt(Val(txt_Account.Tag)), _mnuMasterAcID, "0")
                If billID <= 0 Then
                    Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster")
                    Exit Sub
                End If
            End If
            ' Editing removes every item of the bill before the takas are written again, so the
            ' takas go first and the lines and add/less after them.
            SaveTakas(TAKAWISE_PURCHASE_ENABLED, billID)
            Dim saver As New DataSaver
            Dim ok As Boolean = saver.SaveBillTransactions(billID, flx_Entry, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CInt(Val(txt_Account.Tag)),
                                                           Val(flx_Misc_Defalt(2, 1)), True, Enumerations.ProductManageMode.NORMAL,
                                                           Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), conn), conn, "btrans") _
                                AndAlso SaveAddLessGrid(Services, billID, flx_AddLess, _CompanyID, conn)
            If Not ok Then
                Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions")
                Exit Sub
            End If
            SaveBillPosting(billID)
            _ComnFunc.WriteActionLog(MdiParent, _CompanyID, _UserID, billID, _mnuType, If(EditMode, Enumerations.LogActions.UPDATE, Enumerations.LogActions.ADD), conn)
            ' The ideal weight per 100 metres stays with the bill (LoadBillMaster reads it back).
            Using cmd As New MySqlCommand("update billmaster set idle_weight=@w where trnasid=@id;", conn)
                cmd.Parameters.AddWithValue("@w", Val("" & numedt_we.Value))
                cmd.Parameters.AddWithValue("@id", billID)
                cmd.ExecuteNonQuery()
            End Using
            SetOrderVoucherClearance()
            RefreshAllData(EumRefresh.ItemList)
            If EditMode Then
                Select Case BILL_MOVE_SELECTED_ACTION
                    Case "MOVE_NEXT" : MoveNext()
                    Case "MOVE_PREVIOUS" : MovePrevious()
                    Case Else : PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                End Select
            Else
                PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "btn_Save_Click")
        Finally
            btn_Save.Enabled = True
        End Try
    End Sub

    ''' <summary>Rewrites the heading of a saved bill (party, bill, dates, transport, amounts).</summary>
    Private Function UpdateBillMaster(ByVal pBillID As Integer) As Boolean
        Try
            Using cmd As New MySqlCommand("update billmaster set actrnasid=@ac, gcode=@gc, bill=@bill, challn=@ch, billdate=@dt, brokercode=@br, " &
                                          "tranportrcode=@tr, hastecode=@hs, lrnumber=@lr, caseno=@cs, noofcases=@nc, weight=@wt, freight=@fr, dhara=@dh, " &
                                          "paydays=@pd, remarks=@rm, netamount=@net, actualnetamount=@act, orderno=@ord, updateduser=@us, updatedon=@on, " &
                                          "gamt=@ga, tot_pcs=@tp, tot_qty=@tq, checker=@ck, godown=@gd where trnasid=@id;", conn)
                _BrokerCode = CInt(Val(flx_Misc_Defalt.Rows(0).UserData))
                Dim acid As Integer = CInt(Val(txt_Account.Tag))
                With cmd.Parameters
                    .AddWithValue("@ac", acid) : .AddWithValue("@gc", Services.GetAccountPartyGroupID(acid, conn))
                    .AddWithValue("@bill", txt_Bill.Text.Trim.ToUpper) : .AddWithValue("@ch", txt_Challan.Text.Trim.ToUpper)
                    .AddWithValue("@dt", Date.Parse(txtmsk_Date.Text)) : .AddWithValue("@br", _BrokerCode)
                    .AddWithValue("@tr", Services.GetTransporterID(CStr(flx_Misc(0, 7)), conn)) : .AddWithValue("@hs", Services.GetHasteID(CStr(flx_Misc_Defalt(1, 1)), conn))
                    .AddWithValue("@lr", Mid("" & flx_Misc(0, 1), 1, 20)) : .AddWithValue("@cs", Mid("" & flx_Misc(0, 5), 1, 20))
                    .AddWithValue("@nc", Mid("" & flx_Misc(1, 5), 1, 10)) : .AddWithValue("@wt", Mid("" & flx_Misc(1, 1), 1, 10))
                    .AddWithValue("@fr", Mid("" & flx_Misc(1, 3), 1, 10)) : .AddWithValue("@dh", Mid("" & flx_Misc_Defalt(2, 1), 1, 10))
                    .AddWithValue("@pd", Val("" & flx_Misc_Defalt(3, 1))) : .AddWithValue("@rm", Mid("" & flx_Misc_Defalt(5, 1), 1, 50).Trim)
                    .AddWithValue("@net", NET_AMOUNT) : .AddWithValue("@act", ACTUAL_NET_AMOUNT) : .AddWithValue("@ord", nedit_porder.Text)
                    .AddWithValue("@us", _UserID) : .AddWithValue("@on", Now.Date) : .AddWithValue("@ga", GetGrossAmt())
                    .AddWithValue("@tp", GetTotalPcs()) : .AddWithValue("@tq", GetTotalQty())
                    .AddWithValue("@ck", cmb_Checker.Text) : .AddWithValue("@gd", cmb_Godwn.Text) : .AddWithValue("@id", pBillID)
                End With
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBillMaster")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Posts the bill in the ledger: the party is credited and the grey purchase account debited
    ''' with the net amount, each add/less line ticked "post in account" against its own account.
    ''' </summary>
    Private Sub SaveBillPosting(ByVal pBillID As Integer)
        ' The clearing state of the old entries is read before they are removed, so it carries over.
        Dim clearing() As String = Services.GetGARRETRAClearingData(pBillID, _CompanyID, conn, _mnuType).Split(";"c)
        Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill, CStr(pBillID), _mnuType, _CompanyID, 0, 0, conn)
        If AC_POSTING = "NO" Then Exit Sub
        Dim vh As Integer = CInt(Val(txt_VucherNo.Text)), party As Integer = CInt(Val(txt_Account.Tag)), dt As Date = Date.Parse(txtmsk_Date.Text)
        Dim days As Integer = CInt(Val("" & flx_Misc_Defalt(3, 1)))
        Services.SaveGARRETRATransaction(vh, pBillID, txt_Bill.Text, party, _mnuMasterAcID, _CompanyID, _mnuType, dt, NET_AMOUNT, days, "", Date.Parse("26/05/1979"),
                                         CInt(GetTotalPcs()), GetTotalQty(), 0, Mid("" & flx_Misc_Defalt(5, 1), 1, 100), clearing(2), _UserID, clearing(1), Date.Parse(clearing(0)), "0", 0, 0, 0,
                                         _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, False, 0, False, NET_AMOUNT, "", "BILL")
        PostAddLessGrid(Services, flx_AddLess, vh, pBillID, txt_Bill.Text, party, _CompanyID, _mnuType, dt, days, _UserID, clearing, _BrokerCode, _EPTemplateID, _AcYear, False, conn)
    End Sub
#End Region

#Region "Voucher navigation"
    Private Sub RefreshExistedBills()
        Try
            Dim vh As Integer = CInt(Val(txt_VucherNo.Text))
            btn_Previous.Enabled = NeighbourVoucher(conn, _CompanyID, _mnuType, If(EditMode, vh, 0), False) > 0
            btn_Next.Enabled = EditMode AndAlso NeighbourVoucher(conn, _CompanyID, _mnuType, vh, True) > 0
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshExistedBills")
        End Try
    End Sub

    Private Sub MoveNext()
        MoveToVoucher(True)
    End Sub

    Private Sub MovePrevious()
        MoveToVoucher(False)
    End Sub

    Private Sub MoveToVoucher(ByVal pNext As Boolean)
        Dim vh As Integer = NeighbourVoucher(conn, _CompanyID, _mnuType, If(EditMode OrElse pNext, CInt(Val(txt_VucherNo.Text)), 0), pNext)
        If vh = 0 Then
            If pNext AndAlso EditMode Then PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            Exit Sub
        End If
        Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
        Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
        txt_VucherNo.Text = vh.ToString
        If PrepareToLoadExistedBill() Then
            EditMode = True
            btn_Save.Text = "&Update [Ctrl+S]"
            btn_Print.Enabled = True
        End If
        RefreshExistedBills()
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Next.Click
        MoveNext()
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Previous.Click
        MovePrevious()
    End Sub

    ''' <summary>Clears the form for a new grey bill with a newly reserved voucher number; the party stays when asked.</summary>
    Private Sub PrepareToNewBill(ByVal pRepeatParty As Boolean)
        Try
            NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
            lbl_NetAmount.Text = "Amount : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
            If Not pRepeatParty Then
                txt_Account.Text = "" : txt_Account.Tag = 0
                flx_Misc_Defalt(0, 1) = "" : flx_Misc_Defalt.Rows(0).UserData = 0
            End If
            ClearMiscGrid(flx_Misc)
            flx_Misc_Defalt(5, 1) = ""
            txt_Bill.Tag = 0 : txt_Bill.Text = "" : txt_Challan.Clear()
            lbl_outvhnos.Text = ""
            numedt_we.Tag = 0
            TAKA_TABLE.Clear()
            ShowTakaEntry(False)
            For c As Integer = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals(0, c) = ""
            Next
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            AutoGenerations()
            EditMode = False
            btn_Save.Text = "&Save [Ctrl+S]"
            btn_Print.Enabled = False
            flx_AddLess.Rows.Count = 2
            SetGrdSrNos(flx_AddLess)
            flx_Entry.Rows.Count = 1
            InsertNewRowAtLast(flx_Entry)
            RefreshExistedBills()
            txt_Account.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        End Try
    End Sub
#End Region

#Region "Handlers the designer names and nothing joined"
    Private Sub CopyCurrentRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyCurrentRowToolStripMenuItem.Click
        CopyRow()
    End Sub

    Private Sub PasteCurrentRowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteCurrentRowToolStripMenuItem.Click
        PasteRow()
    End Sub

    Private Sub RefreshItemQualityListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshItemQualityListToolStripMenuItem.Click
        RefreshAllData(EumRefresh.ItemList)
    End Sub

    ''' <summary>Escape leaves the taka panel without keeping its changes.</summary>
    Private Sub flx_taka_Entry_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_taka_Entry.KeyDown
        If e.KeyCode = Keys.Escape Then btn_o_close.PerformClick()
    End Sub

    ''' <summary>Ticking Auto Entry allows the next auto fill of the taka's pieces.</summary>
    Private Sub chkbx_Auto_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkbx_Auto.CheckedChanged
        If chkbx_Auto.Checked Then ENABLE_AUTO_ENTRY = True
    End Sub

    ''' <summary>The taka panel is dragged by its title.</summary>
    Private Sub pnl_title_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_title.MouseDown, pnl_odr_lst.MouseDown
        _mousedown = e.Button = MouseButtons.Left
        _mousepos = e.Location
    End Sub

    Private Sub pnl_title_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_title.MouseMove, pnl_odr_lst.MouseMove
        If _mousedown Then pnl_odr_lst.Location = New Point(pnl_odr_lst.Left + e.X - _mousepos.X, pnl_odr_lst.Top + e.Y - _mousepos.Y)
    End Sub

    Private Sub pnl_title_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_title.MouseUp, pnl_odr_lst.MouseUp
        _mousedown = False
    End Sub
#End Region

End Class
