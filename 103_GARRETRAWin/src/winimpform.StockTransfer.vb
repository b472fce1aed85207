Imports MySql.Data.MySqlClient

' The previous-year import routines that winimpform calls and the checkout lacks. Old-year data is
' read through CONN_PREYR and written to the current year through CONN; the company is the one
' picked in cmb_com (its Tag; 0 means every company).
Partial Public Class winimpform
    Inherits System.Windows.Forms.Form

#Region "Fetch calls written without Services"
    Private Function ExecuteQuery(ByVal Query As String, ByVal DeleteORUpdate As Boolean, ByVal mysqlconn As MySqlConnection) As Boolean
        Return Services.ExecuteQuery(Query, DeleteORUpdate, mysqlconn)
    End Function

    Private Function GetMaxNo(ByVal tableName As String, ByVal fldName As String, ByVal WhereCondition As String, ByVal mysqlConn As MySqlConnection) As Long
        Return Services.GetMaxNo(tableName, fldName, WhereCondition, mysqlConn)
    End Function

    Private Function EntryExist(ByVal tableName As String, ByVal WhereCondition As String, ByVal mysqlConn As MySqlConnection, ByVal pCheckInUserMst As Boolean) As Integer
        Return Services.EntryExist(tableName, WhereCondition, mysqlConn, pCheckInUserMst)
    End Function

    Private Function GetCompanyName(ByVal CompanyId As Integer, ByVal mysqlConn As MySqlConnection, ByVal database As String) As String
        Return Services.GetCompanyName(CompanyId, mysqlConn, database)
    End Function
