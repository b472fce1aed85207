' Imports accounts from the first sheet of an .xls workbook into accountmaster in two passes.
' LoadRows reads the sheet, requires a NAME column, and sets each row's STATUS. A row is refused
' if its name is blank, repeats an earlier sheet row, or already exists, or if its group name is
' unknown. Otherwise it gets GROUPID. SaveRows then inserts only the rows still at STATUS_OK,
' using the company chosen in the combo that the constructor fills. It looks up city and state ids
' first and then inserts every row inside one transaction.
Imports MySql.Data.MySqlClient

''' <summary>
''' Data > Import Masters from Excel. The first sheet of an .xls workbook holds one account a row
''' under a header row: NAME (required), CODE, ALIAS, GROUP (an account group name), ADD1, ADD2,
''' ADD3, CITY, STATE, PIN, PHONE, MOBILE, EMAIL, PAN, GSTIN. Accounts whose name exists already
''' and rows whose group is not found are shown and left out. The accounts are saved as the account
''' master saves one: of the chosen company, their own party group, and the city and state by their
''' master ids (added when missing).
''' </summary>
Public Class xtraImportXLMst
    Inherits DataImportWindow

    ' Sheet column -> accountmaster column, for the plain text fields.
    Private Shared ReadOnly FIELDS As String(,) = {{"NAME", "acname"}, {"CODE", "accode"}, {"ALIAS", "acalias"}, {"ADD1", "acflatno"}, {"ADD2", "acstreetrd"}, {"ADD3", "acothers"}, {"CITY", "cityname"}, {"PIN", "acpin"}, {"PHONE", "acphone"}, {"MOBILE", "mobile"}, {"EMAIL", "acemail"}, {"PAN", "acpan"}, {"GSTIN", "acgsttin"}}

    Private CMB_COMPANY As ComboBox

    Public Sub New(ByVal databasename As String)
        MyBase.New(databasename, "xtraImportXLMst")
        CMB_COMPANY = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 180, .DisplayMember = "coname", .ValueMember = "trnasid"}
        PNL_OPTIONS.Controls.Add(CMB_COMPANY)
        Dim dt As New DataTable
        Using adapter As New MySqlDataAdapter("select trnasid, coname from companymaster order by coname;", mysql_conn)
            adapter.Fill(dt)
        End Using
        CMB_COMPANY.DataSource = dt
    End Sub

    Protected Overrides ReadOnly Property WindowTitle As String
        Get
            Return "Import Account Master from Excel"
        End Get
    End Property

    Protected Overrides ReadOnly Property FileFilter As String
        Get
            Return "Excel 97-2003 Workbook (*.xls)|*.xls"
        End Get
    End Property

    Protected Overrides Function LoadRows(ByVal path As String) As DataTable
        Dim dt As DataTable = ReadSheet(path, "", 0)
        ' Without NAME no row could be checked, so the whole load fails here rather than marking
        ' every row.
        If Not dt.Columns.Contains("NAME") Then Throw New ApplicationException("The sheet has no NAME column.")
        dt.Columns.Add("GROUPID", GetType(Integer))
        ' Holds the names already seen in this sheet, ignoring letter case, so "Acme" after "ACME"
        ' counts as a repeat.
        Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Using cmdName As New MySqlCommand("select count(*) from accountmaster where acname=@name;", mysql_conn),
              cmdGroup As New MySqlCommand("select trnasid from acgroupmaster where acgpname=@grp;", mysql_conn)
            cmdName.Parameters.Add("@name", MySqlDbType.VarChar)
            cmdGroup.Parameters.Add("@grp", MySqlDbType.VarChar)
            For Each row As DataRow In dt.Rows
                Dim name As String = Cell(row, "NAME")
                ' Every row gets 0 first, so a row with an empty GROUP stays OK and is saved with
                ' group id 0.
                row("GROUPID") = 0
                cmdName.Parameters("@name").Value = name
                If name.Length = 0 Then
                    row("STATUS") = "NAME MISSING"
                ElseIf Not names.Add(name) OrElse CInt(cmdName.ExecuteScalar()) > 0 Then
                    row("STATUS") = "EXISTS"
                Else
                    row("STATUS") = STATUS_OK
                    If Cell(row, "GROUP").Length > 0 Then
                        cmdGroup.Parameters("@grp").Value = Cell(row, "GROUP")
                        Dim grp As Object = cmdGroup.ExecuteScalar()
                        ' A missing group overrides the OK just set, and GROUPID stays 0.
                        If grp Is Nothing Then row("STATUS") = "GROUP NOT FOUND" Else row("GROUPID") = CInt(grp)
                    End If
                End If
            Next
        End Using
        Return dt
    End Function

    Protected Overrides Function SaveRows(ByVal rows As DataTable) As Integer
        Dim saved As Integer = 0
        ' trnasid fills both trnasid and acgrpid. actype and acgpname are copied from the group
        ' row, falling back to 0 and '' when no group has the id, as with GROUPID 0.
        Dim cols As String = "trnasid,acgrpid,companyid,citycode,acstate,actypegrpid,actype,acgpname,createdon"
        Dim vals As String = "@trnasid,@trnasid,@coid,@city,@state,@grp,ifnull((select g.acgptype from acgroupmaster g where g.trnasid=@grp),0),ifnull((select g.acgpname from acgroupmaster g where g.trnasid=@grp),''),now()"
        ' Each parameter is named after its target column, so sheet column ADD1 is sent as
        ' @acflatno.
        For i As Integer = 0 To FIELDS.GetUpperBound(0)
            cols &= "," & FIELDS(i, 1)
            vals &= ",@" & FIELDS(i, 1)
        Next
        ' Selected once, so the same rows are inserted here and marked IMPORTED at the end.
        Dim okRows As DataRow() = rows.Select("STATUS='" & STATUS_OK & "'")
        Dim comn As New GARRETRA.Common.comfunc
        Dim places As New Dictionary(Of DataRow, Integer())
        ' Ids are fetched before the transaction starts and on the connection without it, keyed by
        ' the row, so the insert loop only reads them.
        For Each row As DataRow In okRows
            places(row) = {comn.GetMasterID("citymaster", "cityname", Cell(row, "CITY"), mysql_conn, True, ""), comn.GetMasterID("statemaster", "stname", Cell(row, "STATE"), mysql_conn, True, "")}
        Next
        Using tx As MySqlTransaction = mysql_conn.BeginTransaction
            Using cmd As New MySqlCommand("insert into accountmaster (" & cols & ") values (" & vals & ");", mysql_conn, tx)
                For Each row As DataRow In okRows
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@trnasid", NextId("accountmaster", tx))
                    cmd.Parameters.AddWithValue("@grp", row("GROUPID"))
                    ' With no company selected, the accounts are saved with company id 0.
                    cmd.Parameters.AddWithValue("@coid", If(CMB_COMPANY.SelectedValue, 0))
                    cmd.Parameters.AddWithValue("@city", places(row)(0))
                    cmd.Parameters.AddWithValue("@state", places(row)(1))
                    For i As Integer = 0 To FIELDS.GetUpperBound(0)
                        cmd.Parameters.AddWithValue("@" & FIELDS(i, 1), Cell(row, FIELDS(i, 0)))
                    Next
                    cmd.ExecuteNonQuery()
                    saved += 1
                Next
            End Using
            tx.Commit()
        End Using
        ' Marked only after Commit. An exception before it leaves the transaction uncommitted and
        ' the rows still at OK.
        For Each row As DataRow In okRows
            row("STATUS") = "IMPORTED"
        Next
        Return saved
    End Function
End Class
