Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Partial Public Class comfunc
    ''' <summary>
    ''' The menu row named pMenuDesc under the parent menu pParantMenu (menumaster): its menu_type,
    ''' its book account (book_id, book_ac) and its print template (ept_id). No match gives an empty
    ''' table; an error is shown and an empty table returned.
    ''' </summary>
    Public Function GetMenuData(ByVal pMenuDesc As String, ByVal pParantMenu As String, ByVal pCONN As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Try
            Dim sqlString As String = "select menumaster.menutype as menu_type, ifnull(account.trnasid,0) as book_id, ifnull(account.acname,space(1)) as book_ac, menumaster.templateid as ept_id " &
                "from menumaster left join accountmaster account on (menumaster.actrnasid = account.trnasid) " &
                "where (menumaster.menudesc = @menudesc) and (menumaster.parantmenu = @parantmenu) order by menumaster.menutype;"
            Using adp As New MySqlDataAdapter(sqlString, pCONN)
                adp.SelectCommand.Parameters.AddWithValue("@menudesc", pMenuDesc)
                adp.SelectCommand.Parameters.AddWithValue("@parantmenu", pParantMenu)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetMenuData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dt
    End Function
End Class
