Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

''' <summary>
''' Inventories > Remove Old Mill Outward: lists the mill outward challans carried over from the
''' previous year (menu type 3200, the "OLD YEAR MILL OUTWARD" menu that the year import and the
''' data maintenance create) and removes the checked ones with their btrans lines and takas. A
''' challan that a mill inward has already taken up (a btrans line of another menu type whose
''' out_bill_id points at it) is shown as received and is kept, the rule the year import applies
''' before it replaces an old outward.
''' </summary>
Public Class deloldoutward
    Inherits System.Windows.Forms.Form

    ''' <summary>Menu type of the old year's mill outward challans.</summary>
    Private Const OLD_MILL_OUTWARD As Integer = 3200

    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection
    Private COMPANY_ID As Integer

    Friend WithEvents grd_outwards As New DataGridView With {.Location = New Point(8, 8), .Size = New Size(760, 380), .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
    Friend WithEvents btn_SelectAll As New Button With {.Text = "Select &Pending", .Width = 110, .Location = New Point(8, 396), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
    Friend WithEvents btn_Remove As New Button With {.Text = "&Remove", .Location = New Point(610, 396), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    Friend WithEvents btn_Close As New Button With {.Text = "&Close", .Location = New Point(690, 396), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

    Public Sub New(ByVal databasename As String)
        Me.Name = "deloldoutward"
        Me.Text = "Remove Old Mill Outward"
        Me.ClientSize = New Size(776, 428)
        Me.Controls.AddRange(New Control() {grd_outwards, btn_SelectAll, btn_Remove, btn_Close})
        Services = New RaldaDor.Services.Fetch(databasename)
        Try
            CONN = New MySqlConnection(Services.GetConnectionString)
            CONN.Open()
        Catch ex As Exception
            MessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ShowMeNow(ByVal parent As Form, ByVal CompanyID As Integer)
        COMPANY_ID = CompanyID
        If CONN Is Nothing OrElse CONN.State <> ConnectionState.Open Then
            Me.Dispose()
            Exit Sub
        End If
        Me.MdiParent = parent
        LoadOutwards()
        MyBase.Show()
    End Sub

    ''' <summary>Fills the list with the company's old mill outward challans, none checked.</summary>
    Friend Sub LoadOutwards()
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter("select b.trnasid, b.voucherno, b.bill, b.billdate, ifnull(a.acname,'') as mill, b.tot_pcs, b.tot_qty, " &
                                         "exists (select 1 from btrans i where (i.out_bill_id=b.trnasid) and (i.menu_type not between 3200 and 3299)) as received " &
                                         "from billmaster b left join accountmaster a on (a.trnasid=b.actrnasid) " &
                                         "where (b.coid=@coid) and (b.menutype=@mt) order by mill, b.voucherno;", CONN)
            da.SelectCommand.Parameters.AddWithValue("@coid", COMPANY_ID)
            da.SelectCommand.Parameters.AddWithValue("@mt", OLD_MILL_OUTWARD)
            da.Fill(dt)
        End Using
        dt.Columns.Add("sel", GetType(Boolean)).SetOrdinal(0)
        For Each r As DataRow In dt.Rows
            r("sel") = False
        Next
        grd_outwards.DataSource = dt
        grd_outwards.Columns("trnasid").Visible = False
        For Each c As DataGridViewColumn In grd_outwards.Columns
            c.ReadOnly = (c.Name <> "sel")
        Next
    End Sub

    ''' <summary>
    ''' Removes the checked challans that no mill inward has taken up, each with its btrans lines
    ''' and takas in one transaction; returns how many were removed.
    ''' </summary>
    Friend Function RemoveSelected() As Integer
        grd_outwards.EndEdit()
        Dim removed As Integer = 0
        For Each r As DataRow In CType(grd_outwards.DataSource, DataTable).Select("sel=true")
            Dim trn As MySqlTransaction = CONN.BeginTransaction
            Try
                Using cmd As New MySqlCommand("delete from billmaster where (trnasid=@id) and (coid=@coid) and (menutype=@mt) " &
                                              "and not exists (select 1 from btrans i where (i.out_bill_id=@id) and (i.menu_type not between 3200 and 3299));", CONN, trn)
                    cmd.Parameters.AddWithValue("@id", r("trnasid"))
                    cmd.Parameters.AddWithValue("@coid", COMPANY_ID)
                    cmd.Parameters.AddWithValue("@mt", OLD_MILL_OUTWARD)
                    If cmd.ExecuteNonQuery() > 0 Then
                        cmd.CommandText = "delete from btrans where (billtransid=@id); delete from takas where (billid=@id);"
                        cmd.ExecuteNonQuery()
                        removed += 1
                    End If
                End Using
                trn.Commit()
            Catch ex As Exception
                trn.Rollback()
                MessageBox.Show("[RemoveSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit For
            End Try
        Next
        LoadOutwards()
        Return removed
    End Function

    Private Sub grd_outwards_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grd_outwards.CurrentCellDirtyStateChanged
        If grd_outwards.IsCurrentCellDirty Then grd_outwards.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>A received challan can't be checked.</summary>
    Private Sub grd_outwards_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles grd_outwards.CellBeginEdit
        If CBool(CType(grd_outwards.Rows(e.RowIndex).DataBoundItem, DataRowView)("received")) Then e.Cancel = True
    End Sub

    Private Sub btn_SelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SelectAll.Click
        For Each r As DataRow In CType(grd_outwards.DataSource, DataTable).Rows
            r("sel") = Not CBool(r("received"))
        Next
    End Sub

    Private Sub btn_Remove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Remove.Click
        grd_outwards.EndEdit()
        Dim count As Integer = CType(grd_outwards.DataSource, DataTable).Select("sel=true").Length
        If count = 0 Then
            MessageBox.Show("Check the old mill outward challans to remove.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf MessageBox.Show("Are you sure you want to remove " & count & " old mill outward challan(s)?", My.Application.Info.Title & " - Confirm Delete",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            MessageBox.Show(RemoveSelected() & " old mill outward challan(s) removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub deloldoutward_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If CONN IsNot Nothing Then CONN.Dispose()
    End Sub
End Class
