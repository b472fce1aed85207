''' <summary>
''' Browse/change account data, Masters > Accounts > Browse: every column of accountmaster in one
''' grid, as the item browse (xfrmitemchange) shows itemmaster. Changed cells are written on Save,
''' each changed column of a row in one update on its TrnasID; the ID stays read-only and an account
''' may not lose its name. Accounts are added and deleted in the account master, not here.
''' </summary>
Public Class xfrmacctchange
    Inherits MasterGridBase

    Public Sub New(ByVal databasename As String)
        BTN_DELETE.Visible = False
        GRID.AllowUserToAddRows = False
        GRID.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        Connect(databasename)
    End Sub

    Public Sub XShow(ByVal parant As Form)
        ShowChild(parant, "Change Account Master Data")
    End Sub

    Protected Overrides Function LoadTable() As DataTable
        Return Query("select * from accountmaster order by acname;")
    End Function

    Protected Overrides Sub SetColumns()
        For Each c As DataGridViewColumn In GRID.Columns
            If c.DataPropertyName.ToUpper = "TRNASID" Then
                c.ReadOnly = True
                c.HeaderText = "ID"
                c.Frozen = True
            End If
        Next
    End Sub

    Protected Overrides Function SaveRow(ByVal row As DataRow) As Boolean
        Dim name As String = ("" & row("acname").ToString).Trim
        If name.Length = 0 Then Return Refuse("Account name not valid (ID " & row("trnasid").ToString & ").")
        For Each c As DataColumn In DTBL.Columns
            If Not Object.Equals(row(c, DataRowVersion.Original), row(c, DataRowVersion.Current)) Then
                Exec("update accountmaster set `" & c.ColumnName.Replace("`", "``") & "`=@p0 where (trnasid=@p1);", row(c), row("trnasid"))
            End If
        Next
        Return True
    End Function
End Class
