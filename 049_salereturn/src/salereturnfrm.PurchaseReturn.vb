Imports MySql.Data.MySqlClient

Partial Public Class salereturnfrm

    ''' <summary>
    ''' A sale return of a menu kept for a reference account (REFERENCE_ACCOUNT_ID) is passed on as a
    ''' purchase return to that account, under its purchase return menu (GetPurchaseReturnMenuType):
    ''' the saved bill and its item lines are copied to a new bill of that menu with the menu's
    ''' next voucher and bill numbers, old_billid pointing back to the sale return. Without a
    ''' reference account or such a menu nothing is made.
    ''' </summary>
    Private Sub GeneratePurchaseReturn(ByVal pBillID As Integer)
        If REFERENCE_ACCOUNT_ID <= 0 OrElse pBillID <= 0 Then Exit Sub
        Dim prMenu As Integer = GetPurchaseReturnMenuType()
        If prMenu <= 0 Then Exit Sub
        Try
            Dim bill As DataTable = LoadBillRows("select * from billmaster where (trnasid=@id);", pBillID)
            If bill.Rows.Count = 0 Then Exit Sub
            Dim newID As Integer = CInt(Services.GetMaxNo("billmaster", "TrnasID", "", conn))
            Dim gen() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, prMenu, _CompanyID, conn).Split(";"c)
            Dim row As DataRow = bill.Rows(0)
            row("trnasid") = newID : row("menutype") = prMenu : row("actrnasid") = REFERENCE_ACCOUNT_ID : row("old_billid") = pBillID
            If gen.Length > 1 Then
                row("voucherno") = gen(0) : row("bill") = gen(1)
            End If
            InsertBillRow("billmaster", row)
            Dim nextLine As Integer = CInt(Services.GetMaxNo("btrans", "TrnasID", "", conn))
            For Each line As DataRow In LoadBillRows("select * from btrans where (billid=@id) order by trnasid;", pBillID).Rows
                line("trnasid") = nextLine : line("billid") = newID
                If line.Table.Columns.Contains("menu_type") Then line("menu_type") = prMenu
                InsertBillRow("btrans", line)
                nextLine += 1
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GeneratePurchaseReturn")
        End Try
    End Sub

    Private Function LoadBillRows(ByVal pSql As String, ByVal pBillID As Integer) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(pSql, conn)
            da.SelectCommand.Parameters.AddWithValue("@id", pBillID)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Inserts a copied row into pTable, every column as a parameter.</summary>
    Private Sub InsertBillRow(ByVal pTable As String, ByVal pRow As DataRow)
        Dim cols As New List(Of String), pars As New List(Of String)
        Using cmd As New MySqlCommand()
            cmd.Connection = conn
            For i As Integer = 0 To pRow.Table.Columns.Count - 1
                cols.Add("`" & pRow.Table.Columns(i).ColumnName & "`")
                pars.Add("@c" & i)
                cmd.Parameters.AddWithValue("@c" & i, pRow(i))
            Next
            cmd.CommandText = "insert into `" & pTable & "` (" & String.Join(",", cols) & ") values (" & String.Join(",", pars) & ");"
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
