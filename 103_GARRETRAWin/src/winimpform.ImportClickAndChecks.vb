' Runs the import of earlier-year data from the form's import button, and decides whether records
' brought in by an earlier import may be removed before importing again. The click handler picks
' one job from the checked radio button and asks for confirmation. It then either calls a single
' stock-transfer routine, or walks DTBLE_MENUS calling Import for each menu row while updating two
' progress bars, and afterwards adds the previous-year menu entries. CheckRemovable and the
' helpers below it query CONN, and IsPartAdjusted queries CONN_PREYR. A bill from an earlier
' import is deleted only when it is unpaid and not inwarded, or, for mill outward, when nothing
' else references it. Part payment and receipt vouchers from an earlier import are cleared before
' a re-import unless adjustment rows point at them.
Imports MySql.Data.MySqlClient

Partial Public Class winimpform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs exactly one job, chosen by the first checked radio button in this order: grey stock,
    ''' design inward, item stock, challan stock, then the menu-table import for any other choice.
    ''' Each of the first four asks for confirmation with No as the default button, and reports
    ''' success only when its routine returns True.
    ''' </summary>
    Private Sub btn_impot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_impot.Click
        ' cnt limits the purchase-stock loop to one row. fbillno is declared once here and handed
        ' to every Import call.
        Dim cnt As Integer = 0
        Dim fbillno As Integer = 0
        Dim Dltwin As DialogResult

        If RB_GREYSTOCK.Checked = True Then
            'set prev year Connection
            SetPreYear()

            ' SetPreYear has already run by the time this question appears, so the connection is
            ' switched even when the user answers No.
            Dltwin = MessageBox.Show("Are you sure you want to import grey stock?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Dltwin = DialogResult.Yes Then

                Dim flg As Boolean
                flg = TransferGreyPurchaseStock()
                If flg Then
                    MessageBox.Show("Imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        ElseIf rb_desgn_orderstk.Checked = True Then
            ' MessageBox.Show returns a DialogResult, which is compared here with
            ' MsgBoxResult.Yes; both enumerations give Yes the value 6, so the case matches.
            Select Case MessageBox.Show("Are you sure you want to import Design Inward Stock?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case MsgBoxResult.Yes
                    Dim flg As Boolean
                    flg = GetDesignMenuReport()
                    If flg Then
                        MessageBox.Show("Imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        ElseIf rb_STOK_TRNSFER.Checked = True Then
            Select Case MessageBox.Show("Are you sure you want to import Item Stock?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case MsgBoxResult.Yes
                    Dim flg As Boolean
                    flg = ItemStockTransfer()
                    If flg Then
                        MessageBox.Show("Imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        ElseIf RB_CHALN_STK.Checked = True Then
            Select Case MessageBox.Show("Are you sure you want to import Challan Stock?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case MsgBoxResult.Yes
                    Dim flg As Boolean
                    flg = ImportPurchaseChallanStock()
                    If flg Then
                        MessageBox.Show("Imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        Else
            ' Nothing happens, not even a dialog, unless SetMenuTable returns True. The row count
            ' of DTBLE_MENUS, read after that call, sizes the menu progress bar.
            If SetMenuTable() = True Then
                pbar_menus.Value = 0
                pbar_vhrs.Value = 0
                pbar_menus.Maximum = DTBLE_MENUS.Rows.Count
                ' Answering No here closes the form instead of returning to it.
                Select Case MessageBox.Show("Are you sure you want to Import?", My.Application.Info.Title & " - Confirm Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    Case MsgBoxResult.Yes
                        lbl_pro_mens.Text = "Preparing to Import..."
                        lbl_pro_vhrs.Text = "Preparing to Import..."
                        ' The option group and both buttons stay disabled until GenerateMenus and
                        ' the final message are done. Application.DoEvents inside the loops lets
                        ' the labels and bars repaint meanwhile.
                        UltraGroupBox1.Enabled = False
                        btn_impot.Enabled = False
                        btn_cancel.Enabled = False
                        lbl_pro_mens_cnt.Text = "0/" & DTBLE_MENUS.Rows.Count.ToString
                        If rb_pur_stock.Checked Then
                            '=======================================================
                            'for purchase stock
                            For Each dr As DataRow In DTBLE_MENUS.Rows
                                ' In purchase-stock mode only the first menu row is imported: cnt
                                ' becomes 1 after it, and the next row reaches Exit For. With
                                ' three rows, the counter ends at 1/3.
                                If cnt = 0 Then
                                    pbar_vhrs.Value = 0
                                    lbl_pro_mens.Text = "Importing Menu [" & StrConv(dr("MenuDesc").ToString, VbStrConv.ProperCase) & "]"
                                    ' Import receives the row's MenuType, the type
                                    ' GetImportMenuType maps it to, and fbillno. Its result is not
                                    ' used, so the bar advances whether or not the menu imported.
                                    If Import(CInt(dr("MenuType")), GetImportMenuType(CInt(dr("MenuType"))), fbillno) = True Then

                                    End If
                                    pbar_menus.Value += 1
                                    lbl_pro_mens_cnt.Text = pbar_menus.Value.ToString & "/" & DTBLE_MENUS.Rows.Count.ToString
                                    Application.DoEvents()
                                    cnt += 1
                                Else
                                    Exit For
                                End If
                            Next
                        Else
                            ' Part vouchers of type 300 (payments) or 400 (receipts) from an
                            ' earlier import are cleared first. That routine resizes and moves
                            ' pbar_menus for its own progress, so Maximum is set back to the menu
                            ' count here and Value is set back to 0 before the loop.
                            If rb_part_payment.Checked Then
                                DelImpUnAdjustedPartPayRec(300)
                                pbar_menus.Maximum = DTBLE_MENUS.Rows.Count
                            End If
                            If rb_part_receipt.Checked Then
                                DelImpUnAdjustedPartPayRec(400)
                                pbar_menus.Maximum = DTBLE_MENUS.Rows.Count
                            End If

                            '=======================================================
                            'for sales.
                            pbar_menus.Value = 0
                            ' Every menu row is imported in this branch, and pbar_vhrs is zeroed
                            ' before each one.
                            For Each dr As DataRow In DTBLE_MENUS.Rows
                                pbar_vhrs.Value = 0
                                lbl_pro_mens.Text = "Importing Menu [" & StrConv(dr("MenuDesc").ToString, VbStrConv.ProperCase) & "]"
                                If Import(CInt(dr("MenuType")), GetImportMenuType(CInt(dr("MenuType"))), fbillno) = True Then

                                End If
                                pbar_menus.Value += 1
                                lbl_pro_mens_cnt.Text = pbar_menus.Value.ToString & "/" & DTBLE_MENUS.Rows.Count.ToString
                                Application.DoEvents()
                            Next
                        End If

                        'generate old year menus
                        GenerateMenus()
                        MessageBox.Show("Importing finished.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        UltraGroupBox1.Enabled = True
                        btn_impot.Enabled = True
                        btn_cancel.Enabled = True
                    Case Else
                        Me.Close()
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one previous-year entry to menumaster for each MenuType 100, 200, 1100, 3200, 4100,
    ''' 5200, 300, 400 and 700. Each entry is added only when EntryExist reports none with that
    ''' MenuType, so a repeated run adds no duplicates. Each TrnasID comes from Services.GetMaxNo on
    ''' menumaster, read just before its own insert. The first exception stops the remaining inserts
    ''' and is shown in a message.
    ''' </summary>
    Private Sub GenerateMenus()
        Dim strq As String = ""
        Try
            If Services.EntryExist("menumaster", "MenuType", 100, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR PURCHASES','T'," & 100 & ",'Purchases','INWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If
            If Services.EntryExist("menumaster", "MenuType", 200, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR SALES','T'," & 200 & ",'Sales','OUTWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If
            If Services.EntryExist("menumaster", "MenuType", 1100, Nothing, False) <= 0 Then
                ' menu_for is 'I' for the grey purchase, mill and handwork entries, and 'T' for
                ' purchases, sales, part-paid and sales return.
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR GREY PURCHASES','I'," & 1100 & ",'Purchase','INWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If
            If Services.EntryExist("menumaster", "MenuType", 3200, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR MILL OUTWARD','I'," & 3200 & ",'Mill Outward','OUTWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If
            If Services.EntryExist("menumaster", "MenuType", 4100, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR MILL INWARD','I'," & 4100 & ",'Mill Inward','INWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If
            If Services.EntryExist("menumaster", "MenuType", 5200, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR HND OUTWARD','I'," & 5200 & ",'Handwork Outward','OUTWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If

            ' Types 300 and 400 share the description PREVIOUS YEAR (PART PAID) and differ only in
            ' ParantMenu (Payments or Receipts) and trans_type.
            If Services.EntryExist("menumaster", "MenuType", 300, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR (PART PAID)','T'," & 300 & ",'Payments','OUTWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If

            If Services.EntryExist("menumaster", "MenuType", 400, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'PREVIOUS YEAR (PART PAID)','T'," & 400 & ",'Receipts','INWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If

            If Services.EntryExist("menumaster", "MenuType", 700, Nothing, False) <= 0 Then
                strq = "INSERT INTO menumaster (TrnasID,MenuDesc,menu_for,MenuType,ParantMenu,trans_type) VALUES (" & Services.GetMaxNo("menumaster", "TrnasID", "", CONN).ToString & ",'OLD YEAR SALES RETURN','T'," & 700 & ",'Sale Returns','INWARD');"
                Services.ExecuteQuery(strq, True, CONN)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GenerateMenus]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the old bill may be imported, after removing any earlier import of it, and -1
    ''' when it must be left alone. An exception is reported and -1 is returned, so the bill is
    ''' left alone.
    ''' </summary>
    Private Function CheckRemovable(ByVal oldbillid As Integer, ByVal oldcoid As Integer, ByVal menutype As Integer) As Integer
        ' _flg starts at 0, so the mill-outward branch returns 0 when it finds no earlier bill,
        ' and that bill may be imported.
        Dim _flg As Integer = 0
        Dim strq As String = ""
        Dim dt As New DataTable
        Try
            'Rem==========================================================================
            Select Case menutype
                ' Mill-outward bills (menutype 3200 to 3299, such as 3250) are matched by
                ' old_billid alone, not by company or menu type, and only the first matching row
                ' is used.
                Case 3200 To 3299

                    'Rem Mill-Outward==========================================================================
                    Dim billid As Integer = 0
                    strq = "select trnasid,lotno,actrnasid from billmaster where (old_billid=" & oldbillid & ");"
                    dt = Services.ExecuteQuery(strq, CONN).Tables(0)
                    If dt.Rows.Count > 0 Then
                        billid = Val(dt.Rows(0).Item("TrnasID"))
                        ' If any btrans row outside the mill-outward range points at this bill
                        ' through out_bill_id, the bill is kept and -1 is returned.
                        If Services.EntryExist("btrans", "(out_bill_id=" & billid & ") and (menu_type not between 3200 and 3299) ", CONN, False) <= 0 Then
                            ' -1 stays unless all three deletes succeed.
                            _flg = -1
                            ' The deletes run in the order billmaster, btrans, takas, and each one
                            ' is committed on its own. A failure part way through leaves the
                            ' earlier deletes done.
                            strq = "delete from billmaster where (trnasid=" & billid & "); commit;"
                            If Services.ExecuteQuery(strq, True, CONN) Then
                                strq = "delete from btrans where (billtransid=" & billid & "); commit;"
                                If Services.ExecuteQuery(strq, True, CONN) Then
                                    strq = "delete from takas where (billid=" & billid & "); commit;"
                                    If Services.ExecuteQuery(strq, True, CONN) Then
                                        _flg = 0
                                    End If
                                End If
                            End If
                        Else
                            _flg = -1
                        End If
                    End If
                ' Part payment and receipt vouchers (for example 350) are deleted nowhere in this
                ' branch. They are accepted only when the voucher has no -3/-4 rows on CONN_PREYR
                ' and IsvoucherImportable accepts it with the mapped menu type and company.
                Case 300 To 499
                    'rem Payment Receipt
                    If IsPartAdjusted(oldbillid) = False Then
                        If IsvoucherImportable(oldbillid, GetImportMenuType(menutype), oldcoid) = True Then
                            _flg = 0
                        Else
                            _flg = -1
                        End If
                    Else
                        _flg = -1
                    End If
                Case Else

                    'rem Invoices
                    _flg = Services.EntryExist("billmaster", "old_billid=" & oldbillid & " AND CoID=" & oldcoid & " AND MenuType=" & GetImportMenuType(menutype), CONN, False)

                    ' _flg now holds the current-year bill TrnasID found by old bill id, company
                    ' and mapped menu type, and the deletes below use it. It becomes 0 only when
                    ' all four deletes succeed; a failed delete gives -1.
                    If _flg > 0 Then
                        ' MenuType 0 sends IsvoucherImportable to its billmaster branch, so the
                        ' found bill must have RecPayAmount 0 and Upd 0.
                        If IsvoucherImportable(_flg, 0, 0) Then

                            If Services.ExecuteQuery("delete from billmaster where trnasid=" & _flg.ToString & "; commit;", True, CONN) Then
                                If Services.ExecuteQuery("delete from btrans where billtransid=" & _flg.ToString & "; commit;", True, CONN) Then
                                    ' Only takas rows with trtype 'gout' are deleted for this
                                    ' bill, while the mill-outward branch deletes all takas rows
                                    ' for its bill.
                                    If Services.ExecuteQuery("delete from takas where billid=" & _flg.ToString & " and trtype='gout'; commit;", True, CONN) Then
                                        If Services.ExecuteQuery("delete from bill_add_less_trans where billtransid=" & _flg.ToString & "; commit;", True, CONN) Then
                                            _flg = 0
                                        End If
                                    End If
                                End If
                            End If
                            If _flg > 0 Then _flg = -1
                        Else
                            _flg = -1
                        End If
                    Else
                        ' When EntryExist returns 0 or less, no earlier import exists and there is
                        ' nothing to remove, so 0 is returned.
                        _flg = 0
                    End If
            End Select
            'Rem==========================================================================

        Catch ex As Exception
            _flg = -1
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [CheckRemovable]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _flg
    End Function

    ''' <summary>
    ''' Reports whether the voucher id has adjustment rows (TypeID -3 or -4) in recdtrn_trans,
    ''' querying CONN_PREYR rather than CONN. An exception is shown and gives False.
    ''' </summary>
    Private Function IsPartAdjusted(ByVal id As Integer) As Boolean
        Dim flg As Boolean = False
        Dim strq As String = ""
        Dim dr As MySqlDataReader = Nothing
        Dim adjid As Integer = 0
        Try
            strq = "select ifnull(TrnasID,0) as id from recdtrn_trans where (billid=" & id & ") and (typeid in (-3,-4));"
            Using cmd As New MySqlCommand(strq, CONN_PREYR)
                dr = cmd.ExecuteReader
                While dr.Read
                    ' Each row overwrites adjid, so only the last row read decides the result.
                    ' ifnull turns a null TrnasID into 0, which counts as no adjustment. No rows
                    ' gives False.
                    adjid = Val(dr.GetString("id"))
                End While
            End Using
            If Not adjid = 0 Then
                flg = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [IsPartAdjusted]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The reader is closed here whether or not the query failed; the Using block disposes
            ' only the command.
            If Not IsNothing(dr) Then
                dr.Close()
            End If
        End Try
        Return flg
    End Function

    ''' <summary>
    ''' Clears part vouchers of one menu type (300 or 400 from the click handler) that an earlier
    ''' import brought in, for the company held in cmb_com.Tag. A candidate is deleted, together
    ''' with its recdtrn_trans rows by SlipID, only when IsthisImpPartVoucherCanDelete returns
    ''' False. The function returns True when the list is empty or fully walked, and False after an
    ''' exception. Delete results are not checked, and the click handler ignores the return value.
    ''' </summary>
    Private Function DelImpUnAdjustedPartPayRec(ByVal mnuType As Integer) As Boolean
        Dim Isdone As Boolean = False
        Dim strq As String = ""
        Dim dt As New DataTable
        ' Val gives 0 for a non-numeric Tag, and the query then matches CompanyID 0.
        Dim coid As Integer = Val(cmb_com.Tag)
        Dim Cnt As Integer = 0
        Try

            lbl_pro_mens.Text = "Preparing..."
            lbl_pro_mens_cnt.Text = "0/0"
            pbar_menus.Value = 0
            Application.DoEvents()
            '*******************************************************************************************************

            strq = "select recdtrn.TrnasID as id,recdtrn.VoucherNo from recdtrn" &
                " where (old_trn_id<>0)" &
                " and (recdtrn.mnuType=" & mnuType & ")" &
                " and (recdtrn.CompanyID=" & coid & ")" &
                " and (recdtrn.CLG_DT='00-00-0000')" &
                " order by recdtrn.CompanyID,recdtrn.VoucherNo;"

            Using da As New MySqlDataAdapter(strq, CONN)
                ' CommandTimeout and ConnectionTimeout are both in seconds, so the fill may run as
                ' long as a connection attempt is allowed.
                da.SelectCommand.CommandTimeout = CONN.ConnectionTimeout
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                ' pbar_menus is resized to the candidate count here, which is why the click
                ' handler sets its Maximum back afterwards.
                pbar_menus.Maximum = dt.Rows.Count
                For Each dr As DataRow In dt.Rows
                    Cnt += 1
                    lbl_pro_mens.Text = "Checking Imported Part Vouchers " & dr("VoucherNo").ToString
                    lbl_pro_mens_cnt.Text = Cnt.ToString & "/" & pbar_menus.Maximum.ToString

                    If IsthisImpPartVoucherCanDelete(dr("id")) = False Then
                        ' Both deletes go in one batch, with a single commit at its end.
                        strq = "delete from recdtrn where (TrnasID=" & dr("id") & ");"
                        strq &= "delete from recdtrn_trans where (SlipID=" & dr("id") & "); commit;"
                        Services.ExecuteQuery(strq, True, CONN)
                    End If
                    pbar_menus.Value += 1
                    Application.DoEvents()
                Next
                Isdone = True
            Else
                Isdone = True
            End If

        Catch ex As Exception
            Isdone = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [DelImpUnAdjustedPartPayRec]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
        Return Isdone
    End Function


    ''' <summary>
    ''' Returns True when recdtrn_trans on CONN has any row whose BillID is the voucher and whose
    ''' TypeID is -3 or -4, and False when it has none. The caller deletes the voucher only on
    ''' False. An exception is shown and also gives False.
    ''' </summary>
    Private Function IsthisImpPartVoucherCanDelete(ByVal recPayid As Integer) As Boolean
        Dim flg As Boolean = False
        Dim strq As String = ""
        Dim dr As MySqlDataReader = Nothing
        Try
            strq = "Select recdtrn_trans.SlipID from recdtrn_trans" &
                   " where (recdtrn_trans.BillID=" & recPayid & ")" &
                   " and (recdtrn_trans.TypeID in(-3,-4));"
            Using cmd As New MySqlCommand(strq, CONN)
                dr = cmd.ExecuteReader
            End Using

            If dr.HasRows Then
                flg = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [IsthisImpPartVoucherCanDelete]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            If Not IsNothing(dr) Then
                dr.Close()
            End If
        End Try
        Return flg
    End Function

    ''' <summary>
    ''' Chooses its check by MenuType. For 300 to 499 it looks in recdtrn for a negative-numbered
    ''' voucher with the same menu type, company and old_trn_id. Any other value, including 0,
    ''' checks the billmaster row whose TrnasID is pbillid. An exception is shown and gives False.
    ''' </summary>
    Private Function IsvoucherImportable(ByVal pbillid As Integer, ByVal MenuType As Integer, Optional ByVal coid As Integer = 0) As Boolean
        Dim flg As Boolean = False
        Dim strq As String = ""
        Dim dt As New DataTable
        Dim GrossAmt As Double = 0
        Dim isInwarded As Integer = 0
        Try
            Select Case MenuType
                Case 300 To 499
                    strq = "select ifnull(TrnasID,0) as id from recdtrn where (mnuType=" & MenuType & ") and (CompanyID=" & coid & ") and (old_trn_id=" & pbillid & ") and (VoucherNo<0); "
                    dt = Services.ExecuteQuery(strq, CONN).Tables(0)
                    If dt.Rows.Count > 0 Then
                        '"we already deleted one. this is duplicate entry
                        flg = False
                    Else
                        ' No negative-numbered copy exists for this old voucher, so it may be
                        ' imported.
                        flg = True
                    End If

                Case Else
                    strq = "select * from billmaster where (TrnasID=" & pbillid & ");"
                    dt = Services.ExecuteQuery(strq, CONN).Tables(0)

                    If dt.Rows.Count > 0 Then
                        GrossAmt = Val(dt.Rows(0).Item("RecPayAmount"))
                        isInwarded = Val(dt.Rows(0).Item("Upd"))  '0-Not Inwarded
                    End If

                    ' A missing billmaster row leaves both values at 0, so it counts as
                    ' importable. A bill with RecPayAmount 500, or with Upd 1, gives False.
                    If GrossAmt = 0 And isInwarded = 0 Then
                        flg = True
                    Else
                        flg = False
                    End If

            End Select

        Catch ex As Exception
            flg = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [IsvoucherImportable]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
        Return flg
    End Function


    ''' <summary>
    ''' Looks for btrans rows outside the mill-outward range 3200 to 3299 whose lotno matches and
    ''' whose billmaster row has actrnasid equal to acid. Returns True only when that query finds a
    ''' row; otherwise, and after an exception, it returns False.
    ''' </summary>
    Private Function IsInwarded(ByVal oldbillid As Integer, ByVal lotno As String, ByVal acid As Integer) As Boolean
        Dim flg As Boolean = False
        Dim strq As String = ""
        Try
            If lotno.Trim.Length <= 0 Then

                strq = "select * from btrans" &
                      " inner join billmaster on (billmaster.`TrnasID`=btrans.`BILLTRANSID`)" &
                       " where (btrans.lotno='" & lotno & "')" &
                       " and (btrans.`menu_type` not between 3200 and 3299)" &
                       " and (billmaster.actrnasid=" & acid & ");"
                If Services.ExecuteQuery(strq, CONN).Tables(0).Rows.Count > 0 Then
                    flg = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [IsInwarded]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return flg
    End Function

End Class