#End Region

    ''' <summary>The company picked for the import, 0 for all.</summary>
    Private ReadOnly Property ImportCompanyID As Integer
        Get
            Return CInt(Val(cmb_com.Tag))
        End Get
    End Property

    ''' <summary>The day before the current year starts (31/03 of its first year), as the opening date.</summary>
    Private ReadOnly Property OpeningDate As String
        Get
            Return "31/03/" & AC_YEAR.Split("-"c)(0).Trim
        End Get
    End Property

    Private Function FillPrevYear(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using dad As New MySqlDataAdapter(sql, CONN_PREYR)
            dad.SelectCommand.CommandTimeout = CONN_PREYR.ConnectionTimeout
            For i As Integer = 0 To values.Length - 1
                dad.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            dad.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>The part-paid line (DP for payments, DR for receipts) of the old receipt/payment voucher.</summary>
    Private Function GetPatRecPayData(ByVal oldslipid As Integer) As DataTable
        Try
            Return FillPrevYear("SELECT * FROM recdtrn_trans WHERE (SlipID=@p0) AND (TypeItem IN ('DP','DR')) ORDER BY SrNo;", oldslipid)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GetPatRecPayData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return New DataTable
        End Try
    End Function

    ''' <summary>
    ''' The lines of an old purchase bill that still hold stock, with pcs and qty set to what is left
    ''' (bought less sold/sent: pcs-spcs, qty-sqty).
    ''' </summary>
    Private Function GetPurchaseStockData(ByVal oldbillid As Integer) As DataTable
        Dim dt As New DataTable
        Try
            dt = FillPrevYear("SELECT * FROM btrans WHERE (BILLTRANSID=@p0) AND ((QTY-IFNULL(SQTY,0))>0) ORDER BY SRNO;", oldbillid)
            For Each r As DataRow In dt.Rows
                r("PCS") = Val(r("PCS").ToString) - Val(r("SPCS").ToString)
                r("QTY") = Val(r("QTY").ToString) - Val(r("SQTY").ToString)
            Next
            dt.AcceptChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GetPurchaseStockData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The old purchase bills (menus 100-199) of the picked company that are not cleared (upd '0') and
    ''' still hold stock, as a comma list of their TrnasIDs; "" when there are none.
    ''' </summary>
    Private Function GetPurchaseUnclearedVouchers() As String
        Dim ids As New List(Of String)
        Try
            Dim dt As DataTable = FillPrevYear("SELECT DISTINCT billmaster.TrnasID FROM billmaster INNER JOIN btrans ON (btrans.BILLTRANSID=billmaster.TrnasID) " &
                                               "WHERE (billmaster.MenuType BETWEEN 100 AND 199) AND (billmaster.Upd='0') AND ((@p0=0) OR (billmaster.CoID=@p0)) " &
                                               "AND ((btrans.QTY-IFNULL(btrans.SQTY,0))>0) ORDER BY billmaster.TrnasID;", ImportCompanyID)
            For Each r As DataRow In dt.Rows
                ids.Add(CInt(r(0)).ToString)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GetPurchaseUnclearedVouchers]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return String.Join(",", ids)
    End Function

    ''' <summary>
    ''' Copies an old bill header into the current year under pMenuType (through WriteBillMaster, as
    ''' Import does) and returns its new id (BILLID); 0 when the insert fails.
    ''' </summary>
    Private Function CopyBillHeader(ByVal bill As DataRow, ByVal pMenuType As Integer) As Integer
        colName = ""
        colValue = ""
        BILLID = 0
        For Each dc As DataColumn In bill.Table.Columns
            WriteBillMaster(bill, dc, pMenuType, CInt(bill("TrnasID")), "0")
        Next
        colName &= "db,remv_flg,old_billid,py_menu,old_year"
        colValue &= "'" & gp_impfrm.Tag.ToString & "','0'," & bill("TrnasID").ToString & "," & bill("MenuType").ToString & ",'" & lbl_preyear.Tag.ToString & "'"
        If ExecuteQuery("INSERT INTO billmaster (" & colName & ") VALUES (" & colValue & ");", True, CONN) Then Return BILLID
        Return 0
    End Function

    ''' <summary>
    ''' Grey stock: the grey purchase pieces (takas GPUR of menus 1100-1199) that the previous year did
    ''' not send to the mill in full (GOUT takas point at them through contakarow) come over with what
    ''' is left, under a PREVIOUS YEAR GREY PURCHASES bill (menu 1100) per old bill. A second run
    ''' replaces the pieces of bills it imported before.
    ''' </summary>
    Private Function TransferGreyPurchaseStock() As Boolean
        Dim ok As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim pieces As DataTable = FillPrevYear(
                "SELECT P.*, P.qty-IFNULL(SUM(O.dqty),0) AS balqty, P.pcs-IFNULL(SUM(O.dpcs),0) AS balpcs " &
                "FROM takas P INNER JOIN billmaster B ON (B.TrnasID=P.billid) " &
                "LEFT JOIN takas O ON (O.contakarow=P.takarow) AND (O.trtype='GOUT') " &
                "WHERE (P.trtype='GPUR') AND (B.MenuType BETWEEN 1100 AND 1199) AND ((@p0=0) OR (B.CoID=@p0)) " &
                "GROUP BY P.trnasid HAVING (balqty>0) ORDER BY P.billid, P.takarow;", ImportCompanyID)
            pbar_vhrs.Value = 0
            pbar_vhrs.Maximum = Math.Max(1, pieces.Rows.Count)
            Dim oldbill As String = Nothing
            Dim newbill As Integer = 0
            Dim rowno As Integer = 0
            For Each p As DataRow In pieces.Rows
                If p("billid").ToString <> oldbill Then
                    oldbill = p("billid").ToString
                    rowno = 0
                    newbill = EntryExist("billmaster", "old_billid=" & CInt(Val(oldbill)) & " AND MenuType=1100", CONN, False)
                    If newbill <= 0 Then
                        Dim bill As DataTable = FillPrevYear("SELECT * FROM billmaster WHERE (TrnasID=@p0);", CInt(Val(oldbill)))
                        newbill = If(bill.Rows.Count > 0, CopyBillHeader(bill.Rows(0), 1100), 0)
                    End If
                    If newbill > 0 Then ExecuteQuery("DELETE FROM takas WHERE (billid='" & newbill & "') AND (trtype='GPUR'); commit;", True, CONN)
                    lbl_pro_vhrs.Text = "Importing grey stock of bill [" & oldbill & "]"
                End If
                If newbill > 0 Then
                    rowno += 1
                    Dim takarow As String = Format(newbill, Replace(Space(15), " ", "0")) & "." & Format(rowno, Replace(Space(3), " ", "0"))
                    Using cmd As New MySqlCommand("INSERT INTO takas (trnasid,trtype,takarow,uid,billid,ubillid,lotno,taka,itemcode,pcs,qty,dpcs,dqty,ppcs,pqty,rate,amount) " &
                                                  "VALUES (@trnasid,'GPUR',@takarow,@takarow,@billid,@billid,'',@taka,@itemcode,@pcs,@qty,@pcs,@qty,@pcs,@qty,@rate,@amount);", CONN)
                        cmd.Parameters.AddWithValue("@trnasid", GetMaxNo("takas", "trnasid", "", CONN))
                        cmd.Parameters.AddWithValue("@takarow", takarow)
                        cmd.Parameters.AddWithValue("@billid", newbill)
                        cmd.Parameters.AddWithValue("@taka", p("taka"))
                        cmd.Parameters.AddWithValue("@itemcode", p("itemcode"))
                        cmd.Parameters.AddWithValue("@pcs", Val(p("balpcs").ToString))
                        cmd.Parameters.AddWithValue("@qty", Val(p("balqty").ToString))
                        cmd.Parameters.AddWithValue("@rate", Val(p("rate").ToString))
                        cmd.Parameters.AddWithValue("@amount", Math.Round(Val(p("balqty").ToString) * Val(p("rate").ToString), 2))
                        cmd.ExecuteNonQuery()
                    End Using
                End If
                pbar_vhrs.Value = Math.Min(pbar_vhrs.Maximum, pbar_vhrs.Value + 1)
                Application.DoEvents()
            Next
            ExecuteQuery("COMMIT;", True, CONN)
            ok = True
        Catch ex As Exception
            ok = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [TransferGreyPurchaseStock]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return ok
    End Function

    ''' <summary>
    ''' Writes the previous year's balances (in less out: ppcs-spcs, pqty-sqty) of the picked company
    ''' as opening stock (menu -100) of the current year, grouped by pGroupBy; the openings written
    ''' before are replaced. False when the company is not picked or a row can't be saved.
    ''' </summary>
    Private Function TransferOpeningStock(ByVal pWhere As String, ByVal pGroupBy As String) As Boolean
        Dim ok As Boolean = False
        Try
            If ImportCompanyID = 0 Then
                MessageBox.Show("Select the company to import.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Me.Cursor = Cursors.WaitCursor
            Dim stock As DataTable = FillPrevYear(
                "SELECT IFNULL(itemmaster.itemname,btrans.desc1) AS desc1, SUM(btrans.ppcs)-SUM(btrans.spcs) AS pcs, SUM(btrans.pqty)-SUM(btrans.sqty) AS qty, " &
                "btrans.itemcode, btrans.itcode, IFNULL(itemmaster.per,'P') AS per, ROUND(AVG(btrans.rate),2) AS rate FROM btrans " &
                "LEFT JOIN itemmaster ON (btrans.itemcode=itemmaster.trnasid) " &
                "WHERE (btrans.companyid=@p0) AND " & pWhere & " GROUP BY " & pGroupBy & " HAVING (pcs<>0) OR (qty<>0) ORDER BY desc1;", ImportCompanyID)
            Dim saver As New GARRETRA.Common.DataSaver
            Dim first As Boolean = True
            pbar_vhrs.Value = 0
            pbar_vhrs.Maximum = Math.Max(1, stock.Rows.Count)
            For Each r As DataRow In stock.Rows
                If Not saver.SaveProductOpening(r("desc1").ToString, r("per").ToString, CInt(Val(r("pcs").ToString)), Val(r("qty").ToString), Val(r("rate").ToString),
                                                ImportCompanyID, r("itcode").ToString, CInt(Val(r("itemcode").ToString)), OpeningDate, -100, CONN, first) Then
                    Return False
                End If
                first = False
                pbar_vhrs.Value = Math.Min(pbar_vhrs.Maximum, pbar_vhrs.Value + 1)
                Application.DoEvents()
            Next
            ok = True
        Catch ex As Exception
            ok = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [TransferOpeningStock]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return ok
    End Function

    ''' <summary>Item stock (purchases, sales and the opening) carried over as opening stock, per item.</summary>
    Private Function ItemStockTransfer() As Boolean
        Return TransferOpeningStock("((btrans.menu_type=-100) OR (btrans.menu_type BETWEEN 100 AND 299)) AND (IFNULL(itemmaster.stock,'1')='1')", "btrans.itemcode")
    End Function

    ''' <summary>Design stock (the design numbers, itcode) carried over as opening stock, per design and item.</summary>
    Private Function GetDesignMenuReport() As Boolean
        Return TransferOpeningStock("(LENGTH(TRIM(btrans.itcode))>0)", "btrans.itcode, btrans.itemcode")
    End Function

    ''' <summary>
    ''' Purchase challans (menus 7101-7199) of the picked company not yet billed (upd '0') come over
    ''' whole, under their own menu, with their lines; a challan imported before is replaced unless
    ''' it was billed in the current year.
    ''' </summary>
    Private Function ImportPurchaseChallanStock() As Boolean
        Dim ok As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim bills As DataTable = FillPrevYear("SELECT * FROM billmaster WHERE (MenuType BETWEEN 7101 AND 7199) AND (Upd='0') AND ((@p0=0) OR (CoID=@p0)) ORDER BY CoID,BillDate,VoucherNo;", ImportCompanyID)
            pbar_vhrs.Value = 0
            pbar_vhrs.Maximum = Math.Max(1, bills.Rows.Count)
            For Each b As DataRow In bills.Rows
                Dim menutype As Integer = CInt(b("MenuType"))
                Dim earlier As Integer = EntryExist("billmaster", "old_billid=" & CInt(b("TrnasID")) & " AND MenuType=" & menutype, CONN, False)
                If earlier > 0 AndAlso Not IsvoucherImportable(earlier, 0, 0) Then Continue For
                If earlier > 0 Then
                    ExecuteQuery("delete from billmaster where trnasid=" & earlier & "; delete from btrans where billtransid=" & earlier & "; commit;", True, CONN)
                End If
                lbl_pro_vhrs.Text = "Importing Challan [" & b("VoucherNo").ToString & "]"
                Dim newbill As Integer = CopyBillHeader(b, menutype)
                If newbill > 0 Then
                    Dim lines As DataTable = FillPrevYear("SELECT * FROM btrans WHERE (BILLTRANSID=@p0) ORDER BY SRNO;", CInt(b("TrnasID")))
                    Dim rowno As Integer = 0
                    For Each l As DataRow In lines.Rows
                        rowno += 1
                        colName = ""
                        colValue = ""
                        For Each dc As DataColumn In lines.Columns
                            WriteBtrans(newbill, rowno, CInt(b("CoID")), l, dc, menutype, CInt(Val(l("PCS").ToString)), Val(l("QTY").ToString), Val(l("AMOUNT").ToString), True)
                        Next
                        If colName.EndsWith(",") Then colName = colName.Substring(0, colName.Length - 1)
                        If colValue.EndsWith(",") Then colValue = colValue.Substring(0, colValue.Length - 1)
                        ExecuteQuery("INSERT INTO btrans (" & colName & ") VALUES (" & colValue & ");", True, CONN)
                    Next
                End If
                pbar_vhrs.Value = Math.Min(pbar_vhrs.Maximum, pbar_vhrs.Value + 1)
                Application.DoEvents()
            Next
            ExecuteQuery("COMMIT;", True, CONN)
            ok = True
        Catch ex As Exception
            ok = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [ImportPurchaseChallanStock]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return ok
    End Function

    ''' <summary>
    ''' Clean Data: removes from the current year the bills an earlier import brought over (old_billid set)
    ''' for the kind picked, with their lines, pieces and add/less rows, as long as they are still removable
    ''' (remv_flg '0') and nothing was done on them (upd '0').
    ''' </summary>
    Private Sub BTN_CLEAN_Click(sender As Object, e As EventArgs) Handles BTN_CLEAN.Click
        Dim menus As String = GetMenuTypes()
        If menus.Trim.Length = 0 Then Exit Sub
        If MessageBox.Show("Are you sure you want to remove the imported entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Dim cond As String = "(old_billid<>0) AND (remv_flg='0') AND (Upd='0') AND " & menus & If(ImportCompanyID = 0, "", " AND (CoID=" & ImportCompanyID & ")")
        Dim sql As String = "DELETE FROM btrans WHERE BILLTRANSID IN (SELECT TrnasID FROM billmaster WHERE " & cond & ");" &
                            "DELETE FROM takas WHERE billid IN (SELECT TrnasID FROM billmaster WHERE " & cond & ");" &
                            "DELETE FROM bill_add_less_trans WHERE BillTransID IN (SELECT TrnasID FROM billmaster WHERE " & cond & ");" &
                            "DELETE FROM billmaster WHERE " & cond & "; COMMIT;"
        If ExecuteQuery(sql, True, CONN) Then MessageBox.Show("Imported entries removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
