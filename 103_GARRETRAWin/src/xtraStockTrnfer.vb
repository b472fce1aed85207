' Stock transfer form that works over one MySQL connection, opened in the constructor and kept
' until the form closes. xShow sets the company and fills the menu, product and godown lists, and
' then the grid of saved transfers. Changing the product or from-godown shows that godown's stock.
' Save checks the input and the stock, then writes the voucher and its two lines in one
' transaction and refreshes the stock label and the grid. Every query goes through Table, which
' binds its values as @p0, @p1 and so on, in the order given.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

''' <summary>
''' Product Stock Transfer (Inventories menu): moves pcs/qty of one product from one godown (006
''' godown master; "" is the stock booked without a godown, e.g. the opening) to another. The
''' product stock is counted as the stock reports do (xtraProdStock, REP_STOK_MTHWISE_KOL):
''' sum(btrans.ppcs)-sum(btrans.spcs) and sum(btrans.pqty)-sum(btrans.sqty) of the product, here
''' kept apart by btrans.godown. A transfer is one billmaster voucher of a menu under ParantMenu
''' "Transfer" with two btrans lines: srno 1 the out line (spcs/sqty) of the from-godown, srno 2
''' the in line (ppcs/pqty) of the to-godown, so the product's total stock stays the same.
''' </summary>
Public Class xtraStockTrnfer

    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySqlConnection
    Private _COMPANYID As Integer

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        _Services = New RaldaDor.Services.Fetch(databasename)
        ' Table, GodownStock and the save transaction all use this one connection, so it is opened
        ' here and disposed only in FormClosed.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub xShow(ByVal parent As Form, ByVal COMPANYID As Integer)
        _COMPANYID = COMPANYID
        ' The date is reset to today each time the form is shown.
        TXT_DATE.Value = Now.Date
        LoadLists()
        ' Inside an MDI container the form becomes a child window. Otherwise it is shown as a
        ' window owned by the parent.
        If parent IsNot Nothing AndAlso parent.IsMdiContainer Then
            Me.MdiParent = parent
            Me.Show()
        Else
            Me.Show(parent)
        End If
    End Sub

    Private Function Table(ByVal sql As String, ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, _CONN)
            For i As Integer = 0 To values.Length - 1
                da.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Fills the transfer menus, products and godowns, then the list.</summary>
    Private Sub LoadLists()
        Try
            ' All four lists are cleared first, so calling this again does not add duplicate
            ' entries.
            CMB_MENU.Items.Clear() : CMB_PRODUCT.Items.Clear() : CMB_FROM.Items.Clear() : CMB_TO.Items.Clear()
            ' Only menus whose parantmenu is TRANSFER and whose menu_for is I, for the current
            ' company, are offered.
            For Each r As DataRow In Table("select menutype,menudesc from menumaster where (parantmenu='TRANSFER') and (menu_for='I') and (companyid=@p0) order by menutype;", _COMPANYID).Rows
                CMB_MENU.Items.Add(New ItemData1(r("menudesc").ToString, CInt(r("menutype"))))
            Next
            For Each r As DataRow In Table("select trnasid,itemname,itcode from itemmaster order by itemname;").Rows
                CMB_PRODUCT.Items.Add(New ItemData1(r("itemname").ToString, CInt(r("trnasid")), r("itcode").ToString))
            Next
            ' The first entry is the stock booked without a godown.
            CMB_FROM.Items.Add(New ItemData1("(No Godown)", 0, ""))
            CMB_TO.Items.Add(New ItemData1("(No Godown)", 0, ""))
            ' Blank godown names are excluded so that the empty godown appears only once, as the
            ' entry above.
            For Each r As DataRow In Table("select trnasid,godown from godown where (godown<>'') order by godown;").Rows
                CMB_FROM.Items.Add(New ItemData1(r("godown").ToString, CInt(r("trnasid")), r("godown").ToString))
                CMB_TO.Items.Add(New ItemData1(r("godown").ToString, CInt(r("trnasid")), r("godown").ToString))
            Next
            If CMB_MENU.Items.Count > 0 Then
                ' Selecting a menu raises SelectedIndexChanged, which fills the grid. The call
                ' below fills it again, and also runs when there is no menu.
                CMB_MENU.SelectedIndex = 0
                LBL_MSG.Text = ""
            Else
                LBL_MSG.Text = "No Transfer menu in the menu master."
            End If
            LoadTransfers()
        Catch ex As Exception
            XtraMessageBox.Show("[LoadLists]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Pcs (0) and qty (1) of the product in the godown, as the stock reports add them up.</summary>
    Private Function GodownStock(ByVal itemid As Integer, ByVal godown As String) As Double()
        ' IFNULL covers a product with no lines in the godown, where both sums are NULL. Example:
        ' ppcs adding up to 10 and spcs to 4 gives 6 pcs.
        Dim dt As DataTable = Table("select ifnull(sum(ppcs)-sum(spcs),0) as pcs,ifnull(sum(pqty)-sum(sqty),0) as qty from btrans " &
                                    "where (companyid=@p0) and (itemcode=@p1) and (godown=@p2);", _COMPANYID, itemid, godown)
        ' An aggregate with no GROUP BY always returns exactly one row, so row 0 can be read
        ' without a check.
        Return New Double() {CDbl(dt.Rows(0)("pcs")), CDbl(dt.Rows(0)("qty"))}
    End Function

    ''' <summary>
    ''' This runs for changes to either list. Until both have a selection, the label is left blank.
    ''' </summary>
    Private Sub ShowStock() Handles CMB_PRODUCT.SelectedIndexChanged, CMB_FROM.SelectedIndexChanged
        If CMB_PRODUCT.SelectedItem Is Nothing OrElse CMB_FROM.SelectedItem Is Nothing Then
            LBL_STOCK.Text = ""
            Return
        End If
        Try
            Dim stk As Double() = GodownStock(CType(CMB_PRODUCT.SelectedItem, ItemData1).ItemDataID, CType(CMB_FROM.SelectedItem, ItemData1).ItemDataDesc)
            LBL_STOCK.Text = "Stock in " & CMB_FROM.Text & ": " & stk(0) & " pcs, " & stk(1) & " qty"
        Catch ex As Exception
            XtraMessageBox.Show("[ShowStock]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves one transfer. Refused (False, reason in LBL_MSG) without a menu, product or two
    ''' different godowns, without a quantity, or when pcs or qty exceed the from-godown's stock.
    ''' </summary>
    Private Function SaveTransfer() As Boolean
        ' Val reads the leading number of the text, so a blank or non-numeric entry counts as 0.
        Dim pcs As Double = Val(TXT_PCS.Text)
        Dim qty As Double = Val(TXT_QTY.Text)
        LBL_MSG.Text = ""
        If CMB_MENU.SelectedItem Is Nothing Then
            LBL_MSG.Text = "No Transfer menu in the menu master."
        ElseIf CMB_PRODUCT.SelectedItem Is Nothing Then
            LBL_MSG.Text = "Select the product."
        ElseIf CMB_FROM.SelectedItem Is Nothing OrElse CMB_TO.SelectedItem Is Nothing OrElse CMB_FROM.SelectedIndex = CMB_TO.SelectedIndex Then
            LBL_MSG.Text = "Select two different godowns."
        ElseIf pcs < 0 OrElse qty < 0 OrElse pcs + qty = 0 Then
            LBL_MSG.Text = "Enter the pcs or qty to transfer."
        End If
        ' The message label also serves as the refusal flag. It was cleared above, so only the
        ' checks above can set it.
        If LBL_MSG.Text <> "" Then Return False

        Dim menutype As Integer = CType(CMB_MENU.SelectedItem, ItemData1).ItemDataID
        Dim item As ItemData1 = CType(CMB_PRODUCT.SelectedItem, ItemData1)
        Dim fromgd As String = CType(CMB_FROM.SelectedItem, ItemData1).ItemDataDesc
        Dim togd As String = CType(CMB_TO.SelectedItem, ItemData1).ItemDataDesc
        Dim trans As MySqlTransaction = Nothing
        Try
            Dim stk As Double() = GodownStock(item.ItemDataID, fromgd)
            ' Each of pcs and qty must fit the from-godown stock on its own. With 6 pcs and 2 qty
            ' in stock, moving 5 pcs and 3 qty is refused.
            If pcs > stk(0) OrElse qty > stk(1) Then
                LBL_MSG.Text = "Only " & stk(0) & " pcs, " & stk(1) & " qty in stock in " & CMB_FROM.Text & "."
                Return False
            End If

            ' billid becomes the billmaster key and also the billtransid and billid of both btrans
            ' lines, which is how LoadTransfers joins them back to the voucher.
            Dim billid As Integer = CInt(_Services.GetMaxNo("billmaster", "trnasid", "", _CONN))
            ' The cast compares voucher numbers as numbers, so with vouchers "9" and "10" the next
            ' is 11. A menu with no vouchers yet starts at 1.
            Dim vno As Integer = CInt(Table("select ifnull(max(cast(voucherno as unsigned)),0)+1 from billmaster where (menutype=@p0) and (companyid=@p1);", menutype, _COMPANYID).Rows(0)(0))
            ' The transaction begins only after the reads, so the billmaster row and both btrans
            ' rows commit or roll back together.
            trans = _CONN.BeginTransaction
            Using cmd As New MySqlCommand("insert into billmaster (trnasid,voucherno,coid,companyid,menutype,billdate,godown,remarks,tot_pcs,tot_qty,createdon) " &
                                          "values (@id,@vno,@co,@co,@mt,@dt,@gd,@rm,@pcs,@qty,now());", _CONN, trans)
                cmd.Parameters.AddWithValue("@id", billid)
                cmd.Parameters.AddWithValue("@vno", vno.ToString)
                cmd.Parameters.AddWithValue("@co", _COMPANYID)
                cmd.Parameters.AddWithValue("@mt", menutype)
                cmd.Parameters.AddWithValue("@dt", TXT_DATE.Value.Date)
                cmd.Parameters.AddWithValue("@gd", togd)
                cmd.Parameters.AddWithValue("@rm", TXT_REMARK.Text.Trim)
                cmd.Parameters.AddWithValue("@pcs", pcs)
                cmd.Parameters.AddWithValue("@qty", qty)
                cmd.ExecuteNonQuery()
            End Using
            ' srno 1 takes the stock out of the from-godown, srno 2 puts it into the to-godown.
            For srno As Integer = 1 To 2
                Using cmd As New MySqlCommand("insert into btrans (trnasid,billtransid,billid,srno,menu_type,companyid,itemcode,itcode,desc1,godown,pcs,qty,ppcs,pqty,spcs,sqty,billdt,voucher,remark) " &
                                              "values (@id,@bid,@bid,@sr,@mt,@co,@it,@itc,@desc,@gd,@pcs,@qty,@ppcs,@pqty,@spcs,@sqty,@bdt,@vno,@rm);", _CONN, trans)
                    ' The line key is billid padded to 12 digits, a dot, and srno padded to 3
                    ' digits. billid 57 with srno 2 gives "000000000057.002".
                    cmd.Parameters.AddWithValue("@id", Format(billid, StrDup(12, "0")) & "." & Format(srno, "000"))
                    cmd.Parameters.AddWithValue("@bid", billid)
                    cmd.Parameters.AddWithValue("@sr", srno)
                    cmd.Parameters.AddWithValue("@mt", menutype)
                    cmd.Parameters.AddWithValue("@co", _COMPANYID)
                    cmd.Parameters.AddWithValue("@it", item.ItemDataID)
                    cmd.Parameters.AddWithValue("@itc", item.ItemDataDesc)
                    cmd.Parameters.AddWithValue("@desc", item.Name)
                    cmd.Parameters.AddWithValue("@gd", If(srno = 1, fromgd, togd))
                    cmd.Parameters.AddWithValue("@pcs", pcs)
                    cmd.Parameters.AddWithValue("@qty", qty)
                    cmd.Parameters.AddWithValue("@ppcs", If(srno = 2, pcs, 0))
                    cmd.Parameters.AddWithValue("@pqty", If(srno = 2, qty, 0))
                    cmd.Parameters.AddWithValue("@spcs", If(srno = 1, pcs, 0))
                    cmd.Parameters.AddWithValue("@sqty", If(srno = 1, qty, 0))
                    ' billdt is written as dd/MM/yyyy text, while billmaster.billdate above
                    ' receives a Date value.
                    cmd.Parameters.AddWithValue("@bdt", TXT_DATE.Value.ToString("dd/MM/yyyy"))
                    cmd.Parameters.AddWithValue("@vno", vno.ToString)
                    cmd.Parameters.AddWithValue("@rm", TXT_REMARK.Text.Trim)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            trans.Commit()
            LBL_MSG.Text = "Saved as voucher " & vno & "."
            TXT_PCS.Text = "" : TXT_QTY.Text = "" : TXT_REMARK.Text = ""
            ' ShowStock reads the reduced stock of the from-godown, and LoadTransfers adds the new
            ' voucher to the grid.
            ShowStock()
            LoadTransfers()
            Return True
        Catch ex As Exception
            ' trans is still Nothing when the failure happens before BeginTransaction, during the
            ' stock check or the numbering, and then there is nothing to roll back.
            If trans IsNot Nothing Then trans.Rollback()
            XtraMessageBox.Show("[SaveTransfer]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Lists the transfers saved under the selected menu, newest first.</summary>
    Private Sub LoadTransfers() Handles CMB_MENU.SelectedIndexChanged
        Try
            ' With no menu selected, menutype 0 is used and the grid is filled from that query.
            Dim menutype As Integer = If(CMB_MENU.SelectedItem Is Nothing, 0, CType(CMB_MENU.SelectedItem, ItemData1).ItemDataID)
            ' Each voucher is joined once to its srno 1 line for the from-godown and once to its
            ' srno 2 line for the to-godown, with pcs and qty read from the in line. A voucher
            ' that lacks either line does not appear.
            GRD_LIST.DataSource = Table("select billmaster.voucherno as Voucher,date_format(billmaster.billdate,'%d/%m/%Y') as Date,o.desc1 as Product," &
                                        "o.godown as `From Godown`,i.godown as `To Godown`,i.ppcs as Pcs,i.pqty as Qty,billmaster.remarks as Remark " &
                                        "from billmaster inner join btrans o on (o.billtransid=billmaster.trnasid) and (o.srno=1) " &
                                        "inner join btrans i on (i.billtransid=billmaster.trnasid) and (i.srno=2) " &
                                        "where (billmaster.menutype=@p0) and (billmaster.companyid=@p1) order by billmaster.billdate desc,billmaster.trnasid desc;", menutype, _COMPANYID)
        Catch ex As Exception
            XtraMessageBox.Show("[LoadTransfers]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        ' The outcome is already shown in LBL_MSG or in a message box, so the returned Boolean is
        ' not used.
        SaveTransfer()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraStockTrnfer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing here closes the connection the form has held since it was constructed.
        _CONN.Dispose()
    End Sub

End Class
