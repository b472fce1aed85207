Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

''' <summary>
''' Data > Import DOS Version Data > Transfer Entries. A ledger entry file of the DOS version (a
''' .DBF read through the dBASE driver, as the DOS master and pending imports read theirs) holds
''' DATE, BCD (DOS book code), VNO, CODE (DOS account code), RCODE (contra account code, may be
''' empty), DRAMT, CRAMT and NARR. Accounts are found by the DOS code the master import kept in
''' accountmaster.dos_ac_code; each entry becomes a ledger row (garretra) of the chosen company and
''' voucher book, marked with its book code. Transferring again first removes the rows that an
''' earlier transfer put into that book.
''' </summary>
Public Class xtraImpDOSEntries
    Inherits DataImportWindow

    Private CMB_COMPANY As ComboBox
    Private CMB_BOOK As ComboBox
    Private CHK_DELETE As CheckBox

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "xtraImpDOSEntries")
        CMB_COMPANY = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 180, .DisplayMember = "coname", .ValueMember = "trnasid"}
        CMB_BOOK = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 180, .DisplayMember = "menudesc", .ValueMember = "menutype"}
        CHK_DELETE = New CheckBox With {.Text = "Remove earlier transfer", .Checked = True, .AutoSize = True}
        PNL_OPTIONS.Controls.AddRange(New Control() {CMB_COMPANY, CMB_BOOK, CHK_DELETE})
        CMB_COMPANY.DataSource = Lookup("select trnasid, coname from companymaster order by coname;")
        CMB_BOOK.DataSource = Lookup("select menutype, menudesc from menumaster where (menutype > 0) order by menudesc;")
    End Sub

    Private Function Lookup(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using adapter As New MySqlDataAdapter(sql, mysql_conn)
            adapter.Fill(dt)
        End Using
        Return dt
    End Function

    Protected Overrides ReadOnly Property WindowTitle As String
        Get
            Return "Transfer DOS Entries"
        End Get
    End Property

    Protected Overrides ReadOnly Property FileFilter As String
        Get
            Return "DOS data file (*.DBF)|*.DBF"
        End Get
    End Property

    Protected Overrides Function LoadRows(ByVal path As String) As DataTable
        Dim folder As String = IO.Path.GetDirectoryName(path) & IO.Path.DirectorySeparatorChar
        Dim provider As String = If(Environment.Is64BitOperatingSystem, "Microsoft.ACE.OLEDB.12.0", "Microsoft.Jet.OLEDB.4.0")
        Dim dt As New DataTable
        Using dbf As New OleDbConnection("Provider=" & provider & ";Data Source=" & folder & ";Extended Properties=dBASE IV;")
            dbf.Open()
            Using adapter As New OleDbDataAdapter("SELECT * FROM [" & IO.Path.GetFileNameWithoutExtension(path) & "];", dbf)
                adapter.Fill(dt)
            End Using
        End Using
        Return MatchEntries(dt)
    End Function

    ' Adds ACID, REFACID and STATUS to the entries read: OK where the account code is known and
    ' the contra code, if any, as well.
    Private Function MatchEntries(ByVal dt As DataTable) As DataTable
        For Each col As DataColumn In dt.Columns
            col.ColumnName = col.ColumnName.ToUpper
        Next
        dt.Columns.Add("ACID", GetType(Integer))
        dt.Columns.Add("REFACID", GetType(Integer))
        dt.Columns.Add("STATUS", GetType(String))
        Using cmd As New MySqlCommand("select trnasid from accountmaster where (dos_ac_code=@code) and (@code<>'');", mysql_conn)
            cmd.Parameters.Add("@code", MySqlDbType.VarChar)
            For Each row As DataRow In dt.Rows
                cmd.Parameters("@code").Value = Cell(row, "CODE").ToUpper
                row("ACID") = CInt(If(cmd.ExecuteScalar(), 0))
                cmd.Parameters("@code").Value = Cell(row, "RCODE").ToUpper
                row("REFACID") = CInt(If(cmd.ExecuteScalar(), -1))
                If CInt(row("ACID")) = 0 Then
                    row("STATUS") = "CODE NOT FOUND"
                ElseIf CInt(row("REFACID")) = -1 AndAlso Cell(row, "RCODE").Length > 0 Then
                    row("STATUS") = "RCODE NOT FOUND"
                ElseIf Not IsDate(Cell(row, "DATE")) Then
                    row("STATUS") = "DATE INVALID"
                Else
                    row("STATUS") = STATUS_OK
                End If
            Next
        End Using
        Return dt
    End Function

    Protected Overrides Function SaveRows(ByVal rows As DataTable) As Integer
        Dim saved As Integer = 0
        Dim companyid As Integer = CInt(CMB_COMPANY.SelectedValue)
        Dim menutype As Integer = CInt(CMB_BOOK.SelectedValue)
        Using tx As MySqlTransaction = mysql_conn.BeginTransaction
            If CHK_DELETE.Checked Then
                Using del As New MySqlCommand("delete from garretra where (companyid=@companyid) and (menutype=@menutype) and (bcd<>'');", mysql_conn, tx)
                    del.Parameters.AddWithValue("@companyid", companyid)
                    del.Parameters.AddWithValue("@menutype", menutype)
                    del.ExecuteNonQuery()
                End Using
            End If
            Using cmd As New MySqlCommand("insert into garretra (trnasid,menutype,rectype,actrnasid,refactrnasid,companyid,billid,bill,dramount,cramount,acdate,bcd,remarks,rpbills) values (@trnasid,@menutype,1,@actrnasid,@refactrnasid,@companyid,@billid,@bill,@dramount,@cramount,@acdate,@bcd,@remarks,'');", mysql_conn, tx)
                For Each row As DataRow In rows.Select("STATUS='" & STATUS_OK & "'")
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@trnasid", NextId("garretra", tx))
                    cmd.Parameters.AddWithValue("@menutype", menutype)
                    cmd.Parameters.AddWithValue("@actrnasid", row("ACID"))
                    cmd.Parameters.AddWithValue("@refactrnasid", row("REFACID"))
                    cmd.Parameters.AddWithValue("@companyid", companyid)
                    cmd.Parameters.AddWithValue("@billid", CInt(Val(Cell(row, "VNO"))))
                    cmd.Parameters.AddWithValue("@bill", Cell(row, "VNO"))
                    cmd.Parameters.AddWithValue("@dramount", Val(Cell(row, "DRAMT")))
                    cmd.Parameters.AddWithValue("@cramount", Val(Cell(row, "CRAMT")))
                    cmd.Parameters.AddWithValue("@acdate", CDate(Cell(row, "DATE")).ToString("yyyy-MM-dd"))
                    cmd.Parameters.AddWithValue("@bcd", If(Cell(row, "BCD").Length > 0, Cell(row, "BCD").ToUpper, "DOS"))
                    cmd.Parameters.AddWithValue("@remarks", Cell(row, "NARR"))
                    cmd.ExecuteNonQuery()
                    saved += 1
                Next
            End Using
            tx.Commit()
        End Using
        Return saved
    End Function
End Class
