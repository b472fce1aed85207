' Fills the company combo box from the companymaster table, ordered by name, with an "All
' Companies" entry of value 0 first, then selects the item whose text exactly matches the current
' company's name.
Imports MySql.Data.MySqlClient

Partial Public Class intrep2Sform
    Inherits System.Windows.Forms.Form

    Sub LoadCompanies()
        Dim DT As New DataTable
        Dim SQL As String = "SELECT CoName,TrnasID FROM companymaster ORDER BY CoName;"
        Try
            Using DA As New MySqlDataAdapter(SQL, CONN)
                DA.Fill(DT)
            End Using
            With cmb_comp
                .BeginUpdate()
                .Items.Clear()
                .Items.Add(New ItemData2("All Companies", 0))
                For Each Row As DataRow In DT.Rows
                    .Items.Add(New ItemData2(CStr(Row.Item("CoName")), CInt(Row.Item("TrnasID"))))
                Next
                .EndUpdate()
                ' FindStringExact returns -1 when no item text matches, which leaves nothing
                ' selected.
                .SelectedIndex = .FindStringExact(Services.GetCompanyName(COMPANY_ID, CONN, ""))
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [LoadCompanies]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DT.Dispose()
        End Try
    End Sub

End Class
