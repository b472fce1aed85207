Imports MySql.Data.MySqlClient

Partial Public Class purchasefrm

    ''' <summary>
    ''' Opens voucher VoucherNo of purchase menu MenuType for editing (as the error check list of
    ''' 079 calls it): the menu's name and account are read from menumaster, the form is set up as
    ''' ShowMeNow does, and the bill is loaded by its voucher number.
    ''' </summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal VoucherNo As Integer)
        Dim menu As New DataTable
        Using da As New MySqlDataAdapter("select m.menudesc, m.actrnasid, ifnull(a.acname,'') as acname from menumaster m left join accountmaster a on (a.trnasid=m.actrnasid) where (m.menutype=@mt) limit 1;", conn)
            da.SelectCommand.Parameters.AddWithValue("@mt", MenuType)
            da.Fill(menu)
        End Using
        If menu.Rows.Count = 0 Then Exit Sub
        ShowMeNow(menu.Rows(0)("menudesc").ToString, CInt(Val("" & menu.Rows(0)("actrnasid"))), MenuType, menu.Rows(0)("acname").ToString)
        If Me.IsDisposed Then Exit Sub
        EditMode = True
        txt_VucherNo.Text = VoucherNo.ToString
        LOADING = True
        PrepareToLoadExistedBill()
        LOADING = False
    End Sub

End Class
