' The form is built entirely in code, and the combo chooses between accountmaster and itemmaster
' together with the matching list of referencing columns. LoadMasters and DeleteMasters both build
' their WHERE clause from UnusedCondition, so the listed rows and the deleted rows follow the same
' rule. The delete applies that rule again for each id inside one transaction, so a master that
' gained a reference after loading is skipped. The connection opened in the constructor is shared
' by every query and disposed when the form closes.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Data > Remove Unused Masters. Lists the accounts or items whose id no entry, bill or master
''' refers to, and deletes the ticked ones. The delete checks again that the id is still unused.
''' </summary>
Public Class xtraDelUnusedMst
    Inherits System.Windows.Forms.Form

    Private services As RaldaDor.Services.Fetch
    Private mysql_conn As MySqlConnection
    Private WithEvents CMB_MASTER As ComboBox
    Private WithEvents BTN_LOAD As Button
    Private WithEvents BTN_DELETE As Button
    Private WithEvents BTN_CLOSE As Button
    Private WithEvents GRD As DataGridView
    Private LBL_MSG As Label

    ' The columns that refer to an account or an item; a master found in none of them is unused.
    Private Shared ReadOnly ACCOUNT_USES As String() = {"garretra.actrnasid", "garretra.refactrnasid", "billmaster.actrnasid", "billmaster.refacid", "billmaster.brokercode", "garretra_agency.actrnasid", "menumaster.actrnasid", "addless_master.actrnasid", "sub_transactions.actrnasid"}
    ''' <summary>
    ''' UnusedCondition splits each entry at its dot into table and column. A referencing column
    ''' left out of these lists lets masters used only there be listed and deleted.
    ''' </summary>
    Private Shared ReadOnly ITEM_USES As String() = {"btrans.itemcode", "ctrans.itemcode", "takas.itemcode", "itemopeningmst.itemid", "productionmst.itemid", "party_item_trans.itemcode", "barcodes.itemid"}

    Public Sub New(ByVal databasename As String)
        Me.Name = "xtraDelUnusedMst"
        CMB_MASTER = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 12), .Width = 160}
        CMB_MASTER.Items.AddRange(New Object() {"ACCOUNTS", "ITEMS"})
        BTN_LOAD = New Button With {.Text = "&Load [F5]", .Location = New Point(180, 10), .Width = 90}
        BTN_DELETE = New Button With {.Text = "&Delete", .Location = New Point(276, 10), .Width = 90, .Enabled = False}
        BTN_CLOSE = New Button With {.Text = "&Close [F9]", .Location = New Point(372, 10), .Width = 90}
        LBL_MSG = New Label With {.Location = New Point(470, 15), .AutoSize = True}
        GRD = New DataGridView With {.Location = New Point(12, 44), .Size = New Size(660, 400), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Me.Controls.AddRange(New Control() {CMB_MASTER, BTN_LOAD, BTN_DELETE, BTN_CLOSE, LBL_MSG, GRD})
        ' Index 0 means ACCOUNTS and index 1 means ITEMS throughout the form. Setting it here also
        ' runs the SelectedIndexChanged handler, which keeps Delete disabled.
        CMB_MASTER.SelectedIndex = 0
        Me.ClientSize = New Size(684, 456)
        Me.KeyPreview = True
        services = New RaldaDor.Services.Fetch(databasename)
        mysql_conn = New MySqlConnection(services.GetConnectionString)
        ' If opening fails, the exception leaves the constructor and no form is returned.
        mysql_conn.Open()
    End Sub

    Public Sub xShow(ByVal parent As Form)
        Me.MdiParent = parent
        Me.Text = "Remove Unused Masters"
        Me.Show()
    End Sub

    ' The WHERE part that holds only for ids nothing refers to.
    Private Function UnusedCondition() As String
        ' Any index other than 1 is treated as accounts.
        Dim uses As String() = If(CMB_MASTER.SelectedIndex = 1, ITEM_USES, ACCOUNT_USES)
        ' Leaves out ids of zero and below. For ITEMS the result reads "(m.trnasid > 0) and not
        ' exists (select 1 from `btrans` u where u.`itemcode` = m.trnasid) and …", with one
        ' not-exists clause for each of the seven entries.
        Dim cond As String = "(m.trnasid > 0)"
        For Each use As String In uses
            Dim part As String() = use.Split("."c)
            cond &= " and not exists (select 1 from `" & part(0) & "` u where u.`" & part(1) & "` = m.trnasid)"
        Next
        Return cond
    End Function

    Private Function LoadMasters() As Boolean
        Dim sql As String
        If CMB_MASTER.SelectedIndex = 1 Then
            sql = "select m.trnasid as ID, m.itemname as NAME, m.itcode as CODE from itemmaster m where " & UnusedCondition() & " order by m.itemname;"
        Else
            sql = "select m.trnasid as ID, m.acname as NAME, m.accode as CODE from accountmaster m where " & UnusedCondition() & " order by m.acname;"
        End If
        Try
            Dim dt As New DataTable
            Using adapter As New MySqlDataAdapter(sql, mysql_conn)
                adapter.Fill(dt)
            End Using
            ' Every listed row starts ticked, so Delete removes the whole list unless the user
            ' unticks rows in the editable grid.
            dt.Columns.Add("DELETE", GetType(Boolean)).DefaultValue = True
            For Each row As DataRow In dt.Rows
                row("DELETE") = True
            Next
            GRD.DataSource = dt
            LBL_MSG.Text = dt.Rows.Count.ToString & " unused master(s)"
            BTN_DELETE.Enabled = dt.Rows.Count > 0
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' Deletes the ticked rows that are still unused and returns how many went.
    Private Function DeleteMasters() As Integer
        Dim deleted As Integer = 0
        Dim table As String = If(CMB_MASTER.SelectedIndex = 1, "itemmaster", "accountmaster")
        ' Commits a checkbox that is still being edited, so the last click reaches the DataTable
        ' before the rows are read.
        GRD.EndEdit()
        ' If any delete throws, Commit is never reached, and disposing the transaction rolls back
        ' every delete. The exception then goes to BTN_DELETE_Click.
        Using tx As MySqlTransaction = mysql_conn.BeginTransaction
            ' A row that gained a reference since loading fails the condition, so ExecuteNonQuery
            ' returns 0 for it. For example, with 5 ticked rows of which 1 is now used, deleted
            ' ends at 4.
            Using cmd As New MySqlCommand("delete m from " & table & " m where (m.trnasid=@id) and " & UnusedCondition() & ";", mysql_conn, tx)
                cmd.Parameters.Add("@id", MySqlDbType.Int32)
                For Each row As DataRow In CType(GRD.DataSource, DataTable).Rows
                    If CBool(row("DELETE")) Then
                        cmd.Parameters("@id").Value = CInt(row("ID"))
                        deleted += cmd.ExecuteNonQuery()
                    End If
                Next
            End Using
            tx.Commit()
        End Using
        Return deleted
    End Function

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        LoadMasters()
    End Sub

    Private Sub CMB_MASTER_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_MASTER.SelectedIndexChanged
        ' Clearing the grid stops Delete from running against the other table with a list built
        ' for the previous choice.
        GRD.DataSource = Nothing
        BTN_DELETE.Enabled = False
    End Sub

    Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
        If XtraMessageBox.Show("Are you sure you want to delete the ticked masters?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Try
            Dim n As Integer = DeleteMasters()
            XtraMessageBox.Show(n.ToString & " master(s) removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reloads the list so the grid shows the masters that are still unused, including rows
            ' the user left unticked.
            LoadMasters()
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraDelUnusedMst_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        ' F5 reloads at any time, because Load is never disabled.
        If e.KeyCode = Keys.F5 Then BTN_LOAD.PerformClick()
    End Sub

    Private Sub xtraDelUnusedMst_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing the connection also closes it.
        If mysql_conn IsNot Nothing Then mysql_conn.Dispose()
    End Sub
End Class
