' Saves one bill from the one-screen entry form. The click handler runs SaveBill only for
' main-menu indexes 0, 1, 5, 6 and 7, and clears the per-bill fields when it returns True.
' SaveBill reads the sub menu's type, book account and template from menumaster, then resolves the
' company, voucher number, bill number and item. It writes the billmaster header and its single
' btrans line in one batched command, and only then posts the party entry and, when set up, a TDS
' entry through _Services.SaveGARRETRATransaction. Any exception is shown in a message box and
' counts as a failed save.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

''' <summary>
''' The save of the one-screen entry (Save [Ctrl+S]): a bill of the chosen book (purchases, sales,
''' their returns and grey purchase) with its one item line, posted to the ledger as the bill
''' windows post it (party against the book's account, the party credited for purchases and sales
''' returns, debited for sales and purchase returns), and the TDS of a purchase against the TDS
''' account.
''' </summary>
Partial Public Class xtraAllTrans

    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        Select Case CMB_MAIN_MNU.SelectedIndex
            Case 0, 1, 5, 6, 7
                If SaveBill() Then
                    XtraMessageBox.Show("Saved.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Voucher and bill number are blanked so the next save takes them from
                    ' GetMaxNo and the voucher number again. Party, item, date and company stay
                    ' filled.
                    TXT_VOUCHER.Text = "" : TXT_BNO.Text = ""
                    TXT_PCS.Text = "" : TXT_CUT.Text = "" : TXT_QTY.Text = "" : TXT_RATE.Text = "" : TXT_AMT.Text = ""
                    TXT_TDS_PERC.Text = "" : TXT_TDS_AMT.Text = ""
                End If
        End Select
    End Sub

    Private Function SaveBill() As Boolean
        Dim menu As DataTable = Nothing
        Try
            Dim sql As New MySqlCommand("select menutype,actrnasid,templateid from menumaster where (ParantMenu=@p) and (MenuDesc=@d);", _CONN)
            ' Only the text before the first "[" is matched against ParantMenu, so a bracketed
            ' suffix in the caption is dropped.
            sql.Parameters.AddWithValue("@p", CMB_MAIN_MNU.Text.Split("[")(0))
            sql.Parameters.AddWithValue("@d", CMB_SUB_MNUS.Text)
            menu = New DataTable
            menu.Load(sql.ExecuteReader())
            ' Val turns an empty or non-numeric Tag into 0, which the check below refuses.
            Dim party As Integer = CInt(Val(TXT_PARTY.Tag))
            If menu.Rows.Count = 0 OrElse party = 0 Then
                XtraMessageBox.Show("Select the sub menu and the party.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim menuType As Integer = CInt(menu.Rows(0)("menutype"))
            Dim book As Integer = CInt(menu.Rows(0)("actrnasid"))
            Dim coid As Integer = _COMPANYID
            sql = New MySqlCommand("select trnasid from companymaster where (coname=@n);", _CONN)
            sql.Parameters.AddWithValue("@n", CMB_COMPANY.Text)
            ' The company named in the combo replaces _COMPANYID only when it is found with an id
            ' above 0. The scalar query runs a second time to read that id.
            If Val(sql.ExecuteScalar()) > 0 Then coid = CInt(sql.ExecuteScalar())
            Dim billDate As Date = CDate(TXT_BDATE.Value)
            Dim qty As Double = Val(TXT_QTY.Text)
            ' A typed amount wins. Otherwise it is quantity times rate rounded to two places, e.g.
            ' 10 × 40.333 gives 403.33.
            Dim amount As Double = If(Val(TXT_AMT.Text) <> 0, Val(TXT_AMT.Text), Math.Round(qty * Val(TXT_RATE.Text), 2))
            Dim vhno As Integer = CInt(Val(TXT_VOUCHER.Text))
            ' With no voucher typed, GetMaxNo over VoucherNo supplies it, filtered to this menu
            ' type and company.
            If vhno = 0 Then vhno = _Services.GetMaxNo("billmaster", "VoucherNo", "MenuType=" & menuType & " AND CoID=" & coid, _CONN)
            Dim bill As String = If(TXT_BNO.Text.Trim = "", vhno.ToString, TXT_BNO.Text.Trim.ToUpper)
            Dim billId As Integer = _Services.GetMaxNo("billmaster", "TrnasID", "", _CONN)
            ' Purchases, sales returns and grey purchase take the goods in (pqty), the others out.
            Dim inward As Boolean = (CMB_MAIN_MNU.SelectedIndex = 0 Or CMB_MAIN_MNU.SelectedIndex = 5 Or CMB_MAIN_MNU.SelectedIndex = 7)
            Dim item As Integer = 0
            sql = New MySqlCommand("select trnasid from itemmaster where (itemname=@i) or (itcode<>'' and itcode=@c) limit 1;", _CONN)
            sql.Parameters.AddWithValue("@i", TXT_ITEM.Text.Trim)
            sql.Parameters.AddWithValue("@c", TXT_TEM_CODE.Text.Trim)
            ' The itcode<>'' test keeps an empty code box from matching items that have no code.
            ' No match leaves item at 0, and the line is still saved.
            item = CInt(Val(sql.ExecuteScalar()))

            ' Parameters are shared across both inserts. @amt fills the net, actual net, gross and
            ' line amounts, @bill fills both bill and challan, and @vh also serves as billno.
            sql = New MySqlCommand("insert into billmaster (trnasid,voucherno,coid,menutype,actrnasid,gcode,mnuactransid,bill,challn,billno,billdate,brokercode," &
                "remarks,netamount,actualnetamount,gamt,eptid,paydays,tot_pcs,tot_qty,tax_type,inv_type,userid,createdon,updatedon,lrdate,duedate) values " &
                "(@id,@vh,@co,@mt,@party,@gcode,@book,@bill,@bill,@vh,@dt,@broker,@rmk,@amt,@amt,@amt,@ept,@days,@pcs,@qty,@tax,@inv,0,now(),now(),@dt,@dt);" &
                "insert into btrans (trnasid,billtransid,itemcode,desc1,pcs,cut,qty,rate,amount,grossamt,companyid,menu_type,billdt,ppcs,pqty,spcs,sqty) values " &
                "(@line,@id,@item,@desc,@pcs,@cut,@qty,@rate,@amt,@amt,@co,@mt,@bdt,@ppcs,@pqty,@spcs,@sqty);", _CONN)
            With sql.Parameters
                .AddWithValue("@id", billId) : .AddWithValue("@vh", vhno) : .AddWithValue("@co", coid) : .AddWithValue("@mt", menuType)
                .AddWithValue("@party", party) : .AddWithValue("@gcode", _Services.GetAccountPartyGroupID(party, _CONN)) : .AddWithValue("@book", book)
                .AddWithValue("@bill", bill) : .AddWithValue("@dt", billDate.ToString("yyyy-MM-dd")) : .AddWithValue("@broker", CInt(Val(TXT_BROKER.Tag)))
                .AddWithValue("@rmk", TXT_REMARKS.Text.Trim.ToUpper) : .AddWithValue("@amt", amount) : .AddWithValue("@ept", menu.Rows(0)("templateid"))
                .AddWithValue("@days", Val(TXT_SIDE_DAYS.Text)) : .AddWithValue("@pcs", Val(TXT_PCS.Text)) : .AddWithValue("@qty", qty)
                .AddWithValue("@tax", TXT_TAX_TYPE.Text.Trim) : .AddWithValue("@inv", TXT_INV_TYPE.Text.Trim)
                ' The line key is the bill id padded to twelve digits plus ".001", so bill 57
                ' gives "000000000057.001".
                .AddWithValue("@line", billId.ToString("000000000000") & ".001") : .AddWithValue("@item", item) : .AddWithValue("@desc", TXT_ITEM.Text.Trim.ToUpper)
                .AddWithValue("@cut", TXT_CUT.Text.Trim) : .AddWithValue("@rate", Val(TXT_RATE.Text)) : .AddWithValue("@bdt", billDate.ToString("yyyy/MM/dd"))
                ' Inward bills fill the purchase piece and quantity columns and zero the sale
                ' ones; outward bills do the reverse.
                .AddWithValue("@ppcs", If(inward, Val(TXT_PCS.Text), 0)) : .AddWithValue("@pqty", If(inward, qty, 0))
                .AddWithValue("@spcs", If(inward, 0, Val(TXT_PCS.Text))) : .AddWithValue("@sqty", If(inward, 0, qty))
            End With
            sql.ExecuteNonQuery()

            ' The party is credited for what comes in against it (purchases, sales returns, grey purchase).
            Dim partyDebit As Boolean = (CMB_MAIN_MNU.SelectedIndex = 1 Or CMB_MAIN_MNU.SelectedIndex = 6)
            ' The party is posted against the book account for the full amount. partyDebit is True
            ' only for indexes 1 and 6.
            _Services.SaveGARRETRATransaction(vhno, billId, bill, party, book, coid, menuType, billDate, amount, CInt(Val(TXT_SIDE_DAYS.Text)), "", billDate,
                                              CInt(Val(TXT_PCS.Text)), qty, 0, TXT_REMARKS.Text, "0", 0, "", billDate, "0", 0, 0, 0, 0, CInt(menu.Rows(0)("templateid")), "", partyDebit, _CONN)
            ' The TDS entry needs the TDS account box enabled, a positive TDS amount and an
            ' account id. It passes the TDS percent, the bill amount, and True where the party
            ' entry passes partyDebit.
            If TXT_TDS_AC.Enabled AndAlso Val(TXT_TDS_AMT.Text) > 0 AndAlso Val(TXT_TDS_AC.Tag) > 0 Then
                _Services.SaveGARRETRATransaction(vhno, billId, bill, party, CInt(Val(TXT_TDS_AC.Tag)), coid, menuType, billDate, Val(TXT_TDS_AMT.Text), 0, "", billDate,
                                                  0, 0, 0, "TDS", "0", 0, "", billDate, "0", 0, Val(TXT_TDS_PERC.Text), amount, 0, CInt(menu.Rows(0)("templateid")), "", True, _CONN)
            End If
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[SaveBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' The menu table is disposed on every path, including the early return for a missing
            ' sub menu or party.
            If menu IsNot Nothing Then menu.Dispose()
        End Try
    End Function

End Class
