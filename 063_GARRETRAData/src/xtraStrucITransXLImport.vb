Imports MySql.Data.MySqlClient

''' <summary>
''' Data > Import Purchase Transaction from Excel. The import follows a structure of xlimpstruc
''' (the table the auto reconciliation reads as well): the rows of one iheader name the target
''' table (itable), the 1-based header row of the sheet (hdrow) and, per field, the sheet column
''' (xlfield) whose value goes to the table column (myfield). Rows with no mapped value are left
''' out; a table with a trnasid column that the structure does not fill gets the next free id.
''' A structure named after a Transactions menu (PURCHASE) that fills billmaster makes bills of that
''' menu for the chosen company, each posted to the ledger as its entry pad posts it (PostBill).
''' </summary>
Public Class xtraStrucITransXLImport
    Inherits DataImportWindow

    Private WithEvents CMB_STRUCTURE As ComboBox
    Private CMB_COMPANY As ComboBox
    Private target_table As String = ""

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "xtraStrucITransXLImport")
        CMB_STRUCTURE = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 200}
        CMB_COMPANY = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 180, .DisplayMember = "coname", .ValueMember = "trnasid"}
        PNL_OPTIONS.Controls.AddRange(New Control() {CMB_STRUCTURE, CMB_COMPANY})
        Dim companies As New DataTable
        Using adapter As New MySqlDataAdapter("select trnasid, coname from companymaster order by coname;", mysql_conn)
            adapter.Fill(companies)
        End Using
        CMB_COMPANY.DataSource = companies
        Using adapter As New MySqlDataAdapter("select iheader from xlimpstruc group by iheader order by iheader;", mysql_conn)
            Dim dt As New DataTable
            adapter.Fill(dt)
            For Each row As DataRow In dt.Rows
                CMB_STRUCTURE.Items.Add(CStr(row("iheader")))
            Next
        End Using
        If CMB_STRUCTURE.Items.Count > 0 Then CMB_STRUCTURE.SelectedIndex = 0
    End Sub

    Protected Overrides ReadOnly Property WindowTitle As String
        Get
            Return "Import Purchase Transaction from Excel"
        End Get
    End Property

    Protected Overrides ReadOnly Property FileFilter As String
        Get
            Return "Excel 97-2003 Workbook (*.xls)|*.xls"
        End Get
    End Property

    Private Sub CMB_STRUCTURE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_STRUCTURE.SelectedIndexChanged
        GRD.DataSource = Nothing
        BTN_SAVE.Enabled = False
    End Sub

    Protected Overrides Function LoadRows(ByVal path As String) As DataTable
        Dim struc As New DataTable
        Using adapter As New MySqlDataAdapter("select itable, hdrow, myfield, xlfield from xlimpstruc where (iheader=@iheader) order by trnasid;", mysql_conn)
            adapter.SelectCommand.Parameters.AddWithValue("@iheader", Convert.ToString(CMB_STRUCTURE.SelectedItem))
            adapter.Fill(struc)
        End Using
        If struc.Rows.Count = 0 Then Throw New ApplicationException("Select an import structure.")
        target_table = CStr(struc.Rows(0)("itable")).Replace("`", "")
        Dim sheet As DataTable = ReadSheet(path, "", Math.Max(CInt(Val(struc.Rows(0)("hdrow"))) - 1, 0))
        Dim dt As New DataTable
        For Each f As DataRow In struc.Rows
            Dim xlfield As String = CStr(f("xlfield")).Trim.ToUpper
            If Not sheet.Columns.Contains(xlfield) Then Throw New ApplicationException("Column " & xlfield & " not found in the sheet.")
            dt.Columns.Add(CStr(f("myfield")).Replace("`", ""), GetType(String)).Caption = xlfield
        Next
        dt.Columns.Add("STATUS", GetType(String))
        For Each src As DataRow In sheet.Rows
            Dim row As DataRow = dt.NewRow
            Dim filled As Boolean = False
            For c As Integer = 0 To dt.Columns.Count - 2
                row(c) = Cell(src, dt.Columns(c).Caption)
                filled = filled OrElse CStr(row(c)).Length > 0
            Next
            If filled Then
                row("STATUS") = STATUS_OK
                dt.Rows.Add(row)
            End If
        Next
        Return dt
    End Function

    Protected Overrides Function SaveRows(ByVal rows As DataTable) As Integer
        Dim saved As Integer = 0
        Dim tableCols As New DataTable
        Using adapter As New MySqlDataAdapter("show columns from `" & target_table & "`;", mysql_conn)
            adapter.Fill(tableCols)
        End Using
        Dim newId As Boolean = tableCols.Select("Field='trnasid'").Length > 0 AndAlso Not rows.Columns.Contains("trnasid")
        Dim cols As New List(Of String)
        For c As Integer = 0 To rows.Columns.Count - 2
            cols.Add(rows.Columns(c).ColumnName)
        Next
        Dim head As String = "insert into `" & target_table & "` (" & If(newId, "trnasid,", "") & "`" & String.Join("`,`", cols) & "`) values (" & If(newId, "@trnasid,", "")
        Dim ids As New List(Of Integer)
        Using tx As MySqlTransaction = mysql_conn.BeginTransaction
            Using cmd As New MySqlCommand("", mysql_conn, tx)
                For Each row As DataRow In rows.Select("STATUS='" & STATUS_OK & "'")
                    ' An empty cell leaves the column at its default.
                    cmd.CommandText = head & String.Join(",", cols.Select(Function(c, i) If(CStr(row(i)).Length = 0, "DEFAULT", "@p" & i.ToString))) & ");"
                    cmd.Parameters.Clear()
                    If newId Then
                        ids.Add(NextId(target_table, tx))
                        cmd.Parameters.AddWithValue("@trnasid", ids(ids.Count - 1))
                    End If
                    For i As Integer = 0 To cols.Count - 1
                        cmd.Parameters.AddWithValue("@p" & i.ToString, row(i))
                    Next
                    cmd.ExecuteNonQuery()
                    saved += 1
                Next
            End Using
            tx.Commit()
        End Using
        If target_table.ToLower = "billmaster" Then
            For Each id As Integer In ids
                PostBill(services, mysql_conn, id, Convert.ToString(CMB_STRUCTURE.SelectedItem), CInt(If(CMB_COMPANY.SelectedValue, 0)))
            Next
        End If
        For Each row As DataRow In rows.Select("STATUS='" & STATUS_OK & "'")
            row("STATUS") = "IMPORTED"
        Next
        Return saved
    End Function

    ''' <summary>
    ''' Makes the bill billid (its bill, billdate, account name and netamount set) a bill of the
    ''' Transactions menu named menudesc for the company, as its entry pad saves one: the menu's next
    ''' voucher number, the party found by name, and two ledger rows, the party against the menu's
    ''' book account (the party credited on a purchase menu, 1xx, debited on any other). False when
    ''' there is no such menu.
    ''' </summary>
    Public Shared Function PostBill(ByVal services As RaldaDor.Services.Fetch, ByVal conn As MySqlConnection, ByVal billid As Integer, ByVal menudesc As String, ByVal companyid As Integer) As Boolean
        Dim bill As New DataTable
        Using cmd As New MySqlCommand("update billmaster b join menumaster m on (m.menudesc=@menu) left join accountmaster a on (a.acname=b.account) " &
                                      "set b.coid=@coid, b.companyid=@coid, b.menutype=m.menutype, b.mnuactransid=m.actrnasid, b.actrnasid=ifnull(a.trnasid,b.actrnasid), b.actualnetamount=b.netamount, " &
                                      "b.voucherno=(select ifnull(max(v.voucherno),0)+1 from (select voucherno, menutype, coid from billmaster) v where v.menutype=m.menutype and v.coid=@coid) where (b.trnasid=@id);", conn)
            cmd.Parameters.AddWithValue("@menu", menudesc)
            cmd.Parameters.AddWithValue("@coid", companyid)
            cmd.Parameters.AddWithValue("@id", billid)
            If cmd.ExecuteNonQuery() = 0 Then Return False
        End Using
        Using adapter As New MySqlDataAdapter("select voucherno, bill, billdate, actrnasid, mnuactransid, menutype, netamount from billmaster where (trnasid=@id);", conn)
            adapter.SelectCommand.Parameters.AddWithValue("@id", billid)
            adapter.Fill(bill)
        End Using
        Dim r As DataRow = bill.Rows(0)
        Return services.SaveGARRETRATransaction(CInt(r("voucherno")), billid, r("bill").ToString, CInt(r("actrnasid")), CInt(r("mnuactransid")), companyid, CInt(r("menutype")), CDate(r("billdate")), CDbl(r("netamount")), 0, "", New Date(1979, 5, 26), 0, 0, 0, "", "0", 0, "", New Date(1979, 5, 26), "0",
                                                0, 0, 0, 0, 0, Strings.Right(conn.Database, 8).Insert(4, "-"), CInt(r("menutype")) \ 100 <> 1, conn)
    End Function
End Class
