Imports MySql.Data.MySqlClient

Partial Public Class salereturnfrm

    ''' <summary>
    ''' Opens voucher VoucherNo of menu MenuType for editing (as the GST e-invoice list calls it): the
    ''' menu's name and account are read from menumaster, the grids and lists load as for a new
    ''' return, then the bill is loaded; the form closes when there is no such voucher.
    ''' </summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal VoucherNo As Integer)
        _mnuType = MenuType
        Dim menu As New DataTable
        Using da As New MySqlDataAdapter("select m.menudesc, m.actrnasid, ifnull(a.acname,'') as acname from menumaster m left join accountmaster a on (a.trnasid=m.actrnasid) where (m.menutype=@mt) limit 1;", conn)
            da.SelectCommand.Parameters.AddWithValue("@mt", MenuType)
            da.Fill(menu)
        End Using
        If menu.Rows.Count > 0 Then
            _mnuName = menu.Rows(0)("menudesc").ToString
            _mnuMasterAcID = CInt(Val("" & menu.Rows(0)("actrnasid")))
            _mnuAccountName = menu.Rows(0)("acname").ToString
        End If
        EditMode = True
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If InitializeObjects() = False OrElse RefreshAllData(EumRefresh.All) = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title + " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        txt_MainAc.Text = _mnuAccountName
        txt_MainAc.Tag = _mnuMasterAcID
        RefreshExistedBills()
        Dim billID As Object
        Using cmd As New MySqlCommand("SELECT TrnasID FROM billmaster WHERE CoID=@coid AND MenuType=@mnutype AND VoucherNo=@vno LIMIT 1;", conn)
            cmd.Parameters.AddWithValue("@coid", _CompanyID)
            cmd.Parameters.AddWithValue("@mnutype", _mnuType)
            cmd.Parameters.AddWithValue("@vno", VoucherNo)
            billID = cmd.ExecuteScalar()
        End Using
        If IsNothing(billID) OrElse IsDBNull(billID) Then
            Me.Close()
            Exit Sub
        End If
        txt_VucherNo.Text = VoucherNo.ToString
        txt_Bill.Tag = CInt(billID)
        If PrepareToLoadBill() Then
            btn_Save.Text = "&Update [Ctrl+S]"
            btn_Print.Enabled = True
            Me.Show()
        Else
            Me.Close()
        End If
    End Sub

End Class
