Imports MySql.Data.MySqlClient

Partial Public Class MDI_frm_Main

    ''' <summary>
    ''' Opens company pCoName of account year pCoAYear ("yyyy-yyyy") as the company dialog registers
    ''' it in defaultsas.existedcompanyinfo: the company's id, name, year and nature become the
    ''' program's, and service_fetch and mysql_conn move to its year database (prefix + databasenme),
    ''' where the company menus read their data. False, with nothing changed, when no such company is
    ''' registered. The caller shows the company menus (SetMenuStrip); the report menus are built here.
    ''' </summary>
    Public Function OpenCompany(ByVal pCoName As String, ByVal pCoAYear As String) As Boolean
        Dim found As New DataTable
        Using da As New MySqlDataAdapter("select coid, coname, coayear, databasenme, companynature from " & gbl_DB_PREFIX & "defaultsas.existedcompanyinfo where (coname=@name) and (coayear=@year) limit 1;", mysql_conn)
            da.SelectCommand.Parameters.AddWithValue("@name", pCoName)
            da.SelectCommand.Parameters.AddWithValue("@year", pCoAYear)
            da.Fill(found)
        End Using
        If found.Rows.Count = 0 Then Return False
        Dim co As DataRow = found.Rows(0)
        gblCompanyNature = co("companynature").ToString
        gblCompanyNatureCode = service_fetch.GetCompanyNatureCode(gblCompanyNature, Nothing)
        gblCompanyID = CInt(co("coid"))
        gblCompanyName = co("coname").ToString
        gblACYear = co("coayear").ToString
        Dim yearDatabase As String = gbl_DB_PREFIX & co("databasenme").ToString
        Change_MDI_Services_Database(yearDatabase)
        mysql_conn.ChangeDatabase(yearDatabase)
        ' The Final Reports entries of the company's report designs.
        AddRepSubMenus(mysql_conn)
        Return True
    End Function

    Friend WithEvents ttmi_newyear As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Data > Create New Year: the year after the newest year database, built from that year, or from
    ''' schemasas ("0-1") when there is no year database.
    ''' </summary>
    Private Sub ttmi_newyear_Click(sender As Object, e As EventArgs) Handles ttmi_newyear.Click
        Dim sourceyear As String = ""
        Dim newyear As String = service_fetch.GetNewYearDatabase(mysql_conn, sourceyear)
        If newyear.Length = 0 Then Exit Sub
        Dim frm As New newyearform
        If frm.LoadMe(Me, newyear, sourceyear, Val(newyear) > 0) Then
            MessageBox.Show("The new year's database has been created. Open the company in the new year from Masters > Company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
